Public Class About

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Set flatstyle
        If OSFeature.Feature.IsPresent(OSFeature.Themes) Then
            ' Called only after InitializeComponent, once the form's controls exist.
            Call iTunesLibraryUpdater.GenericProcs.setFormToFlatStyle(Me)
        End If

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

#Region "Manual FormInit"
    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' lblVersion has no designer text, so the version shown here comes from the assembly's
        ' product version at load.
        lblVersion.Text = Application.ProductVersion
    End Sub
#End Region

#Region "Close the form"
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
#End Region

End Class
