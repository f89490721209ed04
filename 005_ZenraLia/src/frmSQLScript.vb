''' <summary>
''' MDI child form that runs user-typed SQL text as one command on the shared connection. Loading
''' registers the form and disables the main menu's SQL entry, and closing unregisters it and
''' re-enables that entry. Execute is enabled only while the text box holds non-blank text, and
''' running needs a Yes answer to a warning first. Failures are logged and shown, while success
''' shows a confirmation.
''' </summary>
Public Class frmSQLScript

    Private Sub frmSQLScript_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmSQLScript_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveForm("fSQLScript")
        Deactivating()
        fMain.mnuExecSQL.Enabled = True
    End Sub

    Private Sub frmSQLScript_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "Εκτέλεση SQL Script"
        Me.btnExecute.Enabled = False

        Me.MdiParent = fMain

        LoadedForms.Add(Me, "fSQLScript", , )

        fMain.mnuExecSQL.Enabled = False

        fSQLScript = Nothing
    End Sub

    Private Sub txtScript_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtScript.TextChanged
        ' Trimming keeps whitespace-only text from enabling Execute, for example "   " trims to
        ' length 0.
        btnExecute.Enabled = (Trim(txtScript.Text).Length > 0)
    End Sub

    Private Sub ExecuteScript()
        ' Reset first, because a non-empty Exc is what marks the run as failed below.
        Exc = ""

        Try
            ' The whole trimmed text goes as a single command through ExecuteNonQuery, so any rows
            ' it returns are not read.
            cmdTXT.CommandText = Trim(txtScript.Text)
            Conn.Open()
            cmdTXT.ExecuteNonQuery()
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Runs whether or not the command threw, so the connection is closed after every
            ' attempt.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            MsgBox("Το Script εκτελέστηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
        End If
    End Sub

    Private Sub btnExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecute.Click
        If MsgBox("Πρόκειται να εκτελέσετε Script που είναι δυνατό να αλλάξει τη δομή της βάσης δεδομένων." + vbCrLf + _
                  "Προτείνεται η δημιουργία αντιγράφου ασφαλείας πριν από την εκτέλεση του Script." + vbCrLf + _
                  "Θέλετε ωστόσο να εκτελεστεί το Script;" _
                 , MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            ExecuteScript()
        End If
    End Sub
End Class
