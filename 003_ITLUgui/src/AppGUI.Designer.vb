<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AppGUI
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
        Dim ContainerImage1 As PureComponents.NicePanel.ContainerImage = New PureComponents.NicePanel.ContainerImage
        Dim ContainerStyle1 As PureComponents.NicePanel.ContainerStyle
        Dim HeaderImage1 As PureComponents.NicePanel.HeaderImage = New PureComponents.NicePanel.HeaderImage
        Dim HeaderImage2 As PureComponents.NicePanel.HeaderImage = New PureComponents.NicePanel.HeaderImage
        Dim PanelHeaderStyle1 As PureComponents.NicePanel.PanelHeaderStyle
        Dim PanelHeaderStyle2 As PureComponents.NicePanel.PanelHeaderStyle
        Dim PanelStyle1 As PureComponents.NicePanel.PanelStyle = New PureComponents.NicePanel.PanelStyle
        ContainerStyle1 = New PureComponents.NicePanel.ContainerStyle
        PanelHeaderStyle1 = New PureComponents.NicePanel.PanelHeaderStyle
        PanelHeaderStyle2 = New PureComponents.NicePanel.PanelHeaderStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AppGUI))
        Me.dlgFolder = New System.Windows.Forms.FolderBrowserDialog
        Me.btnStart = New System.Windows.Forms.Button
        Me.tooltip = New System.Windows.Forms.ToolTip(Me.components)
        Me.pathError = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btnClose = New System.Windows.Forms.Button
        Me.dlgOpenFile = New System.Windows.Forms.OpenFileDialog
        Me.dlgSaveFile = New System.Windows.Forms.SaveFileDialog
        Me.npMain = New PureComponents.NicePanel.NicePanel
        Me.lblFooterText = New System.Windows.Forms.Label
        Me.btnAbout = New System.Windows.Forms.Button
        Me.btnSaveProfile = New System.Windows.Forms.Button
        Me.btnOpenProfile = New System.Windows.Forms.Button
        Me.gpbOptions = New System.Windows.Forms.GroupBox
        Me.chkUpdateTrackinfo = New System.Windows.Forms.CheckBox
        Me.gpbCleanModes = New System.Windows.Forms.GroupBox
        Me.btnXMLSettings = New System.Windows.Forms.Button
        Me.chkCleanSynchro = New System.Windows.Forms.CheckBox
        Me.chkCleanLocalOnly = New System.Windows.Forms.CheckBox
        Me.chkCloseITunes = New System.Windows.Forms.CheckBox
        Me.chkUpdateIpod = New System.Windows.Forms.CheckBox
        Me.chkRecursiveScan = New System.Windows.Forms.CheckBox
        Me.chkAddNewFiles = New System.Windows.Forms.CheckBox
        Me.chkCleanOrphanedFiles = New System.Windows.Forms.CheckBox
        Me.gbpLocations = New System.Windows.Forms.GroupBox
        Me.txtExtension = New System.Windows.Forms.TextBox
        Me.lblExtensions = New System.Windows.Forms.Label
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.btnRemoveLocation = New System.Windows.Forms.Button
        Me.btnAddLocation = New System.Windows.Forms.Button
        Me.lstLocations = New System.Windows.Forms.ListBox
        Me.cmsLstLocations = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.txtLocation = New System.Windows.Forms.TextBox
        Me.lblLocalLocation = New System.Windows.Forms.Label
        CType(Me.pathError, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.npMain.SuspendLayout()
        Me.gpbOptions.SuspendLayout()
        Me.gpbCleanModes.SuspendLayout()
        Me.gbpLocations.SuspendLayout()
        Me.cmsLstLocations.SuspendLayout()
        Me.SuspendLayout()
        '
        'dlgFolder
        '
        Me.dlgFolder.RootFolder = System.Environment.SpecialFolder.MyComputer
        Me.dlgFolder.ShowNewFolderButton = False
        '
        'btnStart
        '
        Me.btnStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnStart.Location = New System.Drawing.Point(496, 280)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(96, 24)
        Me.btnStart.TabIndex = 6
        Me.btnStart.Text = "&Start"
        '
        'tooltip
        '
        Me.tooltip.AutoPopDelay = 10000
        Me.tooltip.InitialDelay = 500
        Me.tooltip.ReshowDelay = 100
        '
        'pathError
        '
        Me.pathError.ContainerControl = Me
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Location = New System.Drawing.Point(384, 280)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(96, 24)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "&Close"
        '
        'npMain
        '
        Me.npMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.npMain.CloseButton = True
        Me.npMain.CollapseButton = False
        ContainerImage1.Alignment = System.Drawing.ContentAlignment.BottomRight
        ContainerImage1.ClipArt = PureComponents.NicePanel.ImageClipArt.None
        ContainerImage1.Image = Nothing
        ContainerImage1.Size = PureComponents.NicePanel.ContainerImageSize.Original
        ContainerImage1.Transparency = 60
        Me.npMain.ContainerImage = ContainerImage1
        Me.npMain.ContextMenuButton = False
        Me.npMain.Controls.Add(Me.lblFooterText)
        Me.npMain.Controls.Add(Me.btnAbout)
        Me.npMain.Controls.Add(Me.btnSaveProfile)
        Me.npMain.Controls.Add(Me.btnOpenProfile)
        Me.npMain.Controls.Add(Me.gpbOptions)
        Me.npMain.Controls.Add(Me.gbpLocations)
        Me.npMain.Controls.Add(Me.btnClose)
        Me.npMain.Controls.Add(Me.btnStart)
        Me.npMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.npMain.Dock = System.Windows.Forms.DockStyle.Fill
        HeaderImage1.ClipArt = PureComponents.NicePanel.ImageClipArt.Info
        HeaderImage1.Image = Nothing
        Me.npMain.FooterImage = HeaderImage1
        Me.npMain.FooterText = ""
        Me.npMain.ForeColor = System.Drawing.Color.Black
        HeaderImage2.ClipArt = PureComponents.NicePanel.ImageClipArt.None
        HeaderImage2.Image = CType(resources.GetObject("HeaderImage2.Image"), System.Drawing.Image)
        Me.npMain.HeaderImage = HeaderImage2
        Me.npMain.HeaderText = "   iTunes Library Updater"
        Me.npMain.IsExpanded = True
        Me.npMain.Location = New System.Drawing.Point(0, 0)
        Me.npMain.MinimizeButton = True
        Me.npMain.MouseMoveTarget = PureComponents.NicePanel.MouseMoveTarget.TopParent
        Me.npMain.Name = "npMain"
        Me.npMain.OriginalFooterVisible = True
        Me.npMain.OriginalHeight = 0
        Me.npMain.Resizable = True
        Me.npMain.ShowDescriptions = False
        Me.npMain.Size = New System.Drawing.Size(600, 312)
        ContainerStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(231, Byte), Integer))
        ContainerStyle1.BaseColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(252, Byte), Integer))
        ContainerStyle1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(150, Byte), Integer))
        ContainerStyle1.BorderStyle = PureComponents.NicePanel.BorderStyle.Solid3D
        ContainerStyle1.CaptionAlign = PureComponents.NicePanel.CaptionAlign.Left
        ContainerStyle1.FadeColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(252, Byte), Integer))
        ContainerStyle1.FillStyle = PureComponents.NicePanel.FillStyle.FromAbove
        ContainerStyle1.FlashItemBackColor = System.Drawing.Color.Red
        ContainerStyle1.FocusItemBackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(255, Byte), Integer))
        ContainerStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ContainerStyle1.ForeColor = System.Drawing.Color.Black
        ContainerStyle1.Shape = PureComponents.NicePanel.Shape.Rectangle
        PanelStyle1.ContainerStyle = ContainerStyle1
        PanelHeaderStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(9, Byte), Integer), CType(CType(42, Byte), Integer), CType(CType(127, Byte), Integer))
        PanelHeaderStyle1.ButtonColor = System.Drawing.Color.FromArgb(CType(CType(172, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(227, Byte), Integer))
        PanelHeaderStyle1.FadeColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(145, Byte), Integer), CType(CType(215, Byte), Integer))
        PanelHeaderStyle1.FillStyle = PureComponents.NicePanel.FillStyle.ToBelow
        PanelHeaderStyle1.FlashBackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(1, Byte), Integer))
        PanelHeaderStyle1.FlashFadeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(159, Byte), Integer))
        PanelHeaderStyle1.FlashForeColor = System.Drawing.Color.White
        PanelHeaderStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        PanelHeaderStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(198, Byte), Integer), CType(CType(237, Byte), Integer))
        PanelHeaderStyle1.Size = PureComponents.NicePanel.PanelHeaderSize.Large
        PanelStyle1.FooterStyle = PanelHeaderStyle1
        PanelHeaderStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(145, Byte), Integer), CType(CType(215, Byte), Integer))
        PanelHeaderStyle2.ButtonColor = System.Drawing.Color.FromArgb(CType(CType(172, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(227, Byte), Integer))
        PanelHeaderStyle2.FadeColor = System.Drawing.Color.FromArgb(CType(CType(9, Byte), Integer), CType(CType(42, Byte), Integer), CType(CType(127, Byte), Integer))
        PanelHeaderStyle2.FillStyle = PureComponents.NicePanel.FillStyle.ToTop
        PanelHeaderStyle2.FlashBackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(1, Byte), Integer))
        PanelHeaderStyle2.FlashFadeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(159, Byte), Integer))
        PanelHeaderStyle2.FlashForeColor = System.Drawing.Color.White
        PanelHeaderStyle2.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        PanelHeaderStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(251, Byte), Integer))
        PanelHeaderStyle2.Size = PureComponents.NicePanel.PanelHeaderSize.Large
        PanelStyle1.HeaderStyle = PanelHeaderStyle2
        Me.npMain.Style = PanelStyle1
        Me.npMain.TabIndex = 0
        '
        'lblFooterText
        '
        Me.lblFooterText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFooterText.BackColor = System.Drawing.Color.Transparent
        Me.lblFooterText.ForeColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(198, Byte), Integer), CType(CType(237, Byte), Integer))
        Me.lblFooterText.Location = New System.Drawing.Point(40, 272)
        Me.lblFooterText.Name = "lblFooterText"
        Me.lblFooterText.Size = New System.Drawing.Size(248, 40)
        Me.lblFooterText.TabIndex = 7
        Me.lblFooterText.Text = "iTunes Library Updater"
        Me.lblFooterText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAbout
        '
        Me.btnAbout.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAbout.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAbout.Location = New System.Drawing.Point(296, 280)
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(50, 24)
        Me.btnAbout.TabIndex = 4
        Me.btnAbout.Text = "About"
        '
        'btnSaveProfile
        '
        Me.btnSaveProfile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveProfile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveProfile.Location = New System.Drawing.Point(120, 240)
        Me.btnSaveProfile.Name = "btnSaveProfile"
        Me.btnSaveProfile.Size = New System.Drawing.Size(96, 24)
        Me.btnSaveProfile.TabIndex = 3
        Me.btnSaveProfile.Text = "S&ave profile..."
        '
        'btnOpenProfile
        '
        Me.btnOpenProfile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOpenProfile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpenProfile.Location = New System.Drawing.Point(8, 240)
        Me.btnOpenProfile.Name = "btnOpenProfile"
        Me.btnOpenProfile.Size = New System.Drawing.Size(96, 24)
        Me.btnOpenProfile.TabIndex = 2
        Me.btnOpenProfile.Text = "O&pen profile..."
        '
        'gpbOptions
        '
        Me.gpbOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gpbOptions.BackColor = System.Drawing.Color.Transparent
        Me.gpbOptions.Controls.Add(Me.chkUpdateTrackinfo)
        Me.gpbOptions.Controls.Add(Me.gpbCleanModes)
        Me.gpbOptions.Controls.Add(Me.chkCloseITunes)
        Me.gpbOptions.Controls.Add(Me.chkUpdateIpod)
        Me.gpbOptions.Controls.Add(Me.chkRecursiveScan)
        Me.gpbOptions.Controls.Add(Me.chkAddNewFiles)
        Me.gpbOptions.Controls.Add(Me.chkCleanOrphanedFiles)
        Me.gpbOptions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gpbOptions.Location = New System.Drawing.Point(296, 48)
        Me.gpbOptions.Name = "gpbOptions"
        Me.gpbOptions.Size = New System.Drawing.Size(296, 184)
        Me.gpbOptions.TabIndex = 1
        Me.gpbOptions.TabStop = False
        Me.gpbOptions.Text = "Options"
        '
        'chkUpdateTrackinfo
        '
        Me.chkUpdateTrackinfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkUpdateTrackinfo.Location = New System.Drawing.Point(168, 16)
        Me.chkUpdateTrackinfo.Name = "chkUpdateTrackinfo"
        Me.chkUpdateTrackinfo.Size = New System.Drawing.Size(112, 16)
        Me.chkUpdateTrackinfo.TabIndex = 6
        Me.chkUpdateTrackinfo.Text = "Update trackinfo"
        '
        'gpbCleanModes
        '
        Me.gpbCleanModes.Controls.Add(Me.btnXMLSettings)
        Me.gpbCleanModes.Controls.Add(Me.chkCleanSynchro)
        Me.gpbCleanModes.Controls.Add(Me.chkCleanLocalOnly)
        Me.gpbCleanModes.Enabled = False
        Me.gpbCleanModes.Location = New System.Drawing.Point(8, 88)
        Me.gpbCleanModes.Name = "gpbCleanModes"
        Me.gpbCleanModes.Size = New System.Drawing.Size(280, 88)
        Me.gpbCleanModes.TabIndex = 5
        Me.gpbCleanModes.TabStop = False
        Me.gpbCleanModes.Text = "Cleaning mode"
        '
        'btnXMLSettings
        '
        Me.btnXMLSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.btnXMLSettings.Enabled = False
        Me.btnXMLSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnXMLSettings.Location = New System.Drawing.Point(144, 56)
        Me.btnXMLSettings.Name = "btnXMLSettings"
        Me.btnXMLSettings.Size = New System.Drawing.Size(112, 24)
        Me.btnXMLSettings.TabIndex = 2
        Me.btnXMLSettings.Text = "Ad&vanced..."
        Me.btnXMLSettings.UseVisualStyleBackColor = False
        '
        'chkCleanSynchro
        '
        Me.chkCleanSynchro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkCleanSynchro.Location = New System.Drawing.Point(16, 40)
        Me.chkCleanSynchro.Name = "chkCleanSynchro"
        Me.chkCleanSynchro.Size = New System.Drawing.Size(240, 16)
        Me.chkCleanSynchro.TabIndex = 1
        Me.chkCleanSynchro.Text = "&Synchroclean"
        '
        'chkCleanLocalOnly
        '
        Me.chkCleanLocalOnly.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkCleanLocalOnly.Location = New System.Drawing.Point(16, 16)
        Me.chkCleanLocalOnly.Name = "chkCleanLocalOnly"
        Me.chkCleanLocalOnly.Size = New System.Drawing.Size(240, 16)
        Me.chkCleanLocalOnly.TabIndex = 0
        Me.chkCleanLocalOnly.Text = "Clean files on &fixed drives only (ie HDD)"
        '
        'chkCloseITunes
        '
        Me.chkCloseITunes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkCloseITunes.Location = New System.Drawing.Point(168, 64)
        Me.chkCloseITunes.Name = "chkCloseITunes"
        Me.chkCloseITunes.Size = New System.Drawing.Size(112, 16)
        Me.chkCloseITunes.TabIndex = 3
        Me.chkCloseITunes.Text = "Close i&Tunes"
        '
        'chkUpdateIpod
        '
        Me.chkUpdateIpod.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkUpdateIpod.Location = New System.Drawing.Point(168, 40)
        Me.chkUpdateIpod.Name = "chkUpdateIpod"
        Me.chkUpdateIpod.Size = New System.Drawing.Size(112, 16)
        Me.chkUpdateIpod.TabIndex = 1
        Me.chkUpdateIpod.Text = "&Update iPod"
        '
        'chkRecursiveScan
        '
        Me.chkRecursiveScan.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkRecursiveScan.Location = New System.Drawing.Point(8, 40)
        Me.chkRecursiveScan.Name = "chkRecursiveScan"
        Me.chkRecursiveScan.Size = New System.Drawing.Size(152, 16)
        Me.chkRecursiveScan.TabIndex = 2
        Me.chkRecursiveScan.Text = "Search in sub&directories"
        '
        'chkAddNewFiles
        '
        Me.chkAddNewFiles.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkAddNewFiles.Location = New System.Drawing.Point(8, 16)
        Me.chkAddNewFiles.Name = "chkAddNewFiles"
        Me.chkAddNewFiles.Size = New System.Drawing.Size(152, 16)
        Me.chkAddNewFiles.TabIndex = 0
        Me.chkAddNewFiles.Text = "Add new &media"
        '
        'chkCleanOrphanedFiles
        '
        Me.chkCleanOrphanedFiles.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkCleanOrphanedFiles.Location = New System.Drawing.Point(8, 64)
        Me.chkCleanOrphanedFiles.Name = "chkCleanOrphanedFiles"
        Me.chkCleanOrphanedFiles.Size = New System.Drawing.Size(152, 16)
        Me.chkCleanOrphanedFiles.TabIndex = 4
        Me.chkCleanOrphanedFiles.Text = "Clean &orphaned entries"
        '
        'gbpLocations
        '
        Me.gbpLocations.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbpLocations.BackColor = System.Drawing.Color.Transparent
        Me.gbpLocations.Controls.Add(Me.txtExtension)
        Me.gbpLocations.Controls.Add(Me.lblExtensions)
        Me.gbpLocations.Controls.Add(Me.btnBrowse)
        Me.gbpLocations.Controls.Add(Me.btnRemoveLocation)
        Me.gbpLocations.Controls.Add(Me.btnAddLocation)
        Me.gbpLocations.Controls.Add(Me.lstLocations)
        Me.gbpLocations.Controls.Add(Me.txtLocation)
        Me.gbpLocations.Controls.Add(Me.lblLocalLocation)
        Me.gbpLocations.Location = New System.Drawing.Point(8, 48)
        Me.gbpLocations.Name = "gbpLocations"
        Me.gbpLocations.Size = New System.Drawing.Size(280, 184)
        Me.gbpLocations.TabIndex = 0
        Me.gbpLocations.TabStop = False
        Me.gbpLocations.Text = "Music Locations"
        '
        'txtExtension
        '
        Me.txtExtension.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtExtension.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtExtension.Location = New System.Drawing.Point(88, 152)
        Me.txtExtension.Name = "txtExtension"
        Me.txtExtension.Size = New System.Drawing.Size(176, 20)
        Me.txtExtension.TabIndex = 7
        '
        'lblExtensions
        '
        Me.lblExtensions.Location = New System.Drawing.Point(16, 155)
        Me.lblExtensions.Name = "lblExtensions"
        Me.lblExtensions.Size = New System.Drawing.Size(64, 16)
        Me.lblExtensions.TabIndex = 6
        Me.lblExtensions.Text = "&Extensions:"
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.btnBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBrowse.Location = New System.Drawing.Point(240, 26)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(24, 16)
        Me.btnBrowse.TabIndex = 2
        Me.btnBrowse.Text = "..."
        Me.btnBrowse.UseVisualStyleBackColor = False
        '
        'btnRemoveLocation
        '
        Me.btnRemoveLocation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveLocation.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.btnRemoveLocation.Enabled = False
        Me.btnRemoveLocation.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRemoveLocation.Location = New System.Drawing.Point(192, 48)
        Me.btnRemoveLocation.Name = "btnRemoveLocation"
        Me.btnRemoveLocation.Size = New System.Drawing.Size(72, 24)
        Me.btnRemoveLocation.TabIndex = 4
        Me.btnRemoveLocation.Text = "&Remove"
        Me.btnRemoveLocation.UseVisualStyleBackColor = False
        '
        'btnAddLocation
        '
        Me.btnAddLocation.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.btnAddLocation.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddLocation.Location = New System.Drawing.Point(88, 48)
        Me.btnAddLocation.Name = "btnAddLocation"
        Me.btnAddLocation.Size = New System.Drawing.Size(72, 24)
        Me.btnAddLocation.TabIndex = 3
        Me.btnAddLocation.Text = "&Add"
        Me.btnAddLocation.UseVisualStyleBackColor = False
        '
        'lstLocations
        '
        Me.lstLocations.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstLocations.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstLocations.ContextMenuStrip = Me.cmsLstLocations
        Me.lstLocations.Location = New System.Drawing.Point(88, 80)
        Me.lstLocations.Name = "lstLocations"
        Me.lstLocations.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstLocations.Size = New System.Drawing.Size(176, 67)
        Me.lstLocations.TabIndex = 5
        '
        'cmsLstLocations
        '
        Me.cmsLstLocations.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteToolStripMenuItem})
        Me.cmsLstLocations.Name = "cmsLstLocations"
        Me.cmsLstLocations.Size = New System.Drawing.Size(125, 26)
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Image = CType(resources.GetObject("DeleteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.DeleteToolStripMenuItem.Text = "Remove"
        '
        'txtLocation
        '
        Me.txtLocation.AcceptsReturn = True
        Me.txtLocation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLocation.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.txtLocation.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.txtLocation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLocation.Location = New System.Drawing.Point(88, 24)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(144, 20)
        Me.txtLocation.TabIndex = 1
        '
        'lblLocalLocation
        '
        Me.lblLocalLocation.Location = New System.Drawing.Point(16, 26)
        Me.lblLocalLocation.Name = "lblLocalLocation"
        Me.lblLocalLocation.Size = New System.Drawing.Size(64, 16)
        Me.lblLocalLocation.TabIndex = 0
        Me.lblLocalLocation.Text = "&Locations:"
        '
        'AppGUI
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.SaddleBrown
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(600, 312)
        Me.ControlBox = False
        Me.Controls.Add(Me.npMain)
        Me.ForeColor = System.Drawing.Color.Transparent
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(600, 0)
        Me.Name = "AppGUI"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "iTunes Library Updater"
        Me.TransparencyKey = System.Drawing.Color.SaddleBrown
        CType(Me.pathError, System.ComponentModel.ISupportInitialize).EndInit()
        Me.npMain.ResumeLayout(False)
        Me.gpbOptions.ResumeLayout(False)
        Me.gpbCleanModes.ResumeLayout(False)
        Me.gbpLocations.ResumeLayout(False)
        Me.gbpLocations.PerformLayout()
        Me.cmsLstLocations.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmsLstLocations As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dlgFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents tooltip As System.Windows.Forms.ToolTip
    Friend WithEvents pathError As System.Windows.Forms.ErrorProvider
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents dlgOpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dlgSaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents gbpLocations As System.Windows.Forms.GroupBox
    Friend WithEvents txtExtension As System.Windows.Forms.TextBox
    Friend WithEvents lblExtensions As System.Windows.Forms.Label
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents btnRemoveLocation As System.Windows.Forms.Button
    Friend WithEvents btnAddLocation As System.Windows.Forms.Button
    Friend WithEvents lstLocations As System.Windows.Forms.ListBox
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    Friend WithEvents lblLocalLocation As System.Windows.Forms.Label
    Friend WithEvents gpbOptions As System.Windows.Forms.GroupBox
    Friend WithEvents gpbCleanModes As System.Windows.Forms.GroupBox
    Friend WithEvents btnXMLSettings As System.Windows.Forms.Button
    Friend WithEvents chkCleanSynchro As System.Windows.Forms.CheckBox
    Friend WithEvents chkCleanLocalOnly As System.Windows.Forms.CheckBox
    Friend WithEvents chkCloseITunes As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpdateIpod As System.Windows.Forms.CheckBox
    Friend WithEvents chkRecursiveScan As System.Windows.Forms.CheckBox
    Friend WithEvents chkAddNewFiles As System.Windows.Forms.CheckBox
    Friend WithEvents chkCleanOrphanedFiles As System.Windows.Forms.CheckBox
    Friend WithEvents npMain As PureComponents.NicePanel.NicePanel
    Friend WithEvents btnOpenProfile As System.Windows.Forms.Button
    Friend WithEvents btnSaveProfile As System.Windows.Forms.Button
    Friend WithEvents btnAbout As System.Windows.Forms.Button
    Friend WithEvents lblFooterText As System.Windows.Forms.Label
    Friend WithEvents chkUpdateTrackinfo As System.Windows.Forms.CheckBox
End Class
