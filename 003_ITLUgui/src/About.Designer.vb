Partial Class About
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents npAbout As PureComponents.NicePanel.NicePanel
    Friend WithEvents pbLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblContact As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblVersionInfo As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents llblEmail As System.Windows.Forms.LinkLabel
    Friend WithEvents lblDedication As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(About))
        Me.btnClose = New System.Windows.Forms.Button
        Me.npAbout = New PureComponents.NicePanel.NicePanel
        Me.lblDedication = New System.Windows.Forms.Label
        Me.pbLogo = New System.Windows.Forms.PictureBox
        Me.lblContact = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblVersionInfo = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.llblEmail = New System.Windows.Forms.LinkLabel
        Me.npAbout.SuspendLayout()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Location = New System.Drawing.Point(288, 168)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(80, 24)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Done"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'npAbout
        '
        Me.npAbout.BackColor = System.Drawing.Color.Transparent
        Me.npAbout.CloseButton = True
        Me.npAbout.CollapseButton = False
        ContainerImage1.Alignment = System.Drawing.ContentAlignment.BottomRight
        ContainerImage1.ClipArt = PureComponents.NicePanel.ImageClipArt.None
        ContainerImage1.Image = Nothing
        ContainerImage1.Size = PureComponents.NicePanel.ContainerImageSize.Small
        ContainerImage1.Transparency = 50
        Me.npAbout.ContainerImage = ContainerImage1
        Me.npAbout.ContextMenuButton = False
        Me.npAbout.Controls.Add(Me.llblEmail)
        Me.npAbout.Controls.Add(Me.lblDedication)
        Me.npAbout.Controls.Add(Me.pbLogo)
        Me.npAbout.Controls.Add(Me.lblContact)
        Me.npAbout.Controls.Add(Me.lblVersion)
        Me.npAbout.Controls.Add(Me.lblVersionInfo)
        Me.npAbout.Controls.Add(Me.lblInfo)
        Me.npAbout.Controls.Add(Me.btnClose)
        Me.npAbout.Dock = System.Windows.Forms.DockStyle.Fill
        HeaderImage1.ClipArt = PureComponents.NicePanel.ImageClipArt.None
        HeaderImage1.Image = Nothing
        Me.npAbout.FooterImage = HeaderImage1
        Me.npAbout.FooterText = ""
        Me.npAbout.ForeColor = System.Drawing.Color.Black
        HeaderImage2.ClipArt = PureComponents.NicePanel.ImageClipArt.DrumOcean
        HeaderImage2.Image = Nothing
        Me.npAbout.HeaderImage = HeaderImage2
        Me.npAbout.HeaderText = "About iTunes Library Updater"
        Me.npAbout.IsExpanded = True
        Me.npAbout.Location = New System.Drawing.Point(0, 0)
        Me.npAbout.MouseMoveTarget = PureComponents.NicePanel.MouseMoveTarget.Panel
        Me.npAbout.Name = "npAbout"
        Me.npAbout.OriginalFooterVisible = True
        Me.npAbout.OriginalHeight = 0
        Me.npAbout.Resizable = False
        Me.npAbout.Size = New System.Drawing.Size(377, 216)
        ContainerStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(231, Byte), Integer))
        ContainerStyle1.BaseColor = System.Drawing.Color.Transparent
        ContainerStyle1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(150, Byte), Integer))
        ContainerStyle1.BorderStyle = PureComponents.NicePanel.BorderStyle.FlatBorder
        ContainerStyle1.CaptionAlign = PureComponents.NicePanel.CaptionAlign.Left
        ContainerStyle1.FadeColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(252, Byte), Integer))
        ContainerStyle1.FillStyle = PureComponents.NicePanel.FillStyle.Fade
        ContainerStyle1.FlashItemBackColor = System.Drawing.Color.Red
        ContainerStyle1.FocusItemBackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(255, Byte), Integer))
        ContainerStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ContainerStyle1.ForeColor = System.Drawing.Color.Black
        ContainerStyle1.Shape = PureComponents.NicePanel.Shape.Rectangle
        PanelStyle1.ContainerStyle = ContainerStyle1
        PanelHeaderStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(9, Byte), Integer), CType(CType(42, Byte), Integer), CType(CType(127, Byte), Integer))
        PanelHeaderStyle1.ButtonColor = System.Drawing.Color.FromArgb(CType(CType(172, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(227, Byte), Integer))
        PanelHeaderStyle1.FadeColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(145, Byte), Integer), CType(CType(215, Byte), Integer))
        PanelHeaderStyle1.FillStyle = PureComponents.NicePanel.FillStyle.Glass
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
        PanelHeaderStyle2.FillStyle = PureComponents.NicePanel.FillStyle.HorizontalGradient
        PanelHeaderStyle2.FlashBackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(1, Byte), Integer))
        PanelHeaderStyle2.FlashFadeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(159, Byte), Integer))
        PanelHeaderStyle2.FlashForeColor = System.Drawing.Color.White
        PanelHeaderStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        PanelHeaderStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(251, Byte), Integer))
        PanelHeaderStyle2.Size = PureComponents.NicePanel.PanelHeaderSize.Wide
        PanelStyle1.HeaderStyle = PanelHeaderStyle2
        Me.npAbout.Style = PanelStyle1
        Me.npAbout.TabIndex = 6
        '
        'lblDedication
        '
        Me.lblDedication.Location = New System.Drawing.Point(152, 144)
        Me.lblDedication.Name = "lblDedication"
        Me.lblDedication.Size = New System.Drawing.Size(216, 16)
        Me.lblDedication.TabIndex = 11
        Me.lblDedication.Text = "Dedicated to my favorite girl :)"
        '
        'pbLogo
        '
        Me.pbLogo.ErrorImage = CType(resources.GetObject("pbLogo.ErrorImage"), System.Drawing.Image)
        Me.pbLogo.Image = CType(resources.GetObject("pbLogo.Image"), System.Drawing.Image)
        Me.pbLogo.Location = New System.Drawing.Point(8, 32)
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New System.Drawing.Size(136, 128)
        Me.pbLogo.TabIndex = 10
        Me.pbLogo.TabStop = False
        '
        'lblContact
        '
        Me.lblContact.Location = New System.Drawing.Point(152, 96)
        Me.lblContact.Name = "lblContact"
        Me.lblContact.Size = New System.Drawing.Size(216, 32)
        Me.lblContact.TabIndex = 9
        Me.lblContact.Text = "Feel free to send comments and suggestions to:"
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(8, 176)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(120, 16)
        Me.lblVersion.TabIndex = 8
        '
        'lblVersionInfo
        '
        Me.lblVersionInfo.Location = New System.Drawing.Point(8, 160)
        Me.lblVersionInfo.Name = "lblVersionInfo"
        Me.lblVersionInfo.Size = New System.Drawing.Size(56, 16)
        Me.lblVersionInfo.TabIndex = 7
        Me.lblVersionInfo.Text = "Version:"
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(152, 36)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(216, 52)
        Me.lblInfo.TabIndex = 6
        Me.lblInfo.Text = "iTunes Library Updater is a free utility to synchronize the iTunes database with " & _
            "your media collection. There is no relation to Apple Computer, Inc."
        '
        'llblEmail
        '
        Me.llblEmail.AutoSize = True
        Me.llblEmail.Location = New System.Drawing.Point(201, 124)
        Me.llblEmail.Name = "llblEmail"
        Me.llblEmail.Size = New System.Drawing.Size(116, 13)
        Me.llblEmail.TabIndex = 12
        Me.llblEmail.TabStop = True
        Me.llblEmail.Text = "feedback@mail.example"
        Me.llblEmail.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'About
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.SaddleBrown
        Me.ClientSize = New System.Drawing.Size(377, 216)
        Me.Controls.Add(Me.npAbout)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "About"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TransparencyKey = System.Drawing.Color.SaddleBrown
        Me.npAbout.ResumeLayout(False)
        Me.npAbout.PerformLayout()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
