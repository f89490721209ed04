Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Licence gate: an unregistered copy shows frmRegister over the main window before that
        ''' window can be used; frmRegister decides (trial, register or exit) and asks for the
        ''' clients folder when none is set. A registered copy with no clients folder is asked
        ''' for it here.
        ''' </summary>
        Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As EventArgs)
            If Not myMod.IsRegistered Then
                myMod.fRegister = New frmRegister
                myMod.IsRegistrationFormOpen = True
                myMod.fRegister.StartPosition = FormStartPosition.CenterScreen
                ' Modeless with the main window disabled: frmRegister's own exit path can then end
                ' the application's message loop.
                myMod.fMain.Enabled = False
                AddHandler myMod.fRegister.FormClosed, AddressOf RegisterForm_Closed
                myMod.fRegister.Show(myMod.fMain)
            ElseIf Not IO.Directory.Exists(myMod.ClientsPath) Then
                myMod.fClientsPath = New frmClientsPath(True)
                myMod.fClientsPath.StartPosition = FormStartPosition.CenterScreen
                myMod.fClientsPath.ShowDialog(myMod.fMain)
            End If
        End Sub

        Private Sub RegisterForm_Closed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
            If Not myMod.fMain.IsDisposed Then myMod.fMain.Enabled = True
        End Sub

    End Class

End Namespace
