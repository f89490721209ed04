''' <summary>
''' Lets the user edit the label and signature names used on printouts, starting from the
''' DefaultNames values and overridden by the stored translation row. Loading fills each text box
''' from DefaultNames first and then, when Organization.tblTranslations holds exactly one row,
''' replaces the values with that row's columns. Saving runs only after a Yes confirmation. It sends
''' the trimmed box values to usp_SaveTranslation, then reloads the first Translations row into
''' Organization.tblTranslations so later reads see the new names. Both paths record an error
''' message in the shared Exc field, which is logged and shown after the Try block.
''' </summary>
Public Class frmTranslations

    Private Sub frmTranslations_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Αλλαγή ονομασιών"
        LoadNames()
    End Sub
    Private Sub LoadNames()
        Dim rowT As DataRow = Nothing

        ' Exc is cleared because the check after the Try block treats any non-empty text as a
        ' failure.
        Exc = ""
        Try
            ' Defaults are applied first so every box has a value even when no stored row exists.
            With DefaultNames
                txtLabelOutcome.Text = .Item("LabelOutcome")
                txtLabelIncome.Text = .Item("LabelIncome")
                txtLabelLabors.Text = .Item("LabelLabors")
                txtLabelLabor.Text = .Item("LabelLabor")
                txtLabelInStats.Text = .Item("LabelInStats")
                txtLabelOutStats.Text = .Item("LabelOutStats")
                txtSignPresident.Text = .Item("SignPresident")
                txtSignSecretary.Text = .Item("SignSecretary")
                txtSignTeasurer.Text = .Item("SignTeasurer")
                txtSignAccountant.Text = .Item("SignAccountant")
                txtSignMembers.Text = .Item("SignMembers")
                txtLabelDS.Text = .Item("LabelDS")
            End With
            ' The stored values are used only when the table has exactly one row. Zero rows or
            ' several rows leave the defaults in place.
            If Organization.tblTranslations IsNot Nothing AndAlso Organization.tblTranslations.Rows.Count = 1 Then
                rowT = Organization.tblTranslations.Rows(0)
                txtLabelOutcome.Text = rowT.Item("LabelOutcome")
                txtLabelIncome.Text = rowT.Item("LabelIncome")
                txtLabelLabors.Text = rowT.Item("LabelLabors")
                txtLabelLabor.Text = rowT.Item("LabelLabor")
                txtLabelInStats.Text = rowT.Item("LabelInStats")
                txtLabelOutStats.Text = rowT.Item("LabelOutStats")
                txtSignPresident.Text = rowT.Item("SignPresident")
                txtSignSecretary.Text = rowT.Item("SignSecretary")
                txtSignTeasurer.Text = rowT.Item("SignTeasurer")
                txtSignMembers.Text = rowT.Item("SignMembers")
                txtLabelDS.Text = rowT.Item("LabelDS")
                txtSignAccountant.Text = rowT.Item("SignAccountant")
            End If
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
    Private Sub SaveNames()
        Exc = ""
        Try
            ClearDataset()
            ' One @-prefixed VarChar parameter of size 30 is made per DefaultNames key. A key
            ' missing from DefaultNames makes the matching named assignment below throw, and the
            ' error ends up in Exc.
            For Each sKey As Object In DefaultNames.Keys
                cmdSP.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@" & sKey, VistaDB.VistaDBType.VarChar, 30, "1"))
            Next
            cmdSP.Parameters("@LabelOutcome").Value = Trim(txtLabelOutcome.Text)
            cmdSP.Parameters("@LabelIncome").Value = Trim(txtLabelIncome.Text)
            cmdSP.Parameters("@LabelLabors").Value = Trim(txtLabelLabors.Text)
            cmdSP.Parameters("@LabelLabor").Value = Trim(txtLabelLabor.Text)
            cmdSP.Parameters("@LabelInStats").Value = Trim(txtLabelInStats.Text)
            cmdSP.Parameters("@LabelOutStats").Value = Trim(txtLabelOutStats.Text)
            cmdSP.Parameters("@SignPresident").Value = Trim(txtSignPresident.Text)
            cmdSP.Parameters("@SignSecretary").Value = Trim(txtSignSecretary.Text)
            cmdSP.Parameters("@SignTeasurer").Value = Trim(txtSignTeasurer.Text)
            cmdSP.Parameters("@LabelDS").Value = Trim(txtLabelDS.Text)
            cmdSP.Parameters("@SignMembers").Value = Trim(txtSignMembers.Text)
            cmdSP.Parameters("@SignAccountant").Value = Trim(txtSignAccountant.Text)
            ' The procedure name is set only after all twelve parameter values are filled, just
            ' before execution.
            cmdSP.CommandText = "usp_SaveTranslation"
            Conn.Open()
            cmdSP.ExecuteNonQuery()
            'Refresh table from db
            adGen.SelectCommand = cmdTXT
            cmdTXT.CommandText = "SELECT TOP 1 * FROM Translations"
            adGen.Fill(dsGen, "translations")
            Organization.tblTranslations = dsGen.Tables("translations")
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' These steps run whether or not the save worked. The connection is closed, and cmdSP
            ' is left with no parameters so its next user starts from an empty collection.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            MsgBox("Η αποθήκευση ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
        End If
    End Sub

    ''' <summary>
    ''' Reset only refills the boxes from DefaultNames. Nothing is stored until Save completes.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        With DefaultNames
            txtLabelOutcome.Text = .Item("LabelOutcome")
            txtLabelIncome.Text = .Item("LabelIncome")
            txtLabelLabors.Text = .Item("LabelLabors")
            txtLabelLabor.Text = .Item("LabelLabor")
            txtLabelInStats.Text = .Item("LabelInStats")
            txtLabelOutStats.Text = .Item("LabelOutStats")
            txtSignPresident.Text = .Item("SignPresident")
            txtSignSecretary.Text = .Item("SignSecretary")
            txtSignTeasurer.Text = .Item("SignTeasurer")
            txtLabelDS.Text = .Item("LabelDS")
            txtSignMembers.Text = .Item("SignMembers")
            txtSignAccountant.Text = .Item("SignAccountant")
        End With
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' SaveNames runs only on a Yes answer. Any other answer leaves the stored names unchanged.
        If MsgBox("Πρόκειται να αποθηκευτούν νέες ονομασίες οι οποίες θα εμφανίζονται στις εκτυπώσεις." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            SaveNames()
        End If
    End Sub
End Class
