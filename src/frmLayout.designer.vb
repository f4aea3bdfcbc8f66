<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLayout
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.pnlFace = New System.Windows.Forms.Panel
        Me.cmsProperty = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiProperties = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsProperty.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFace
        '
        Me.pnlFace.BackColor = System.Drawing.Color.Transparent
        Me.pnlFace.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pnlFace.Location = New System.Drawing.Point(0, 0)
        Me.pnlFace.Name = "pnlFace"
        Me.pnlFace.Size = New System.Drawing.Size(225, 375)
        Me.pnlFace.TabIndex = 1
        '
        'cmsProperty
        '
        Me.cmsProperty.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiProperties})
        Me.cmsProperty.Name = "cmsProperty"
        Me.cmsProperty.Size = New System.Drawing.Size(153, 48)
        '
        'tsmiProperties
        '
        Me.tsmiProperties.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmiProperties.Name = "tsmiProperties"
        Me.tsmiProperties.Size = New System.Drawing.Size(152, 22)
        Me.tsmiProperties.Text = "Properties..."
        '
        'frmLayout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(225, 375)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlFace)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmLayout"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmLayout"
        Me.cmsProperty.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlFace As System.Windows.Forms.Panel
    Friend WithEvents cmsProperty As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiProperties As System.Windows.Forms.ToolStripMenuItem
End Class
