''' <summary>
''' Shows the program's license state as an MDI child of fMain. Load registers the form in
''' LoadedForms under "fRegistrationInfo", disables fMain.mnuLicense, and fills the email, serial
''' and machine-fingerprint boxes. If registered, it shows the activated label; otherwise it shows
''' the remaining trial days, using the singular word only when exactly 1 day remains. Activation
''' sets ActivatedForm and calls ButtonStates. Closing undoes the load steps: it re-enables the
''' menu, removes the list entry, calls Deactivating and clears fRegistrationInfo.
''' </summary>
Public Class frmRegistrationInfo


    Private Sub frmRegistrationInfo_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ActivatedForm = Me
        ButtonStates()

    End Sub

    Private Sub frmRegistrationInfo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        fMain.mnuLicense.Enabled = True
        RemoveForm("fRegistrationInfo")
        Deactivating()
        fRegistrationInfo = Nothing

    End Sub

    Private Sub frmRegistrationInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sDay As String = " μέρες"
        Text = "Άδεια χρήσης"
        MdiParent = fMain
        fMain.mnuLicense.Enabled = False
        LoadedForms.Add(Me, "fRegistrationInfo")

        'populate fields
        txtEmail.Text = RegEmail
        txtSN.Text = RegNumber
        txtMachineID.Text = Licensing.GetFingerPrint

        If IsRegistered Then
            lblInfo.Text = "ΕΝΕΡΓΟΠΟΙΗΜΕΝΟ"
        Else
            If Licensing.TrialDaysRem = 1 Then sDay = " μέρα"
            lblInfo.Text = "ΧΩΡΙΣ ΑΔΕΙΑ ΧΡΗΣΗΣ" & vbNewLine & "Υπόλοιπο: " & Licensing.TrialDaysRem & sDay
        End If
    End Sub

End Class
