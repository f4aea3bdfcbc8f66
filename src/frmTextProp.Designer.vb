<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTextProp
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTextProp))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnApply = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.UcColor2 = New CapturePrint.ucColor
        Me.UcColor1 = New CapturePrint.ucColor
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtSample = New System.Windows.Forms.TextBox
        Me.cboTextAlign = New System.Windows.Forms.ComboBox
        Me.btnFontSelect = New System.Windows.Forms.Button
        Me.btnAddFT1 = New System.Windows.Forms.Button
        Me.cboFields1 = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnApply)
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 340)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(494, 34)
        Me.Panel1.TabIndex = 0
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(334, 6)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(75, 23)
        Me.btnApply.TabIndex = 1
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(415, 6)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Cancel"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.UcColor2)
        Me.GroupBox1.Controls.Add(Me.UcColor1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtSample)
        Me.GroupBox1.Controls.Add(Me.cboTextAlign)
        Me.GroupBox1.Controls.Add(Me.btnFontSelect)
        Me.GroupBox1.Controls.Add(Me.btnAddFT1)
        Me.GroupBox1.Controls.Add(Me.cboFields1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(470, 329)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Text Settings"
        '
        'UcColor2
        '
        Me.UcColor2.Location = New System.Drawing.Point(322, 219)
        Me.UcColor2.MaximumSize = New System.Drawing.Size(110, 22)
        Me.UcColor2.MinimumSize = New System.Drawing.Size(110, 22)
        Me.UcColor2.Name = "UcColor2"
        Me.UcColor2.Size = New System.Drawing.Size(110, 22)
        Me.UcColor2.TabIndex = 26
        '
        'UcColor1
        '
        Me.UcColor1.Location = New System.Drawing.Point(180, 218)
        Me.UcColor1.MaximumSize = New System.Drawing.Size(110, 22)
        Me.UcColor1.MinimumSize = New System.Drawing.Size(110, 22)
        Me.UcColor1.Name = "UcColor1"
        Me.UcColor1.Size = New System.Drawing.Size(110, 22)
        Me.UcColor1.TabIndex = 25
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(319, 201)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 13)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Background Color:"
        '
        'txtSample
        '
        Me.txtSample.Location = New System.Drawing.Point(6, 76)
        Me.txtSample.Multiline = True
        Me.txtSample.Name = "txtSample"
        Me.txtSample.Size = New System.Drawing.Size(458, 60)
        Me.txtSample.TabIndex = 23
        '
        'cboTextAlign
        '
        Me.cboTextAlign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextAlign.FormattingEnabled = True
        Me.cboTextAlign.Items.AddRange(New Object() {"Center", "Left", "Right"})
        Me.cboTextAlign.Location = New System.Drawing.Point(9, 217)
        Me.cboTextAlign.Name = "cboTextAlign"
        Me.cboTextAlign.Size = New System.Drawing.Size(121, 21)
        Me.cboTextAlign.TabIndex = 22
        '
        'btnFontSelect
        '
        Me.btnFontSelect.Location = New System.Drawing.Point(6, 156)
        Me.btnFontSelect.Name = "btnFontSelect"
        Me.btnFontSelect.Size = New System.Drawing.Size(75, 23)
        Me.btnFontSelect.TabIndex = 21
        Me.btnFontSelect.Text = "Select Font"
        Me.btnFontSelect.UseVisualStyleBackColor = True
        '
        'btnAddFT1
        '
        Me.btnAddFT1.Location = New System.Drawing.Point(307, 155)
        Me.btnAddFT1.Name = "btnAddFT1"
        Me.btnAddFT1.Size = New System.Drawing.Size(157, 23)
        Me.btnAddFT1.TabIndex = 20
        Me.btnAddFT1.Text = "Add Field From Conbo Box"
        Me.btnAddFT1.UseVisualStyleBackColor = True
        '
        'cboFields1
        '
        Me.cboFields1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFields1.FormattingEnabled = True
        Me.cboFields1.Items.AddRange(New Object() {"Field1", "Field2", "Field3", "Field4", "Field5", "Field6", "Field7", "Field8", "Field9", "Field10", "Field11", "Field12", "Field13", "Field14", "Field15", "Field16", "Field17", "Field18", "Field19", "Field20"})
        Me.cboFields1.Location = New System.Drawing.Point(180, 156)
        Me.cboFields1.Name = "cboFields1"
        Me.cboFields1.Size = New System.Drawing.Size(121, 21)
        Me.cboFields1.TabIndex = 19
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(177, 201)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Font Color:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 201)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Text Align:"
        '
        'frmTextProp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(494, 374)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTextProp"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Text Properties"
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSample As System.Windows.Forms.TextBox
    Friend WithEvents cboTextAlign As System.Windows.Forms.ComboBox
    Friend WithEvents btnFontSelect As System.Windows.Forms.Button
    Friend WithEvents btnAddFT1 As System.Windows.Forms.Button
    Friend WithEvents cboFields1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UcColor1 As CapturePrint.ucColor
    Friend WithEvents UcColor2 As CapturePrint.ucColor
End Class
