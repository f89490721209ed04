Imports VistaDB
Imports VistaDB.Provider

''' <summary>
''' Edits one row of the WorkFlowLabors table, either a new one (id 0) or an existing one chosen by
''' its id. The constructor stores the id, and Load then sets the captions and, for an existing row,
''' fills the controls through LoadLabor. The save button runs Save, which validates through
''' FieldsValid, asks for confirmation, calls the usp_SaveWFLabor stored procedure and closes the
''' form on success. The methods share the connection, the commands, the dataset and the Exc error
''' string, opening and closing the connection around each database step, and ActionDone tells code
''' holding the form whether a save went through.
''' </summary>
Public Class frmWFLabor
    Private mIdlabor As Integer
    ''' <summary>
    ''' Cleared on each Load and set only after the stored procedure ran without an exception, so it
    ''' stays False when validation, confirmation or the save itself fails.
    ''' </summary>
    Public ActionDone As Boolean

    ''' <summary>
    ''' The id is stored before InitializeComponent, so it is already set when the Load handler
    ''' reads it.
    ''' </summary>
    Public Sub New(ByVal Idlabor As Integer)
        ' Αυτή η κλήση απαιτείται από το Windows Form Designer. 
        mIdlabor = Idlabor
        InitializeComponent()
        ' Προσθέστε τον κώδικα αρχικοποίησης μετά την κλήση InitializeComponent   
    End Sub

    Private Sub frmWFLabor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub frmWFLabor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ActionDone = False
        ' New rows start active, while existing rows take all their values, isActive included,
        ' from the database.
        If mIdlabor = 0 Then
            Me.Text = "Στοιχεία μονάδας (νέα εγγραφή)"
            btnSave.Text = "Αποθήκευση"
            chkIsActive.Checked = True
        Else
            Me.Text = "Στοιχεία μονάδας (επεξεργασία)"
            btnSave.Text = "Ενημέρωση"
            LoadLabor()
        End If
    End Sub

    Private Sub LoadLabor()
        Dim dr As DataRow = Nothing
        Exc = ""
        Try
            ' The dataset is emptied first so that Fill does not append to rows left from an
            ' earlier load and Rows(0) is this record.
            ClearDataset()
            cmdTXT.CommandText = "SELECT * FROM WorkFlowLabors WHERE idLabor=" & mIdlabor
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "labor")
            ' If no row has this id, Rows(0) throws; the catch turns that into the logged error
            ' message and the controls keep their defaults.
            dr = dsGen.Tables("labor").Rows(0)
            ' A column holding DBNull cannot be converted to a String, so loading stops at that
            ' field with an error, and controls filled before it keep their values.
            txtCode.Text = dr.Item("Code")
            txtEmail.Text = dr.Item("Email")
            txtFax.Text = dr.Item("Fax")
            txtMobile.Text = dr.Item("Mobile")
            txtPhone.Text = dr.Item("Phone")
            txtPSW.Text = dr.Item("PSW")
            txtRepresentative.Text = dr.Item("Representative")
            txtTitle.Text = dr.Item("Title")
            txtAddress.Text = dr.Item("Address")
            chkIsActive.Checked = dr.Item("isActive")
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Closing in Finally releases the connection even when Fill or a field conversion
            ' failed.
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Collects every problem into one message instead of stopping at the first, shows it once, and
    ''' returns True only when all checks pass. The duplicate queries run only after every text
    ''' check has succeeded.
    ''' </summary>
    Private Function FieldsValid()
        Dim result As Boolean = True
        Dim sTemp As String = ""
        Dim I1 As Integer = 0
        Dim I2 As Integer = 0
        Dim I3 As Integer = 0

        If Trim(txtTitle.Text).Length = 0 Then
            result = False
            sTemp &= "Δεν έχετε πληκτρολογήσει την ονομασία." & vbNewLine
        End If

        If Trim(txtCode.Text).Length = 0 Then
            result = False
            sTemp &= "Δεν έχετε πληκτρολογήσει το αναγνωριστικό." & vbNewLine
        End If

        ' The length is taken after trimming, so "  abc12 " counts as 5 characters and is
        ' rejected.
        If Trim(txtPSW.Text).Length < 6 Then
            result = False
            sTemp &= "Το συνθηματικό πρέπει να περιλαμβάνει τουλάχιστον 6 χαρακτήρες." & vbNewLine
        End If

        If Trim(txtRepresentative.Text).Length = 0 Then
            result = False
            sTemp &= "Δεν έχετε πληκτρολογήσει τον εκπρόσωπο." & vbNewLine
        End If

        ' Email is optional, and CheckEmailAddress checks it only when something was typed.
        If Trim(txtEmail.Text).Length > 0 Then
            If CheckEmailAddress(Trim(txtEmail.Text)) = False Then
                result = False
                sTemp &= "Η διεύθυνση Email δεν είναι έγκυρη." & vbNewLine
            End If
        End If

        If result Then
            Exc = ""
            Try
                Conn.Open()
                ' Each query counts other rows with the same title, code or password. For an
                ' existing row its own id is excluded, so editing row 7 without changing its title
                ' gives a count of 0 instead of 1.
                If mIdlabor = 0 Then
                    ' Doubling single quotes keeps a value such as O'Neil inside the SQL string
                    ' literal.
                    cmdTXT.CommandText = "SELECT COUNT(idLabor) FROM WorkFlowLabors WHERE Title='" & Trim(txtTitle.Text).Replace("'", "''") & "'"
                    I1 = cmdTXT.ExecuteScalar
                    cmdTXT.CommandText = "SELECT COUNT(idLabor) FROM WorkFlowLabors WHERE Code='" & Trim(txtCode.Text).Replace("'", "''") & "'"
                    I2 = cmdTXT.ExecuteScalar
                    cmdTXT.CommandText = "SELECT COUNT(idLabor) FROM WorkFlowLabors WHERE PSW='" & Trim(txtPSW.Text).Replace("'", "''") & "'"
                    I3 = cmdTXT.ExecuteScalar
                Else
                    cmdTXT.CommandText = "SELECT COUNT(idLabor) FROM WorkFlowLabors WHERE idlabor <> " & mIdlabor & " AND Title='" & Trim(txtTitle.Text).Replace("'", "''") & "'"
                    I1 = cmdTXT.ExecuteScalar
                    cmdTXT.CommandText = "SELECT COUNT(idLabor) FROM WorkFlowLabors WHERE idlabor <> " & mIdlabor & " AND Code='" & Trim(txtCode.Text).Replace("'", "''") & "'"
                    I2 = cmdTXT.ExecuteScalar
                    cmdTXT.CommandText = "SELECT COUNT(idLabor) FROM WorkFlowLabors WHERE idlabor <> " & mIdlabor & " AND PSW='" & Trim(txtPSW.Text).Replace("'", "''") & "'"
                    I3 = cmdTXT.ExecuteScalar
                End If
            Catch ex As Exception
                ' A failed query makes the whole validation fail with a generic line, and the
                ' counts are then ignored because Exc is set.
                Exc = ex.Message
                result = False
                sTemp &= "Συνέβη σφάλμα κατά τον έλεγχο των στοιχείων." & vbNewLine
            Finally
                Conn.Close()
            End Try

            If Exc.Length = 0 Then
                If I1 > 0 Then
                    result = False
                    sTemp &= "Η ονομασία χρησιμοποιείται ήδη." & vbNewLine
                End If
                If I2 > 0 Then
                    result = False
                    sTemp &= "Το αναγνωριστικό χρησιμοποιείται ήδη." & vbNewLine
                End If
                If I3 > 0 Then
                    result = False
                    sTemp &= "Το συνθηματικό χρησιμοποιείται ήδη." & vbNewLine
                End If
            End If
        End If

        If result = False Then
            MsgBox("Η ενέργεια ακυρώθηκε επειδή" & vbNewLine & sTemp, MsgBoxStyle.Exclamation, MSGActCancel)
        End If

        Return result
    End Function

    Private Sub Save()
        Dim dtPrm1 As VistaDBParameter = New VistaDBParameter("@idLabor", VistaDBType.Int, 4, 1)
        Dim dtPrm2 As VistaDBParameter = New VistaDBParameter("@Code", VistaDBType.NVarChar, 20, 1)
        Dim dtPrm3 As VistaDBParameter = New VistaDBParameter("@PSW", VistaDBType.NVarChar, 20, 1)
        Dim dtPrm4 As VistaDBParameter = New VistaDBParameter("@Title", VistaDBType.NVarChar, 100, 1)
        Dim dtPrm5 As VistaDBParameter = New VistaDBParameter("@Representative", VistaDBType.NVarChar, 100, 1)
        Dim dtPrm6 As VistaDBParameter = New VistaDBParameter("@Address", VistaDBType.NVarChar, 100, 1)
        Dim dtPrm7 As VistaDBParameter = New VistaDBParameter("@Phone", VistaDBType.NVarChar, 30, 1)
        Dim dtPrm8 As VistaDBParameter = New VistaDBParameter("@Fax", VistaDBType.NVarChar, 30, 1)
        Dim dtPrm9 As VistaDBParameter = New VistaDBParameter("@Mobile", VistaDBType.NVarChar, 30, 1)
        Dim dtPrm10 As VistaDBParameter = New VistaDBParameter("@Email", VistaDBType.NVarChar, 100, 1)
        Dim dtPrm11 As VistaDBParameter = New VistaDBParameter("@isActive", VistaDBType.Bit, 1, 1)
        Dim dtPrm12 As VistaDBParameter = New VistaDBParameter("@DateUPD", VistaDBType.BigInt, 8, 1)

        ' Validation and the Yes/No confirmation both run before any database write, and leaving
        ' at either point keeps ActionDone False.
        If FieldsValid() = False Then
            Exit Sub
        End If

        Dim msgTemp As String = ""
        If mIdlabor = 0 Then
            msgTemp = "Πρόκειται πραγματοποιηθεί νέα καταχώρηση στοιχείων μονάδας." & vbNewLine & MSGSure
        Else
            msgTemp = "Πρόκειται πραγματοποιηθεί ενημέρωση των στοιχείων της επιλεγμένης μονάδας." & vbNewLine & MSGSure
        End If

        If MsgBox(msgTemp, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
            Exit Sub
        End If

        Exc = ""
        Try
            cmdSP.CommandText = "usp_SaveWFLabor"
            cmdSP.Parameters.AddRange(New VistaDBParameter() {dtPrm1, dtPrm2, dtPrm3, dtPrm4, dtPrm6, dtPrm5, dtPrm7, dtPrm8, dtPrm9, dtPrm10, dtPrm11, dtPrm12})
            ' The parameter objects were added by reference, so assigning their values after
            ' AddRange still reaches the command.
            dtPrm1.Value = mIdlabor
            dtPrm2.Value = Trim(txtCode.Text)
            dtPrm3.Value = Trim(txtPSW.Text)
            dtPrm4.Value = Trim(txtTitle.Text)
            dtPrm5.Value = Trim(txtRepresentative.Text)
            dtPrm6.Value = Trim(txtAddress.Text)
            dtPrm7.Value = Trim(txtPhone.Text)
            dtPrm8.Value = Trim(txtFax.Text)
            dtPrm9.Value = Trim(txtMobile.Text)
            dtPrm10.Value = Trim(txtEmail.Text)
            ' The checkbox state is sent as a byte for the Bit parameter.
            dtPrm11.Value = ToByte(chkIsActive.Checked)
            ' Sent as a 64-bit Windows file time (100-nanosecond ticks since 1601 UTC), which fits
            ' the BigInt parameter.
            dtPrm12.Value = Date.Now.ToFileTime
            Conn.Open()
            cmdSP.ExecuteNonQuery()
            ActionDone = True
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            ' Clearing the parameters after every attempt lets the next Save add the same twelve
            ' names to cmdSP again without duplicates.
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            If mIdlabor = 0 Then
                MsgBox("Η αποθήκευση ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
            Else
                MsgBox("Η ενημέρωση ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
            End If
            ' The form closes only after success; on error it stays open with the entered values
            ' so the user can retry.
            Me.Close()
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Save()
    End Sub

End Class
