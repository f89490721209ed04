Public Class frmInfo

    Public Sub New()
        InitializeComponent()
        ' Set here rather than in Load: Mono cannot turn an already created window into an MDI
        ' child.
        Me.MdiParent = fMain
    End Sub

    Private Sub frmInfo_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmInfo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveForm("fInfo")
        Deactivating()
        ' Cleared so that the About menu opens a new window next time.
        fInfo = Nothing
    End Sub

    Private Sub frmInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadedForms.Add(Me, "fInfo")
        Text = "Πληροφορίες λογισμικού"
        lblTitle.Text = My.Application.Info.Title
        lblVersion.Text = "Έκδοση " & My.Application.Info.Version.ToString
        lblCopyright.Text = My.Application.Info.Copyright
        lblDescription.Text = My.Application.Info.Description
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

End Class
