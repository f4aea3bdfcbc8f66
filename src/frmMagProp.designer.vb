<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMagProp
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMagProp))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnSC = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnAddFT1 = New System.Windows.Forms.Button()
        Me.cboFields1 = New System.Windows.Forms.ComboBox()
        Me.rtTrack1 = New System.Windows.Forms.RichTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnAddFT2 = New System.Windows.Forms.Button()
        Me.cboFields2 = New System.Windows.Forms.ComboBox()
        Me.rtTrack2 = New System.Windows.Forms.RichTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnAddFT3 = New System.Windows.Forms.Button()
        Me.cboFields3 = New System.Windows.Forms.ComboBox()
        Me.rtTrack3 = New System.Windows.Forms.RichTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnSC)
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 348)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(494, 34)
        Me.Panel1.TabIndex = 0
        '
        'btnSC
        '
        Me.btnSC.Location = New System.Drawing.Point(319, 6)
        Me.btnSC.Name = "btnSC"
        Me.btnSC.Size = New System.Drawing.Size(75, 23)
        Me.btnSC.TabIndex = 2
        Me.btnSC.Text = "Apply"
        Me.btnSC.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(415, 6)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnAddFT1)
        Me.GroupBox1.Controls.Add(Me.cboFields1)
        Me.GroupBox1.Controls.Add(Me.rtTrack1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(470, 108)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Track 1"
        '
        'btnAddFT1
        '
        Me.btnAddFT1.Location = New System.Drawing.Point(307, 79)
        Me.btnAddFT1.Name = "btnAddFT1"
        Me.btnAddFT1.Size = New System.Drawing.Size(157, 23)
        Me.btnAddFT1.TabIndex = 4
        Me.btnAddFT1.Text = "Add Field From Conbo Box"
        Me.btnAddFT1.UseVisualStyleBackColor = True
        '
        'cboFields1
        '
        Me.cboFields1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFields1.FormattingEnabled = True
        Me.cboFields1.Items.AddRange(New Object() {"Field1", "Field2", "Field3", "Field4", "Field5", "Field6", "Field7", "Field8", "Field9", "Field10", "Field11", "Field12", "Field13", "Field14", "Field15", "Field16", "Field17", "Field18", "Field19", "Field20"})
        Me.cboFields1.Location = New System.Drawing.Point(180, 80)
        Me.cboFields1.Name = "cboFields1"
        Me.cboFields1.Size = New System.Drawing.Size(121, 21)
        Me.cboFields1.TabIndex = 3
        '
        'rtTrack1
        '
        Me.rtTrack1.BackColor = System.Drawing.Color.Black
        Me.rtTrack1.ForeColor = System.Drawing.Color.White
        Me.rtTrack1.Location = New System.Drawing.Point(6, 32)
        Me.rtTrack1.Name = "rtTrack1"
        Me.rtTrack1.Size = New System.Drawing.Size(458, 42)
        Me.rtTrack1.TabIndex = 2
        Me.rtTrack1.Text = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Track Value"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnAddFT2)
        Me.GroupBox2.Controls.Add(Me.cboFields2)
        Me.GroupBox2.Controls.Add(Me.rtTrack2)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 119)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(470, 108)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Track 2"
        '
        'btnAddFT2
        '
        Me.btnAddFT2.Location = New System.Drawing.Point(307, 79)
        Me.btnAddFT2.Name = "btnAddFT2"
        Me.btnAddFT2.Size = New System.Drawing.Size(157, 23)
        Me.btnAddFT2.TabIndex = 4
        Me.btnAddFT2.Text = "Add Field From Conbo Box"
        Me.btnAddFT2.UseVisualStyleBackColor = True
        '
        'cboFields2
        '
        Me.cboFields2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFields2.FormattingEnabled = True
        Me.cboFields2.Items.AddRange(New Object() {"Field1", "Field2", "Field3", "Field4", "Field5", "Field6", "Field7", "Field8", "Field9", "Field10", "Field11", "Field12", "Field13", "Field14", "Field15", "Field16", "Field17", "Field18", "Field19", "Field20"})
        Me.cboFields2.Location = New System.Drawing.Point(180, 80)
        Me.cboFields2.Name = "cboFields2"
        Me.cboFields2.Size = New System.Drawing.Size(121, 21)
        Me.cboFields2.TabIndex = 3
        '
        'rtTrack2
        '
        Me.rtTrack2.BackColor = System.Drawing.Color.Black
        Me.rtTrack2.ForeColor = System.Drawing.Color.White
        Me.rtTrack2.Location = New System.Drawing.Point(6, 32)
        Me.rtTrack2.Name = "rtTrack2"
        Me.rtTrack2.Size = New System.Drawing.Size(458, 42)
        Me.rtTrack2.TabIndex = 2
        Me.rtTrack2.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(191, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Track Value (Numeric value fields only)"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnAddFT3)
        Me.GroupBox3.Controls.Add(Me.cboFields3)
        Me.GroupBox3.Controls.Add(Me.rtTrack3)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 233)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(470, 108)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Track 3"
        '
        'btnAddFT3
        '
        Me.btnAddFT3.Location = New System.Drawing.Point(307, 79)
        Me.btnAddFT3.Name = "btnAddFT3"
        Me.btnAddFT3.Size = New System.Drawing.Size(157, 23)
        Me.btnAddFT3.TabIndex = 4
        Me.btnAddFT3.Text = "Add Field From Conbo Box"
        Me.btnAddFT3.UseVisualStyleBackColor = True
        '
        'cboFields3
        '
        Me.cboFields3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFields3.FormattingEnabled = True
        Me.cboFields3.Items.AddRange(New Object() {"Field1", "Field2", "Field3", "Field4", "Field5", "Field6", "Field7", "Field8", "Field9", "Field10", "Field11", "Field12", "Field13", "Field14", "Field15", "Field16", "Field17", "Field18", "Field19", "Field20"})
        Me.cboFields3.Location = New System.Drawing.Point(180, 80)
        Me.cboFields3.Name = "cboFields3"
        Me.cboFields3.Size = New System.Drawing.Size(121, 21)
        Me.cboFields3.TabIndex = 3
        '
        'rtTrack3
        '
        Me.rtTrack3.BackColor = System.Drawing.Color.Black
        Me.rtTrack3.ForeColor = System.Drawing.Color.White
        Me.rtTrack3.Location = New System.Drawing.Point(6, 32)
        Me.rtTrack3.Name = "rtTrack3"
        Me.rtTrack3.Size = New System.Drawing.Size(458, 42)
        Me.rtTrack3.TabIndex = 2
        Me.rtTrack3.Text = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Track Value"
        '
        'frmMagProp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(494, 382)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMagProp"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Magnetic Coding Properties"
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSC As System.Windows.Forms.Button
    Friend WithEvents rtTrack1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnAddFT1 As System.Windows.Forms.Button
    Friend WithEvents cboFields1 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAddFT2 As System.Windows.Forms.Button
    Friend WithEvents cboFields2 As System.Windows.Forms.ComboBox
    Friend WithEvents rtTrack2 As System.Windows.Forms.RichTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAddFT3 As System.Windows.Forms.Button
    Friend WithEvents cboFields3 As System.Windows.Forms.ComboBox
    Friend WithEvents rtTrack3 As System.Windows.Forms.RichTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
