Imports System.Net.Sockets
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdNew = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdNewPage = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdSave = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdSaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdDeletePage = New System.Windows.Forms.ToolStripMenuItem
        Me.s1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.s2 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdHide = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdEnable = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdAutoPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdViewRaw = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdLayoutProp = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdFaceProp = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdTextProp = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdImageProp = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdCamProp = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdMagTrack = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btnAddText = New System.Windows.Forms.ToolStripButton
        Me.btnAddImage = New System.Windows.Forms.ToolStripButton
        Me.btnAddCamera = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdBringToFront = New System.Windows.Forms.ToolStripButton
        Me.cmdDelete = New System.Windows.Forms.ToolStripButton
        Me.lblMisc = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdBtnPrint = New System.Windows.Forms.ToolStripButton
        Me.txtCapture = New System.Windows.Forms.TextBox
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmenuShow = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmenuQuit = New System.Windows.Forms.ToolStripMenuItem
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.MainMenu1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.AutoSize = False
        Me.MainMenu1.BackgroundImage = CType(resources.GetObject("MainMenu1.BackgroundImage"), System.Drawing.Image)
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.mnuFile, Me.cmdLayoutProp, Me.cmdFaceProp, Me.cmdTextProp, Me.cmdImageProp, Me.cmdCamProp, Me.cmdMagTrack})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(804, 25)
        Me.MainMenu1.TabIndex = 6
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.AutoSize = False
        Me.ToolStripMenuItem1.Enabled = False
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(32, 20)
        Me.ToolStripMenuItem1.Text = ". . . . "
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.mnuOpen, Me.cmdSave, Me.cmdSaveAs, Me.mnuDelete, Me.s1, Me.cmdPrint, Me.s2, Me.cmdHide, Me.cmdEnable, Me.cmdAutoPrint, Me.cmdViewRaw})
        Me.mnuFile.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(35, 21)
        Me.mnuFile.Text = "&File"
        '
        'mnuNew
        '
        Me.mnuNew.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdNew, Me.cmdNewPage})
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Size = New System.Drawing.Size(221, 22)
        Me.mnuNew.Text = "New ..."
        '
        'cmdNew
        '
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(149, 22)
        Me.cmdNew.Text = "Layout ..."
        '
        'cmdNewPage
        '
        Me.cmdNewPage.Name = "cmdNewPage"
        Me.cmdNewPage.Size = New System.Drawing.Size(149, 22)
        Me.cmdNewPage.Text = "Back Page ..."
        '
        'mnuOpen
        '
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.Size = New System.Drawing.Size(221, 22)
        Me.mnuOpen.Text = "&Open Layout"
        '
        'cmdSave
        '
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.cmdSave.Size = New System.Drawing.Size(221, 22)
        Me.cmdSave.Text = "&Save"
        '
        'cmdSaveAs
        '
        Me.cmdSaveAs.Name = "cmdSaveAs"
        Me.cmdSaveAs.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.cmdSaveAs.Size = New System.Drawing.Size(221, 22)
        Me.cmdSaveAs.Text = "Save &As"
        '
        'mnuDelete
        '
        Me.mnuDelete.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdDeletePage})
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(221, 22)
        Me.mnuDelete.Text = "&Delete ..."
        '
        'cmdDeletePage
        '
        Me.cmdDeletePage.Name = "cmdDeletePage"
        Me.cmdDeletePage.Size = New System.Drawing.Size(168, 22)
        Me.cmdDeletePage.Text = "Delete Back Page"
        '
        's1
        '
        Me.s1.Name = "s1"
        Me.s1.Size = New System.Drawing.Size(218, 6)
        '
        'cmdPrint
        '
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.cmdPrint.Size = New System.Drawing.Size(221, 22)
        Me.cmdPrint.Text = "Print ..."
        '
        's2
        '
        Me.s2.Name = "s2"
        Me.s2.Size = New System.Drawing.Size(218, 6)
        '
        'cmdHide
        '
        Me.cmdHide.Name = "cmdHide"
        Me.cmdHide.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.cmdHide.Size = New System.Drawing.Size(221, 22)
        Me.cmdHide.Text = "Hide CapturePrint..."
        '
        'cmdEnable
        '
        Me.cmdEnable.CheckOnClick = True
        Me.cmdEnable.Name = "cmdEnable"
        Me.cmdEnable.Size = New System.Drawing.Size(221, 22)
        Me.cmdEnable.Text = "&Enable Capture Data"
        '
        'cmdAutoPrint
        '
        Me.cmdAutoPrint.CheckOnClick = True
        Me.cmdAutoPrint.Name = "cmdAutoPrint"
        Me.cmdAutoPrint.Size = New System.Drawing.Size(221, 22)
        Me.cmdAutoPrint.Text = "Enable Auto Print"
        '
        'cmdViewRaw
        '
        Me.cmdViewRaw.CheckOnClick = True
        Me.cmdViewRaw.Name = "cmdViewRaw"
        Me.cmdViewRaw.Size = New System.Drawing.Size(221, 22)
        Me.cmdViewRaw.Text = "View Raw Data"
        '
        'cmdLayoutProp
        '
        Me.cmdLayoutProp.Name = "cmdLayoutProp"
        Me.cmdLayoutProp.Size = New System.Drawing.Size(52, 21)
        Me.cmdLayoutProp.Text = "Layout"
        '
        'cmdFaceProp
        '
        Me.cmdFaceProp.Name = "cmdFaceProp"
        Me.cmdFaceProp.Size = New System.Drawing.Size(42, 21)
        Me.cmdFaceProp.Text = "Face"
        '
        'cmdTextProp
        '
        Me.cmdTextProp.Name = "cmdTextProp"
        Me.cmdTextProp.Size = New System.Drawing.Size(41, 21)
        Me.cmdTextProp.Text = "Text"
        '
        'cmdImageProp
        '
        Me.cmdImageProp.Name = "cmdImageProp"
        Me.cmdImageProp.Size = New System.Drawing.Size(49, 21)
        Me.cmdImageProp.Text = "Image"
        '
        'cmdCamProp
        '
        Me.cmdCamProp.Name = "cmdCamProp"
        Me.cmdCamProp.Size = New System.Drawing.Size(56, 21)
        Me.cmdCamProp.Text = "Camera"
        '
        'cmdMagTrack
        '
        Me.cmdMagTrack.Name = "cmdMagTrack"
        Me.cmdMagTrack.Size = New System.Drawing.Size(96, 21)
        Me.cmdMagTrack.Text = "Magnetic Tracks"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AllowMerge = False
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.BackgroundImage = My.Resources.Resources.LeftMenuAsm
        Me.ToolStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip1.CanOverflow = False
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Left
        Me.ToolStrip1.GripMargin = New System.Windows.Forms.Padding(0)
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAddText, Me.btnAddImage, Me.btnAddCamera, Me.ToolStripSeparator1, Me.cmdBringToFront, Me.cmdDelete, Me.lblMisc, Me.ToolStripSeparator2, Me.cmdBtnPrint})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(37, 450)
        Me.ToolStrip1.Stretch = True
        Me.ToolStrip1.TabIndex = 8
        '
        'btnAddText
        '
        Me.btnAddText.AutoSize = False
        Me.btnAddText.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAddText.Image = CType(resources.GetObject("btnAddText.Image"), System.Drawing.Image)
        Me.btnAddText.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnAddText.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAddText.Name = "btnAddText"
        Me.btnAddText.Size = New System.Drawing.Size(36, 36)
        '
        'btnAddImage
        '
        Me.btnAddImage.AutoSize = False
        Me.btnAddImage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAddImage.Image = CType(resources.GetObject("btnAddImage.Image"), System.Drawing.Image)
        Me.btnAddImage.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnAddImage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAddImage.Name = "btnAddImage"
        Me.btnAddImage.Size = New System.Drawing.Size(36, 36)
        Me.btnAddImage.Text = "Add Image"
        '
        'btnAddCamera
        '
        Me.btnAddCamera.AutoSize = False
        Me.btnAddCamera.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAddCamera.Image = CType(resources.GetObject("btnAddCamera.Image"), System.Drawing.Image)
        Me.btnAddCamera.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnAddCamera.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAddCamera.Name = "btnAddCamera"
        Me.btnAddCamera.Size = New System.Drawing.Size(36, 36)
        Me.btnAddCamera.Text = "Add Camera"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(35, 6)
        '
        'cmdBringToFront
        '
        Me.cmdBringToFront.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdBringToFront.Image = CType(resources.GetObject("cmdBringToFront.Image"), System.Drawing.Image)
        Me.cmdBringToFront.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdBringToFront.Name = "cmdBringToFront"
        Me.cmdBringToFront.Size = New System.Drawing.Size(35, 36)
        Me.cmdBringToFront.Text = "Bring To Front"
        '
        'cmdDelete
        '
        Me.cmdDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
        Me.cmdDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(35, 36)
        Me.cmdDelete.Text = "Delete"
        '
        'lblMisc
        '
        Me.lblMisc.Image = CType(resources.GetObject("lblMisc.Image"), System.Drawing.Image)
        Me.lblMisc.Name = "lblMisc"
        Me.lblMisc.Size = New System.Drawing.Size(35, 32)
        Me.lblMisc.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(35, 6)
        '
        'cmdBtnPrint
        '
        Me.cmdBtnPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdBtnPrint.Image = CType(resources.GetObject("cmdBtnPrint.Image"), System.Drawing.Image)
        Me.cmdBtnPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdBtnPrint.Name = "cmdBtnPrint"
        Me.cmdBtnPrint.Size = New System.Drawing.Size(35, 36)
        Me.cmdBtnPrint.Text = "Print"
        Me.cmdBtnPrint.ToolTipText = "Print"
        '
        'txtCapture
        '
        Me.txtCapture.BackColor = System.Drawing.Color.Navy
        Me.txtCapture.ForeColor = System.Drawing.Color.White
        Me.txtCapture.Location = New System.Drawing.Point(628, 25)
        Me.txtCapture.Multiline = True
        Me.txtCapture.Name = "txtCapture"
        Me.txtCapture.ReadOnly = True
        Me.txtCapture.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCapture.Size = New System.Drawing.Size(175, 450)
        Me.txtCapture.TabIndex = 12
        Me.txtCapture.Visible = False
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "Capture Print"
        Me.NotifyIcon1.Visible = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmenuShow, Me.tsmenuQuit})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(112, 48)
        '
        'tsmenuShow
        '
        Me.tsmenuShow.Name = "tsmenuShow"
        Me.tsmenuShow.Size = New System.Drawing.Size(111, 22)
        Me.tsmenuShow.Text = "Show"
        '
        'tsmenuQuit
        '
        Me.tsmenuQuit.Name = "tsmenuQuit"
        Me.tsmenuQuit.Size = New System.Drawing.Size(111, 22)
        Me.tsmenuQuit.Text = "Quit"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(37, 28)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 14
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ToolStrip1)
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(38, 450)
        Me.Panel1.TabIndex = 15
        '
        'frmMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.ClientSize = New System.Drawing.Size(804, 476)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.txtCapture)
        Me.Controls.Add(Me.MainMenu1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Text = "Capture Print"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents cmdNew As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents cmdNewPage As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents cmdSave As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents cmdSaveAs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents cmdDeletePage As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents s1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents cmdPrint As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents s2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents cmdHide As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents cmdEnable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnAddText As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnAddImage As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnAddCamera As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdLayoutProp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdFaceProp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdTextProp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdImageProp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdCamProp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdMagTrack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdBringToFront As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblMisc As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtCapture As System.Windows.Forms.TextBox
    Friend WithEvents cmdViewRaw As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmenuShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmenuQuit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdBtnPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdAutoPrint As System.Windows.Forms.ToolStripMenuItem

End Class
