' Saves an income voucher through a stored procedure, loads the lookup tables and temporary
' incomes for the form, and checks whether the entered values already match a temporary income
' row. Save validates, asks for confirmation, builds typed VistaDB parameters from the controls
' and picks the create or update procedure from mFormState. GetLookupData fills dsGen and
' IncomesTemp, which Save and TempRowExist later read. All three share the form-level Conn, cmdSP,
' cmdTXT, adGen and the Exc error string. Each routine that uses cmdSP clears its parameters in
' Finally so that the next caller starts with an empty collection.
Imports System.Data
Imports System.Windows.Forms
Imports ZenraLia.myMod

Partial Public Class frmIncome
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Typed as Object because ExecuteScalar returns DBNull when no row qualifies. NextDate is
    ''' Nothing for new records, since nothing can follow the newest one.
    ''' </summary>
    Private PrevDate, NextDate As Object

    ''' <summary>
    ''' Errors are collected in Exc instead of being thrown, then logged and shown once. A
    ''' successful save returns a positive id from the procedure, which drives the audit log, the
    ''' removal of the matching temp row, the form reset or voucher refresh, and the print prompt.
    ''' </summary>
    Public Sub Save()
        If IsInserting Then Exit Sub

        ' Exc is shared with the other routines, so it is reset here to stop an earlier message
        ' from triggering the error branch below.
        Exc = ""
        ' Validate Fields
        Try
            If Not FieldsValid() Then
                Exit Sub
            End If
        Catch ex As Exception
            Exc = ex.Message
        End Try
        ' Only an exception inside FieldsValid reaches this branch. A plain False return above
        ' leaves silently, assuming FieldsValid gives its own feedback.
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If
        ' Display και ρώτησε τον χρήστη
        If mFormState = FormStates.CreateNew Then
            If MsgBox("Πρόκειται να καταχωρήσετε ένα νέο ένταλμα είσπραξης." + vbCrLf + MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                Exit Sub
            End If
        Else
            If MsgBox("Πρόκειται να τροποποιήσετε τα στοιχεία του εντάλματος είσπραξης." + vbCrLf + MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        ' Parameter names must match the stored procedure arguments. The create and update calls
        ' below share every parameter except @idIncome.
        Dim idBudget As New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)
        Dim idIncome As New VistaDB.Provider.VistaDBParameter("@idIncome", VistaDB.VistaDBType.BigInt, 8, 1)
        Dim idIncomeType As New VistaDB.Provider.VistaDBParameter("@idIncomeType", VistaDB.VistaDBType.Int, 4, 1)
        Dim idDrawingBudget As New VistaDB.Provider.VistaDBParameter("@idDrawingBudget", VistaDB.VistaDBType.Int, 4, 1)
        Dim idMember As New VistaDB.Provider.VistaDBParameter("@idMember", VistaDB.VistaDBType.Int, 4, 1)
        Dim idFriend As New VistaDB.Provider.VistaDBParameter("@idFriend", VistaDB.VistaDBType.Int, 4, 1)
        Dim idSupplier As New VistaDB.Provider.VistaDBParameter("@idSupplier", VistaDB.VistaDBType.Int, 4, 1)
        Dim IncomeSource As New VistaDB.Provider.VistaDBParameter("@IncomeSource", VistaDB.VistaDBType.NVarChar, 100, 1)
        Dim Amount As New VistaDB.Provider.VistaDBParameter("@Amount", VistaDB.VistaDBType.Money)
        Dim FPA As New VistaDB.Provider.VistaDBParameter("@FPA", VistaDB.VistaDBType.Money)
        Dim idUser As New VistaDB.Provider.VistaDBParameter("@idUser", VistaDB.VistaDBType.Int, 4, 1)
        Dim AmountText As New VistaDB.Provider.VistaDBParameter("@AmountText", VistaDB.VistaDBType.NVarChar, 150, 1)
        Dim Comments As New VistaDB.Provider.VistaDBParameter("@Comments", VistaDB.VistaDBType.NVarChar, 100, 1)
        Dim Receipt As New VistaDB.Provider.VistaDBParameter("@Receipt", VistaDB.VistaDBType.NVarChar, 50, 1)
        Dim DateIncome As New VistaDB.Provider.VistaDBParameter("@DateIncome", VistaDB.VistaDBType.SmallDateTime)

        Dim NewID As Long = 0
        ' Both start at 0, so an empty VAT box is saved as 0.
        Dim _Amount, _FPA As Decimal
        Dim TempRow As DataRow
        _Amount = 0 : _FPA = 0 : TempRow = Nothing
        Try
            Me.DateIncome.Focus()
            ' Φτιάξε το ποσό ως Decimal και 
            ' Όρισε τους ΙD
            _Amount = Trim(txtAmount.Text.Replace("€", ""))
            ' The euro sign is stripped and the trimmed text is converted to Decimal implicitly
            ' with the current culture. Text that is not a number throws and ends in the Catch.
            ' VAT is converted only when its box has text.
            If Trim(txtFPA.Text).Length > 0 Then
                _FPA = Trim(txtFPA.Text.Replace("€", ""))
            End If
            idBudget.Value = Organization.Budget.IdBudget
            idIncome.Value = mIdIncome
            idIncomeType.Value = CType(cboIncomeType.SelectedItem, cComboItem).ID

            ' For a cumulator code, the budget line actually charged comes from cboChild. A
            ' Nothing SelectedItem in either combo throws on .ID and is reported through Exc.
            If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
                idDrawingBudget.Value = CType(cboChild.SelectedItem, cComboItem).ID
            Else
                idDrawingBudget.Value = CType(cboBudgetCodes.SelectedItem, cComboItem).ID
            End If
            ' Both default to 0, and at most one of them is set from Member according to
            ' mIndexPurpose. Any other purpose, or no Member, saves both as 0.
            idMember.Value = 0
            idFriend.Value = 0
            ' κάν έναν έλεγχο ορισμός της μεταβλητής Member
            ' κάν έναν έλεγχο ορισμού του IndexPurpose
            If Not Member Is Nothing Then
                If mIndexPurpose = IndexPurposes.Members Then
                    idMember.Value = Member.IdMember
                ElseIf mIndexPurpose = IndexPurposes.Friends Then
                    idFriend.Value = Member.IdMember
                End If
            End If
            ' Customer.Tag supplies the supplier id; with no customer the supplier is saved as 0.
            If Not Customer Is Nothing Then
                idSupplier.Value = Customer.Tag
            Else
                idSupplier.Value = 0
            End If
            Receipt.Value = Trim(txtReceipt.Text)
            IncomeSource.Value = Trim(cboIncomeSource.Text)
            ' Formatting to "0.00" and converting back rounds to two decimals, e.g. 12.346 becomes
            ' 12.35. Both steps use the current culture, so the round trip is consistent.
            Amount.Value = CDec(_Amount.ToString("0.00"))
            FPA.Value = CDec(_FPA.ToString("0.00"))
            idUser.Value = LoggedUser.IdUser
            ' Built from the trimmed text of txtAmount, not from the parsed _Amount.
            AmountText.Value = TXT.LongToEuroFullText(Trim(txtAmount.Text), EuroTextFormats.FirstPerson)
            Comments.Value = Trim(txtComments.Text)
            DateIncome.Value = Me.DateIncome.Value


            ' The array order sets the order of cmdSP.Parameters. Only the update call carries
            ' @idIncome.
            If mFormState = FormStates.CreateNew Then
                cmdSP.Parameters.AddRange(New VistaDB.Provider.VistaDBParameter() _
                {idBudget, idIncomeType, idDrawingBudget, idSupplier, Receipt, idMember, idFriend, IncomeSource, Amount, FPA, idUser, AmountText, Comments, DateIncome})
                cmdSP.CommandText = "usp_CreateIncomeInvoice"
            Else
                cmdSP.Parameters.AddRange(New VistaDB.Provider.VistaDBParameter() _
                {idBudget, idIncome, idIncomeType, idDrawingBudget, idSupplier, Receipt, idMember, idFriend, IncomeSource, Amount, FPA, idUser, AmountText, Comments, DateIncome})
                cmdSP.CommandText = "usp_UpdateIncomeInvoice"
            End If
            ' One open connection serves the neighbour-date queries and the procedure call.
            ' Finally closes it on every path, including the early Exit Sub.
            Conn.Open()
            ' ****************************************
            ' Βρές και καταχώρησε τις προηγούμενες -επόμενες ημ/νιες
            ' ****************************************
            If mFormState = FormStates.CreateNew Then
                ' Εντολή για να δεί τι είναι προηγούμενη
                cmdTXT.CommandText = "SELECT MAX(DateIncome) FROM tblIncomes"
                ' Το αποτέλεσμα στο FormLevel variable
                PrevDate = cmdTXT.ExecuteScalar
                ' Προφανώς το NextDate είναι Null
                NextDate = Nothing
            Else
                ' For an edit, PrevDate is the latest DateIncome among rows with a smaller
                ' idIncome, and NextDate is the earliest among larger ones. For example, editing
                ' id 50 reads the maximum over ids below 50 and the minimum over ids above 50.
                cmdTXT.CommandText = "SELECT MAX(DateIncome) FROM tblIncomes WHERE idIncome<" & mIdIncome & " ORDER BY idIncome ASC"
                PrevDate = cmdTXT.ExecuteScalar
                cmdTXT.CommandText = "SELECT MIN(DateIncome) FROM tblIncomes WHERE idIncome>" & mIdIncome & " ORDER BY idIncome DESC"
                NextDate = cmdTXT.ExecuteScalar
            End If
            ' FieldsValid runs a second time after PrevDate and NextDate have been refreshed from
            ' the database. The procedure's scalar result becomes NewID only after this check
            ' passes. Exiting here still runs Finally.
            If Not FieldsValid() Then
                Exit Sub
            End If
            ' Καταχώρισε και επέστρεψε το id
            NewID = CType(cmdSP.ExecuteScalar, Long)
            ' AUDIT Log
            If NewID > 0 Then
                ' IncomesTemp ids are the sequence numbers assigned in GetLookupData, so the
                ' grid's idIncome is matched against those numbers. Only the first matching row is
                ' removed.
                If Not SelRow Is Nothing Then
                    If IncomesTemp.Select("idIncome=" & SelRow.Cells("idIncome").Value).Length > 0 Then
                        TempRow = IncomesTemp.Select("idIncome=" & SelRow.Cells("idIncome").Value)(0)
                        IncomesTemp.Rows.Remove(TempRow)
                    End If
                End If

                ' The audit text reads like "ΕΝΤΑΛΜΑ 123, date, amount text". Create and edit
                ' differ only in the action code.
                If mFormState = FormStates.CreateNew Then
                    LogUserAction(UserActions.IncomeCreate, _
                    "ΕΝΤΑΛΜΑ " & NewID & ", " & _
                    Me.DateIncome.Value.ToString(FormatDateSimple) & _
                    ", " & txtAmount.Text, _
                    False)
                Else
                    LogUserAction(UserActions.IncomeEdit, _
                    "ΕΝΤΑΛΜΑ " & NewID & ", " & _
                    Me.DateIncome.Value.ToString(FormatDateSimple) & _
                    ", " & txtAmount.Text, _
                    False)
                End If
            End If
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' cmdSP is shared with GetLookupData, so parameters left behind would be added again
            ' by the next AddRange or Add.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        ' Runs after the connection is closed. A new record resets the form through CreateNew. An
        ' edit refreshes the vouchers window only when both the grid row and that window exist.
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            If NewID > 0 Then
                ' Καθάρισε την οθόνη αν είναι insert
                If mFormState = FormStates.CreateNew Then
                    CreateNew()
                Else
                    ' Αν υπάρχει Edit Row και Ανοικτό vouchers update
                    If Not mGridRow Is Nothing Then
                        If Not fVouchers Is Nothing Then
                            fVouchers.UpdateVoucher(False, mIdIncome, mGridRow)
                        End If
                    End If
                End If
                ' Ρώτησε τον χρήστη για εκτύπωση
                If MsgBox("Η καταχώρηση του εντάλματος είσπραξης ολοκληρώθηκε επιτυχώς." + vbCrLf + "Θέλετε να εκτυπωθεί τώρα;", MsgBoxStyle.YesNo, "Επιτυχία") = MsgBoxResult.Yes Then
                    ' Show report
                    If fReportView Is Nothing Then
                        ' The report opens for NewID as an MDI child of fMain, only when no report
                        ' view is already open. If one exists, answering Yes shows nothing new.
                        fReportView = New frmReportView(NewID, frmReportView.ReportTypes.Income)
                        fReportView.StartPosition = FormStartPosition.CenterScreen
                        fReportView.MdiParent = fMain
                        fReportView.Show()
                    End If
                End If
            Else
                ' Reached when the procedure returned no positive id without throwing.
                LogError(New System.Diagnostics.StackTrace, Name, "Απροσδιόριστο σφάλμα", "")
                MsgBox("Απροσδιόριστο σφάλμα", MsgBoxStyle.Critical, MSGError)
            End If
        End If
    End Sub
    ''' <summary>
    ''' A single procedure returns four result sets, which are named here by position: codes,
    ''' cumulators, income types and income sources. Reordering them in the procedure would mislabel
    ''' the tables.
    ''' </summary>
    Private Sub GetLookupData()
        ' Άνοιξε το BudgetID ώστε να ξέρεις και να βγάζει μόνο
        ' τους Budgets Items και ΟΧΙ τους cumulators
        Dim idBudget As New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)
        Exc = ""
        Try
            ' Καθαρισμός του Dataset
            ClearDataset()
            ' Κατεύθυνση στην ΒΔ
            idBudget.Value = Organization.Budget.IdBudget
            ' This @idBudget parameter also stays attached for usp_GetIncomesTemp, because both
            ' fills run through the same cmdSP.
            cmdSP.Parameters.Add(idBudget)
            ' Query Commands
            cmdSP.CommandText = "usp_GetIncomeLookupsNew"
            ' The adapter holds cmdSP itself, so changing CommandText later makes the second Fill
            ' run the temp procedure through the same adapter and connection.
            adGen.SelectCommand = cmdSP
            ' Open Database
            Conn.Open()
            ' Get Data
            adGen.Fill(dsGen)
            ' Fill In Tables
            dsGen.Tables(0).TableName = "codes"
            dsGen.Tables(1).TableName = "cums"
            dsGen.Tables(2).TableName = "incometypes"
            dsGen.Tables(3).TableName = "incomesources"
            Me.tblBudgetCodes = dsGen.Tables("codes")
            Me.tblCumulators = dsGen.Tables("cums")
            Me.tblIncomeTypes = dsGen.Tables("incometypes")
            Me.tblIncomeSources = dsGen.Tables("incomesources")
            If mFormState = FormStates.CreateNew Then
                ' Εντολή για να δεί τι είναι προηγούμενη
                cmdTXT.CommandText = "SELECT MAX(DateIncome) FROM tblIncomes"
                ' Το αποτέλεσμα στο FormLevel variable
                PrevDate = cmdTXT.ExecuteScalar
                ' Προφανώς το NextDate είναι Null
                NextDate = Nothing
            Else
                ' Same neighbour-date lookup as in Save, so PrevDate and NextDate are already set
                ' when the form first loads.
                cmdTXT.CommandText = "SELECT MAX(DateIncome) FROM tblIncomes WHERE idIncome<" & mIdIncome & " ORDER BY idIncome ASC"
                PrevDate = cmdTXT.ExecuteScalar
                cmdTXT.CommandText = "SELECT MIN(DateIncome) FROM tblIncomes WHERE idIncome>" & mIdIncome & " ORDER BY idIncome DESC"
                NextDate = cmdTXT.ExecuteScalar
            End If
            ' Αρχικοποίησε το IncomeTemp
            ' Φέρε όλα όσα υπάρχουν στο TEMP table
            cmdSP.CommandText = "usp_GetIncomesTemp"
            ' Named "temp" so it does not collide with the four renamed tables already in dsGen.
            adGen.Fill(dsGen, "temp")
            ' Όρισε τον πίνακα
            IncomesTemp = dsGen.Tables("temp")
            ' Κάνε την αρίθμηση
            ' να ξέρεις αν επιτρέπεται 
            ' να προχωρήσεις σε νέο feed
            TempIncomeID = 0
            ' Overwrites idIncome with 1..n in row order; for example, three rows get ids 1, 2 and
            ' 3. TempIncomeID ends equal to the row count.
            For Each e In IncomesTemp.Rows
                TempIncomeID += 1
                e.Item("idIncome") = TempIncomeID
            Next
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when no grid row is selected and some IncomesTemp row matches every
    ''' entered value. With a selected row, or on any error (which is logged and shown), it returns
    ''' False.
    ''' </summary>
    Private Function TempRowExist() As Boolean
        Dim r As Boolean = False
        Dim rows() As DataRow = Nothing
        Dim _Amount, _FPA As Decimal
        Dim strWhere As String = ""
        Exc = ""
        _Amount = 0
        _FPA = 0
        ' Αυτό σημαίνει ότι δεν υπάρχει ενεργή γραμμή
        ' για το Edit και είμαστε πάντα InsertMode
        ' Αυτή είναι η κατάταξη των πεδίων
        Try
            If SelRow Is Nothing Then
                ' 1. Αρχικοποίησε τα Amounts
                _Amount = Trim(txtAmount.Text.Replace("€", ""))
                If Trim(txtFPA.Text).Length > 0 Then
                    _FPA = Trim(txtFPA.Text.Replace("€", ""))
                End If
                ' 2. Ετοίμασε την Where Clause
                ' 3. Εφάρμοσε το Decimal Format για να αποφύγεις τα ελληνοαγγλικά localization
                '    και τυχόν διαφορές στα sets του server
                ' 3α. Με το DataTable παράκαμψε τα Sql Injection attempts  και doubles 
                strWhere = strWhere & "idDrawingBudget=" & CType(cboBudgetCodes.SelectedItem, cComboItem).ID
                ' Doubling single quotes keeps user text as one string literal inside the
                ' DataTable filter expression.
                strWhere = strWhere & " AND IncomeType = '" & Trim(cboIncomeType.Text).Replace("'", "''") & "'"
                ' The party criterion depends on the inputs. A member with a positive id filters
                ' on idMember for Members, and on idFriend for any other purpose. A member with id
                ' 0 filters on IncomeSource. With no member, IncomeSource is used if typed,
                ' otherwise idSupplier if a Customer exists, otherwise no party criterion is
                ' added.
                If Not Member Is Nothing Then
                    If Member.IdMember > 0 Then
                        If mIndexPurpose = IndexPurposes.Members Then
                            strWhere = strWhere & " AND idMember = " & Member.IdMember
                        Else
                            strWhere = strWhere & " AND idFriend = " & Member.IdMember
                        End If
                    Else
                        ' Αν δεν υπάρχει ο ID του χ/μ είμαστε στο παράθυρο των Ασφαλισμένων
                        ' και χρειαζόμαστε τη έννοια "Πηγή Εισοδήματος" και στα Ασφαλισμένα
                        strWhere = strWhere & " AND IncomeSource = '" & Trim(cboIncomeSource.Text).Replace("'", "''") & "'"
                    End If
                Else
                    ' Αν δεν υπάρχει μέλος τότε πέρνομε μόνο την υπόθεση εργασίας
                    ' του Εισοδήματος
                    If Trim(cboIncomeSource.Text).Length > 0 Then
                        strWhere = strWhere & " AND IncomeSource = '" & Trim(cboIncomeSource.Text).Replace("'", "''") & "'"
                    Else
                        If Not Customer Is Nothing Then
                            strWhere = strWhere & " AND idSupplier = " & Customer.Tag
                        End If
                    End If
                End If
                strWhere = strWhere & " AND Receipt = '" & Trim(txtReceipt.Text).Replace("'", "''") & "'"
                strWhere = strWhere & " AND Comments = '" & Trim(txtComments.Text).Replace("'", "''") & "'"
                ' Invariant formatting gives the filter a dot decimal. For example, "12,50" typed
                ' under a Greek culture becomes 12.50 in the expression.
                strWhere = strWhere & " AND FPA = " & _FPA.ToString(System.Globalization.CultureInfo.InvariantCulture)
                strWhere = strWhere & " AND Amount = " & _Amount.ToString(System.Globalization.CultureInfo.InvariantCulture)
                ' The date is compared against a literal formatted with FormatDateSimple, the same
                ' format used in the audit text.
                strWhere = strWhere & " AND DateIncome = '" & Me.DateIncome.Value.ToString(FormatDateSimple) & "'"
                ' 4. Ξεκίνα τον έλεγχο
                rows = IncomesTemp.Select(strWhere)
                ' Any match counts; duplicate temp rows still give True.
                r = rows.Length > 0
            End If
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
        Return r
    End Function
End Class
