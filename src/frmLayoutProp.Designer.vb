<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLayoutProp
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLayoutProp))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnSC = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblPStatus = New System.Windows.Forms.Label
        Me.chkBrand = New System.Windows.Forms.CheckBox
        Me.lblBrand = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.cboBrand = New System.Windows.Forms.ComboBox
        Me.lblDriver = New System.Windows.Forms.Label
        Me.btnDPrinter = New System.Windows.Forms.Button
        Me.lblDPrinter = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblPort = New System.Windows.Forms.Label
        Me.lblIP = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnCPrinter = New System.Windows.Forms.Button
        Me.lblCPrinter = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnAddSpecial = New System.Windows.Forms.Button
        Me.cboSCFilter = New System.Windows.Forms.ComboBox
        Me.txtFilter = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtFixed = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtSeparator = New System.Windows.Forms.TextBox
        Me.cboSpecialChar = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtEnd = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtStart = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnSC)
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 340)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(494, 34)
        Me.Panel1.TabIndex = 0
        '
        'btnSC
        '
        Me.btnSC.Location = New System.Drawing.Point(294, 6)
        Me.btnSC.Name = "btnSC"
        Me.btnSC.Size = New System.Drawing.Size(90, 23)
        Me.btnSC.TabIndex = 1
        Me.btnSC.Text = "Apply"
        Me.btnSC.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(400, 6)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(90, 23)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Cancel"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.ItemSize = New System.Drawing.Size(240, 20)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(494, 340)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(486, 312)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Printer"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblPStatus)
        Me.GroupBox2.Controls.Add(Me.chkBrand)
        Me.GroupBox2.Controls.Add(Me.lblBrand)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.cboBrand)
        Me.GroupBox2.Controls.Add(Me.lblDriver)
        Me.GroupBox2.Controls.Add(Me.btnDPrinter)
        Me.GroupBox2.Controls.Add(Me.lblDPrinter)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 157)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(470, 149)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Destination Printer"
        '
        'lblPStatus
        '
        Me.lblPStatus.AutoSize = True
        Me.lblPStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPStatus.ForeColor = System.Drawing.Color.Gray
        Me.lblPStatus.Location = New System.Drawing.Point(198, 133)
        Me.lblPStatus.Name = "lblPStatus"
        Me.lblPStatus.Size = New System.Drawing.Size(40, 13)
        Me.lblPStatus.TabIndex = 11
        Me.lblPStatus.Text = "         p"
        Me.lblPStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkBrand
        '
        Me.chkBrand.AutoSize = True
        Me.chkBrand.Location = New System.Drawing.Point(23, 99)
        Me.chkBrand.Name = "chkBrand"
        Me.chkBrand.Size = New System.Drawing.Size(121, 17)
        Me.chkBrand.TabIndex = 10
        Me.chkBrand.Text = "Use Selected Brand"
        Me.chkBrand.UseVisualStyleBackColor = True
        '
        'lblBrand
        '
        Me.lblBrand.AutoSize = True
        Me.lblBrand.Location = New System.Drawing.Point(64, 76)
        Me.lblBrand.Name = "lblBrand"
        Me.lblBrand.Size = New System.Drawing.Size(0, 13)
        Me.lblBrand.TabIndex = 9
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(20, 61)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Driver:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(20, 76)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(38, 13)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "Brand:"
        '
        'cboBrand
        '
        Me.cboBrand.FormattingEnabled = True
        Me.cboBrand.Items.AddRange(New Object() {"Datacard", "Fargo", "Generic", "NBS", "Zebra"})
        Me.cboBrand.Location = New System.Drawing.Point(149, 95)
        Me.cboBrand.Name = "cboBrand"
        Me.cboBrand.Size = New System.Drawing.Size(186, 21)
        Me.cboBrand.Sorted = True
        Me.cboBrand.TabIndex = 6
        '
        'lblDriver
        '
        Me.lblDriver.AutoSize = True
        Me.lblDriver.Location = New System.Drawing.Point(64, 61)
        Me.lblDriver.Name = "lblDriver"
        Me.lblDriver.Size = New System.Drawing.Size(63, 13)
        Me.lblDriver.TabIndex = 5
        Me.lblDriver.Text = "Unidentified"
        '
        'btnDPrinter
        '
        Me.btnDPrinter.Location = New System.Drawing.Point(423, 36)
        Me.btnDPrinter.Name = "btnDPrinter"
        Me.btnDPrinter.Size = New System.Drawing.Size(30, 23)
        Me.btnDPrinter.TabIndex = 4
        Me.btnDPrinter.Text = "..."
        Me.btnDPrinter.UseVisualStyleBackColor = True
        '
        'lblDPrinter
        '
        Me.lblDPrinter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDPrinter.Location = New System.Drawing.Point(18, 36)
        Me.lblDPrinter.Name = "lblDPrinter"
        Me.lblDPrinter.Size = New System.Drawing.Size(399, 23)
        Me.lblDPrinter.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblPort)
        Me.GroupBox1.Controls.Add(Me.lblIP)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.btnCPrinter)
        Me.GroupBox1.Controls.Add(Me.lblCPrinter)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(470, 143)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Capture Printer"
        '
        'lblPort
        '
        Me.lblPort.AutoSize = True
        Me.lblPort.Location = New System.Drawing.Point(171, 108)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(33, 13)
        Me.lblPort.TabIndex = 8
        Me.lblPort.Text = "None"
        '
        'lblIP
        '
        Me.lblIP.AutoSize = True
        Me.lblIP.Location = New System.Drawing.Point(163, 80)
        Me.lblIP.Name = "lblIP"
        Me.lblIP.Size = New System.Drawing.Size(33, 13)
        Me.lblIP.TabIndex = 7
        Me.lblIP.Text = "None"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(93, 108)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Port Number="
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(93, 80)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "IP Address="
        '
        'btnCPrinter
        '
        Me.btnCPrinter.Location = New System.Drawing.Point(423, 39)
        Me.btnCPrinter.Name = "btnCPrinter"
        Me.btnCPrinter.Size = New System.Drawing.Size(30, 23)
        Me.btnCPrinter.TabIndex = 4
        Me.btnCPrinter.Text = "..."
        Me.btnCPrinter.UseVisualStyleBackColor = True
        '
        'lblCPrinter
        '
        Me.lblCPrinter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCPrinter.Location = New System.Drawing.Point(18, 39)
        Me.lblCPrinter.Name = "lblCPrinter"
        Me.lblCPrinter.Size = New System.Drawing.Size(399, 23)
        Me.lblCPrinter.TabIndex = 3
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(486, 312)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Fields"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnAddSpecial)
        Me.GroupBox4.Controls.Add(Me.cboSCFilter)
        Me.GroupBox4.Controls.Add(Me.txtFilter)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 198)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(470, 82)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Filter"
        '
        'btnAddSpecial
        '
        Me.btnAddSpecial.Location = New System.Drawing.Point(258, 44)
        Me.btnAddSpecial.Name = "btnAddSpecial"
        Me.btnAddSpecial.Size = New System.Drawing.Size(206, 23)
        Me.btnAddSpecial.TabIndex = 16
        Me.btnAddSpecial.Text = "Add Special Character to Filter"
        Me.btnAddSpecial.UseVisualStyleBackColor = True
        '
        'cboSCFilter
        '
        Me.cboSCFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSCFilter.FormattingEnabled = True
        Me.cboSCFilter.Items.AddRange(New Object() {"Tab Character", "Carriage Return Character", "Line Feed Character"})
        Me.cboSCFilter.Location = New System.Drawing.Point(75, 45)
        Me.cboSCFilter.Name = "cboSCFilter"
        Me.cboSCFilter.Size = New System.Drawing.Size(153, 21)
        Me.cboSCFilter.TabIndex = 15
        '
        'txtFilter
        '
        Me.txtFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilter.Location = New System.Drawing.Point(75, 19)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(389, 20)
        Me.txtFilter.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Data Filters:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtFixed)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.txtSeparator)
        Me.GroupBox3.Controls.Add(Me.cboSpecialChar)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.txtEnd)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.txtStart)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(470, 171)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Data Settings"
        '
        'txtFixed
        '
        Me.txtFixed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFixed.Location = New System.Drawing.Point(111, 45)
        Me.txtFixed.Name = "txtFixed"
        Me.txtFixed.Size = New System.Drawing.Size(344, 20)
        Me.txtFixed.TabIndex = 18
        Me.txtFixed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(37, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(71, 13)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Fixed Length:"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(6, 142)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(404, 26)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Note: For fixed field enter in sequence enclosed with ""{"" and ""}"" separated by ""|"". " & _
            " example: {25}|{10} = field1 length is 25 and field2 lenght = 10"
        '
        'txtSeparator
        '
        Me.txtSeparator.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSeparator.Location = New System.Drawing.Point(111, 71)
        Me.txtSeparator.Name = "txtSeparator"
        Me.txtSeparator.Size = New System.Drawing.Size(153, 20)
        Me.txtSeparator.TabIndex = 9
        Me.txtSeparator.Text = "+"
        Me.txtSeparator.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cboSpecialChar
        '
        Me.cboSpecialChar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSpecialChar.FormattingEnabled = True
        Me.cboSpecialChar.Items.AddRange(New Object() {"Tab Character", "Carriage Return Character", "Line Feed Character", "New Line"})
        Me.cboSpecialChar.Location = New System.Drawing.Point(346, 71)
        Me.cboSpecialChar.Name = "cboSpecialChar"
        Me.cboSpecialChar.Size = New System.Drawing.Size(109, 21)
        Me.cboSpecialChar.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(22, 74)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(86, 13)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Separator (Text):"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(270, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Special Char:"
        '
        'txtEnd
        '
        Me.txtEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEnd.Location = New System.Drawing.Point(111, 97)
        Me.txtEnd.Name = "txtEnd"
        Me.txtEnd.Size = New System.Drawing.Size(100, 20)
        Me.txtEnd.TabIndex = 11
        Me.txtEnd.Text = ">"
        Me.txtEnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(53, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Data End:"
        '
        'txtStart
        '
        Me.txtStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStart.Location = New System.Drawing.Point(111, 19)
        Me.txtStart.Name = "txtStart"
        Me.txtStart.Size = New System.Drawing.Size(100, 20)
        Me.txtStart.TabIndex = 7
        Me.txtStart.Text = "<"
        Me.txtStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(50, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Data Start:"
        '
        'frmLayoutProp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(494, 374)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLayoutProp"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Layout Properties"
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDPrinter As System.Windows.Forms.Button
    Friend WithEvents lblDPrinter As System.Windows.Forms.Label
    Friend WithEvents btnCPrinter As System.Windows.Forms.Button
    Friend WithEvents lblCPrinter As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtEnd As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSeparator As System.Windows.Forms.TextBox
    Friend WithEvents txtStart As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSC As System.Windows.Forms.Button
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents lblIP As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboSpecialChar As System.Windows.Forms.ComboBox
    Friend WithEvents btnAddSpecial As System.Windows.Forms.Button
    Friend WithEvents cboSCFilter As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtFixed As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cboBrand As System.Windows.Forms.ComboBox
    Friend WithEvents lblDriver As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chkBrand As System.Windows.Forms.CheckBox
    Friend WithEvents lblBrand As System.Windows.Forms.Label
    Friend WithEvents lblPStatus As System.Windows.Forms.Label
End Class
