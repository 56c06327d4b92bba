Partial Class StatusDialog
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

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
    Friend WithEvents btnAbort As System.Windows.Forms.Button
    Friend WithEvents typeIcons As System.Windows.Forms.ImageList
    Friend WithEvents lvStatus As System.Windows.Forms.ListView
    Friend WithEvents Information As System.Windows.Forms.ColumnHeader
    Friend WithEvents npStatus As PureComponents.NicePanel.NicePanel
    Friend WithEvents lblLVHeader As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StatusDialog))
        Dim containerImage1 As PureComponents.NicePanel.ContainerImage = New PureComponents.NicePanel.ContainerImage
        Dim headerImage3 As PureComponents.NicePanel.HeaderImage = New PureComponents.NicePanel.HeaderImage
        Dim headerImage4 As PureComponents.NicePanel.HeaderImage = New PureComponents.NicePanel.HeaderImage
        Dim panelStyle2 As PureComponents.NicePanel.PanelStyle = New PureComponents.NicePanel.PanelStyle
        Dim containerStyle2 As PureComponents.NicePanel.ContainerStyle = New PureComponents.NicePanel.ContainerStyle
        Dim panelHeaderStyle3 As PureComponents.NicePanel.PanelHeaderStyle = New PureComponents.NicePanel.PanelHeaderStyle
        Dim panelHeaderStyle4 As PureComponents.NicePanel.PanelHeaderStyle = New PureComponents.NicePanel.PanelHeaderStyle
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnAbort = New System.Windows.Forms.Button
        Me.typeIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.npStatus = New PureComponents.NicePanel.NicePanel
        Me.lblLVHeader = New System.Windows.Forms.Label
        Me.lvStatus = New System.Windows.Forms.ListView
        Me.Information = New System.Windows.Forms.ColumnHeader
        Me.npStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(217, Byte), CType(232, Byte), CType(252, Byte))
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Location = New System.Drawing.Point(202, 178)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(88, 24)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnAbort
        '
        Me.btnAbort.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAbort.BackColor = System.Drawing.Color.FromArgb(CType(217, Byte), CType(232, Byte), CType(252, Byte))
        Me.btnAbort.Enabled = False
        Me.btnAbort.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAbort.Location = New System.Drawing.Point(298, 178)
        Me.btnAbort.Name = "btnAbort"
        Me.btnAbort.Size = New System.Drawing.Size(88, 24)
        Me.btnAbort.TabIndex = 2
        Me.btnAbort.Text = "&Abort"
        Me.btnAbort.UseVisualStyleBackColor = False
        '
        'typeIcons
        '
        Me.typeIcons.ImageStream = CType(resources.GetObject("typeIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.typeIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.typeIcons.Images.SetKeyName(0, "")
        Me.typeIcons.Images.SetKeyName(1, "")
        Me.typeIcons.Images.SetKeyName(2, "")
        Me.typeIcons.Images.SetKeyName(3, "")
        '
        'npStatus
        '
        Me.npStatus.BackColor = System.Drawing.Color.Transparent
        Me.npStatus.CollapseButton = False
        containerImage1.Alignment = System.Drawing.ContentAlignment.BottomRight
        containerImage1.ClipArt = PureComponents.NicePanel.ImageClipArt.None
        containerImage1.Image = Nothing
        containerImage1.Size = PureComponents.NicePanel.ContainerImageSize.Regular
        containerImage1.Transparency = 50
        Me.npStatus.ContainerImage = containerImage1
        Me.npStatus.ContextMenuButton = False
        Me.npStatus.Controls.Add(Me.lblLVHeader)
        Me.npStatus.Controls.Add(Me.lvStatus)
        Me.npStatus.Controls.Add(Me.btnAbort)
        Me.npStatus.Controls.Add(Me.btnClose)
        Me.npStatus.Dock = System.Windows.Forms.DockStyle.Fill
        headerImage3.ClipArt = PureComponents.NicePanel.ImageClipArt.None
        headerImage3.Image = Nothing
        Me.npStatus.FooterImage = headerImage3
        Me.npStatus.FooterText = ""
        Me.npStatus.FooterVisible = False
        Me.npStatus.ForeColor = System.Drawing.Color.Black
        headerImage4.ClipArt = PureComponents.NicePanel.ImageClipArt.MovementStaff
        headerImage4.Image = Nothing
        Me.npStatus.HeaderImage = headerImage4
        Me.npStatus.HeaderText = "Update Status"
        Me.npStatus.IsExpanded = True
        Me.npStatus.Location = New System.Drawing.Point(0, 0)
        Me.npStatus.MouseMoveTarget = PureComponents.NicePanel.MouseMoveTarget.Header
        Me.npStatus.Name = "npStatus"
        Me.npStatus.OriginalFooterVisible = False
        Me.npStatus.OriginalHeight = 0
        Me.npStatus.Resizable = True
        Me.npStatus.Size = New System.Drawing.Size(394, 210)
        containerStyle2.BackColor = System.Drawing.Color.FromArgb(CType(142, Byte), CType(179, Byte), CType(231, Byte))
        containerStyle2.BaseColor = System.Drawing.Color.Transparent
        containerStyle2.BorderColor = System.Drawing.Color.FromArgb(CType(1, Byte), CType(45, Byte), CType(150, Byte))
        containerStyle2.BorderStyle = PureComponents.NicePanel.BorderStyle.FlatSingle
        containerStyle2.CaptionAlign = PureComponents.NicePanel.CaptionAlign.Left
        containerStyle2.FadeColor = System.Drawing.Color.FromArgb(CType(217, Byte), CType(232, Byte), CType(252, Byte))
        containerStyle2.FillStyle = PureComponents.NicePanel.FillStyle.RadialFill
        containerStyle2.FlashItemBackColor = System.Drawing.Color.Red
        containerStyle2.FocusItemBackColor = System.Drawing.Color.FromArgb(CType(221, Byte), CType(231, Byte), CType(255, Byte))
        containerStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        containerStyle2.ForeColor = System.Drawing.Color.Black
        containerStyle2.Shape = PureComponents.NicePanel.Shape.Rectangle
        panelStyle2.ContainerStyle = containerStyle2
        panelHeaderStyle3.BackColor = System.Drawing.Color.FromArgb(CType(9, Byte), CType(42, Byte), CType(127, Byte))
        panelHeaderStyle3.ButtonColor = System.Drawing.Color.FromArgb(CType(172, Byte), CType(191, Byte), CType(227, Byte))
        panelHeaderStyle3.FadeColor = System.Drawing.Color.FromArgb(CType(102, Byte), CType(145, Byte), CType(215, Byte))
        panelHeaderStyle3.FillStyle = PureComponents.NicePanel.FillStyle.HorizontalFading
        panelHeaderStyle3.FlashBackColor = System.Drawing.Color.FromArgb(CType(243, Byte), CType(122, Byte), CType(1, Byte))
        panelHeaderStyle3.FlashFadeColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(215, Byte), CType(159, Byte))
        panelHeaderStyle3.FlashForeColor = System.Drawing.Color.White
        panelHeaderStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        panelHeaderStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(169, Byte), CType(198, Byte), CType(237, Byte))
        panelHeaderStyle3.Size = PureComponents.NicePanel.PanelHeaderSize.Regular
        panelStyle2.FooterStyle = panelHeaderStyle3
        panelHeaderStyle4.BackColor = System.Drawing.Color.FromArgb(CType(102, Byte), CType(145, Byte), CType(215, Byte))
        panelHeaderStyle4.ButtonColor = System.Drawing.Color.FromArgb(CType(172, Byte), CType(191, Byte), CType(227, Byte))
        panelHeaderStyle4.FadeColor = System.Drawing.Color.FromArgb(CType(9, Byte), CType(42, Byte), CType(127, Byte))
        panelHeaderStyle4.FillStyle = PureComponents.NicePanel.FillStyle.ForwardDiagonal
        panelHeaderStyle4.FlashBackColor = System.Drawing.Color.FromArgb(CType(243, Byte), CType(122, Byte), CType(1, Byte))
        panelHeaderStyle4.FlashFadeColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(215, Byte), CType(159, Byte))
        panelHeaderStyle4.FlashForeColor = System.Drawing.Color.White
        panelHeaderStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        panelHeaderStyle4.ForeColor = System.Drawing.Color.FromArgb(CType(215, Byte), CType(230, Byte), CType(251, Byte))
        panelHeaderStyle4.Size = PureComponents.NicePanel.PanelHeaderSize.Large
        panelStyle2.HeaderStyle = panelHeaderStyle4
        Me.npStatus.Style = panelStyle2
        Me.npStatus.TabIndex = 4
        '
        'lblLVHeader
        '
        Me.lblLVHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLVHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLVHeader.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblLVHeader.Location = New System.Drawing.Point(8, 32)
        Me.lblLVHeader.Name = "lblLVHeader"
        Me.lblLVHeader.Size = New System.Drawing.Size(370, 17)
        Me.lblLVHeader.TabIndex = 4
        Me.lblLVHeader.Text = "Information"
        '
        'lvStatus
        '
        Me.lvStatus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvStatus.BackColor = System.Drawing.Color.White
        Me.lvStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvStatus.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Information})
        Me.lvStatus.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvStatus.Location = New System.Drawing.Point(8, 48)
        Me.lvStatus.Name = "lvStatus"
        Me.lvStatus.Size = New System.Drawing.Size(378, 120)
        Me.lvStatus.SmallImageList = Me.typeIcons
        Me.lvStatus.TabIndex = 1
        Me.lvStatus.UseCompatibleStateImageBehavior = False
        Me.lvStatus.View = System.Windows.Forms.View.Details
        '
        'Information
        '
        Me.Information.Text = "Information"
        Me.Information.Width = 348
        '
        'StatusDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.SaddleBrown
        Me.ClientSize = New System.Drawing.Size(394, 210)
        Me.ControlBox = False
        Me.Controls.Add(Me.npStatus)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(394, 210)
        Me.Name = "StatusDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TransparencyKey = System.Drawing.Color.SaddleBrown
        Me.npStatus.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
