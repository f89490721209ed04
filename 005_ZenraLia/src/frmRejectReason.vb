''' <summary>
''' Collects a one-line reason for rejecting the selected entry and returns it through RejectReason.
''' Load empties RejectReason and disables the accept button. TextChanged enables it only while the
''' trimmed text is non-empty, and KeyDown swallows Enter so no line break is typed. Only accepting
''' stores the trimmed text and closes, so closing any other way leaves RejectReason empty.
''' </summary>
Public Class frmRejectReason
    Public RejectReason As String

    Private Sub frmRejectReason_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = "Αιτιολογία απόρριψης"
        lblHint.Text = "Γράψτε πιο κάτω γιατί απορρίψατε την επιλεγμένη κίνηση και κατά προτίμηση, τι ζητάτε να διορθωθεί."
        btnAccept.Enabled = False

        RejectReason = ""
    End Sub

    Private Sub txtReason_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtReason.KeyDown

        If e.KeyCode = Keys.Return Or e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub txtReason_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReason.TextChanged
        btnAccept.Enabled = Trim(txtReason.Text).Length > 0

    End Sub


    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        RejectReason = Trim(txtReason.Text)
        Close()
    End Sub


End Class
