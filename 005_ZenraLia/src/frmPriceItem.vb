''' <summary>
''' Edits one price-list entry, or creates one when the id passed in is zero, and saves it through a
''' stored procedure. The constructor loads the budget-code, cumulator and income-type tables once,
''' then fills the budget-code combo from them. On load the controls are reset and, for an existing
''' entry, filled from its PriceList row. Picking a budget code rebuilds the income-type combo from
''' the cached table. Save validates the fields, asks for confirmation, writes the entry and closes
''' the form. The shared connection, command, adapter, dataset and Exc variable are reused by every
''' database step.
''' </summary>
Public Class frmPriceItem
    Private mIdPrice As Integer

    ''' <summary>
    ''' Lookup tables cached by GetLookupData and read by Init and the budget-code selection
    ''' handler, so the combos never query the database again.
    ''' </summary>
    Private tblBudgetCodes As DataTable
    Private tblCumulators As DataTable
    Private tblIncomeTypes As DataTable
    ''' <summary>
    ''' True while Init fills the combos, so the budget-code SelectedIndexChanged handler does not
    ''' rebuild the income-type list halfway through.
    ''' </summary>
    Private IsPopulating As Boolean
    Private mPriceList As DataTable

    Sub New(ByVal IdPrice As Integer, ByVal PriceList As DataTable)
        mIdPrice = IdPrice
        mPriceList = PriceList
        InitializeComponent()
        ' GetLookupData must run before Init, because Init reads the tables it stores; if loading
        ' fails they stay Nothing and Init reports its own error.
        GetLookupData()
        Init()
    End Sub

    Private Sub frmPriceItem_FormClosing(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Resets the shared fPriceItem reference when this form closes, including the close that
        ' follows a successful save.
        fPriceItem = Nothing
    End Sub

    Private Sub frmPriceItem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblInfo.Text = "Για άπαξ ειφορές (π.χ. για εγγραφές) " & _
            "η περίοδος καταβολής πρέπει να είναι μηδέν (0)." & vbNewLine & _
            "Εάν η εισφορά είναι μη προβλέψιμη, τσεκάρετε το αντίστοιχο κουτάκι."
        ' Clear runs before GetPriceItem so a new entry starts from defaults, and an existing one
        ' overwrites them with stored values.
        Clear()
        If mIdPrice = 0 Then
            Text = "Νέα εγγραφή στον τιμοκατάλογο"
        Else
            Text = "Επεξεργασία εγγραφής τιμοκαταλόγου"
            GetPriceItem()
        End If
        txtTitle.Focus()
    End Sub

    Private Sub GetLookupData()
        Dim parYear As New VistaDB.Provider.VistaDBParameter("@idBudget", vDbType.Int, 4, 1)
        Exc = ""

        Try
            ClearDataset()
            ' The stored procedure is scoped to the current budget through its id.
            parYear.Value = Organization.Budget.IdBudget
            cmdSP.Parameters.Add(parYear)
            cmdSP.CommandText = "usp_GetIncomeLookupsNew"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            ' The procedure returns several result sets, which the adapter fills as unnamed
            ' tables; they are renamed below by position, so their order must match the procedure.
            adGen.Fill(dsGen)

            'Update table names and relations
            dsGen.Tables(0).TableName = "codes"
            dsGen.Tables(1).TableName = "cums"
            dsGen.Tables(2).TableName = "incometypes"
            dsGen.Tables(3).TableName = "incomesources"

            tblBudgetCodes = dsGen.Tables("codes")
            tblCumulators = dsGen.Tables("cums")
            tblIncomeTypes = dsGen.Tables("incometypes")

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            ' Parameters are cleared in Finally because cmdSP is shared; leftover parameters would
            ' otherwise be sent with the next command.
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Private Sub Init()
        Dim row As DataRow
        Dim Item As cComboItem
        Dim rowsC() As DataRow

        row = Nothing
        Item = Nothing
        rowsC = Nothing

        Exc = ""

        Try
            IsPopulating = True
            'Clear combos
            cboBudgetCodes.Items.Clear()
            cboIncomeType.Items.Clear()
            cboBudgetCodes.Text = ""
            cboIncomeType.Text = ""

            ' Index 0 of each combo is a blank placeholder with ID 0; FieldsValid treats index 0
            ' as no selection.
            cboBudgetCodes.Items.Add(New cComboItem("", 0))
            cboIncomeType.Items.Add(New cComboItem("", 0))

            For Each row In tblBudgetCodes.Rows
                ' A budget code is listed only if at least one of its income types requires a
                ' member or friend id.
                If tblIncomeTypes.Select("(ReqMemberID=1 OR ReqFriendID=1) AND idDrawingBudget=" & row("idDrawingBudget")).Length > 0 Then
                    Item = New cComboItem
                    Item.ID = row("idDrawingBudget")
                    Item.ShowCustomer = row("UsedInSums")
                    ' CumulateTo points at a cumulator row; when one matches, the text shows its
                    ' title too. For example, code 1.2, cumulator Dues and title Annual give "1.2:
                    ' Dues \ Annual".
                    rowsC = tblCumulators.Select("idDrawingBudget=" & row(("CumulateTo")))
                    If rowsC.Length > 0 Then
                        Item.Text = row("BudgetCode") & ": " & rowsC(0)("Title") & " \ " & row("Title")
                    Else
                        Item.Text = row("BudgetCode") & ": " & row("Title")
                    End If

                    cboBudgetCodes.Items.Add(Item)
                End If
            Next

            cboBudgetCodes.SelectedIndex = 0
            cboIncomeType.SelectedIndex = 0

            IsPopulating = False
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Private Sub Clear()
        txtTitle.Text = ""
        txtAmount.Text = 0D.ToString("C")
        NumMonths.Value = 0
        ' For a budget year other than the current one, the start date defaults to 1 January of
        ' that year; otherwise it defaults to today.
        If System.DateTime.Now.Year <> Organization.Budget.BudgetYear Then
            DateStart.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
        Else
            DateStart.Value = CDate(System.DateTime.Now.ToShortDateString)

        End If

        DateEnd.Checked = False
        cboBudgetCodes.SelectedIndex = 0
        cboIncomeType.SelectedIndex = 0
        ' The income-type combo stays disabled until a budget code with income types is chosen.
        cboIncomeType.Enabled = False
    End Sub

    Private Sub SelectComboItem(ByVal CBO As ComboBox, ByVal ID As Integer)
        Dim Item As cComboItem
        ' Every item must be a cComboItem. The loop stops at the first matching ID; if none
        ' matches, the current selection is left as it was.
        For Each Item In CBO.Items
            If Item.ID = ID Then
                CBO.SelectedItem = Item
                CBO.Text = Item.Text
                Exit For
            End If
        Next
    End Sub

    Private Sub GetPriceItem()
        Dim row As DataRow
        row = Nothing

        Exc = ""

        Try
            ClearDataset()
            cmdTXT.CommandText = "SELECT Title,Amount,Period," & _
                "idDrawingBudget,idIncomeType,DateStart,DateEnd,isUnpredict " & _
                "FROM PriceList " & _
                "WHERE idPrice=" & mIdPrice
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "item")
            ' If no row matches mIdPrice, Rows(0) throws and the error is logged and shown
            ' instead.
            row = dsGen.Tables("item").Rows(0)
            txtAmount.Text = CDec(row("Amount")).ToString("C")
            txtTitle.Text = row("Title")
            NumMonths.Value = row("Period")
            ' Selecting the budget code fires its SelectedIndexChanged handler, which rebuilds the
            ' income-type list for that code. The income type can therefore only be selected after
            ' this line.
            SelectComboItem(cboBudgetCodes, row("idDrawingBudget"))
            SelectComboItem(cboIncomeType, row("idIncomeType"))
            DateStart.Value = CDate(row("DateStart"))
            ' A DBNull end date means the entry has no end, shown as an unchecked DateEnd.
            If row("DateEnd") IsNot System.DBNull.Value Then
                DateEnd.Value = CDate(row("DateEnd"))
                DateEnd.Checked = True
            Else
                DateEnd.Checked = False
            End If
            chkUnpredictable.Checked = CBool(row("isUnpredict"))

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Private Function FieldsValid() As Boolean
        Dim IdBudgetCode As Integer
        Dim IdIncomeType As Integer
        Dim msg As String
        Dim valid As Boolean

        valid = True
        msg = ""

        IdBudgetCode = 0
        IdIncomeType = 0

        ' Checks do not stop at the first failure; every failing rule adds its own line, and all
        ' of them are shown in one message.
        If Trim(txtTitle.Text).Length = 0 Then
            valid = False
            msg &= "Η ονομασία είναι κενή." & vbNewLine
        End If
        If cboBudgetCodes.SelectedIndex = 0 Then
            valid = False
            msg &= "Δεν επιλέξατε κεφάλαιο προϋπολογισμού." & vbNewLine
        Else
            IdBudgetCode = CType(cboBudgetCodes.SelectedItem, cComboItem).ID
        End If

        If cboIncomeType.SelectedIndex = 0 Then
            valid = False
            msg &= "Δεν επιλέξατε αιτιολογία." & vbNewLine
        Else
            IdIncomeType = CType(cboIncomeType.SelectedItem, cComboItem).ID
        End If

        ' The duplicate check runs only when both combos have a real selection. It passes the
        ' current id so the form's price list can tell this entry apart from others.
        If IdBudgetCode > 0 And IdIncomeType > 0 Then
            If fPriceList.BudgetCodeAndIncomeTypeUsed(mIdPrice, IdBudgetCode, IdIncomeType) Then
                valid = False
                msg &= "Η αιτιολογία χρησιμοποιείται ήδη από άλλη εισφορά." & vbNewLine
            End If
        End If

        ' Unpredictable entries skip the amount check, since checking the box forces the amount to
        ' zero.
        If Not chkUnpredictable.Checked Then
            Dim amountValue As Decimal
            Try
                ' Text that cannot be converted counts as zero, so it fails the greater-than-zero
                ' rule rather than raising an error.
                amountValue = CDec(Trim(txtAmount.Text))
            Catch ex As Exception
                amountValue = 0D
            End Try
            If amountValue <= 0 Then
                valid = False
                msg &= "Το ποσό πρέπει να είναι μεγαλύτερο από μηδέν." & vbNewLine
            End If
        End If

        ' The date order is checked only when an end date is enabled.
        If DateEnd.Checked And DateEnd.Value < DateStart.Value Then
            valid = False
            msg &= "Η ημερομηνία λήξης είναι προγενέστερη της ημερομηνίας έναρξης." & vbNewLine
        End If

        If Not valid Then
            MsgBox("Η αποθήκευση ακυρώθηκε επειδή" & vbNewLine & msg, MsgBoxStyle.Exclamation, MSGActCancel)
        End If

        Return valid
    End Function

    Private Sub Save()
        Dim amount As Decimal
        Dim row As DataRow

        Dim parYear As New VistaDB.Provider.VistaDBParameter("@idBudget", vDbType.Int, 4, 1)
        Dim parIdPrice As New VistaDB.Provider.VistaDBParameter("@idPrice", vDbType.Int, 4, 1)
        Dim parIdDrawingBudget As New VistaDB.Provider.VistaDBParameter("@idDrawingBudget", vDbType.Int, 4, 1)
        Dim parIdIncomeType As New VistaDB.Provider.VistaDBParameter("@idIncomeType", vDbType.Int, 4, 1)
        Dim parPeriod As New VistaDB.Provider.VistaDBParameter("@Period", vDbType.Int, 4, 1)
        Dim parTitle As New VistaDB.Provider.VistaDBParameter("@Title", vDbType.NVarChar, 100, 1)
        Dim parAmount As New VistaDB.Provider.VistaDBParameter("@Amount", vDbType.Money)
        Dim parDateStart As New VistaDB.Provider.VistaDBParameter("@DateStart", vDbType.SmallDateTime)
        Dim parDateEnd As New VistaDB.Provider.VistaDBParameter("@DateEnd", vDbType.SmallDateTime)
        Dim parUnpredictable As New VistaDB.Provider.VistaDBParameter("@isUnpredict", vDbType.Bit, 1, 1)

        amount = Nothing
        row = Nothing
        Exc = ""

        If Not FieldsValid() Then
            Exit Sub
        End If

        ' An id of zero means a new entry; either way the user must confirm, and answering No
        ' leaves the form open and unchanged.
        If mIdPrice = 0 Then
            If MsgBox("Πρόκειται να καταχωρήσετε μία νέα εγγραφή στον τιμοκατάλογο εισφορών." & vbNewLine _
                & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                Exit Sub
            End If
        Else
            If MsgBox("Πρόκειται να ενημερώσετε τα στοιχεία της επιλεγμένης εγγραφής στον τιμοκατάλογο εισφορών." & vbNewLine _
                & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        Try
            ' The euro sign added by ShowEuro is removed before conversion. FieldsValid has
            ' already accepted the amount.
            amount = CDec(Trim(txtAmount.Text.Replace("€", "")))
            parYear.Value = Organization.Budget.IdBudget
            cmdSP.CommandText = "usp_SavePriceInList"
            cmdSP.Parameters.AddRange(New VistaDB.Provider.VistaDBParameter() _
                {parYear, parIdPrice, parIdDrawingBudget, parIdIncomeType, parPeriod, parAmount, _
                 parTitle, parDateStart, parDateEnd, parUnpredictable})
            Conn.Open()
            parIdPrice.Value = mIdPrice
            ' Both combos have a real selection here, because FieldsValid rejects index 0.
            parIdDrawingBudget.Value = CType(cboBudgetCodes.SelectedItem, cComboItem).ID
            parIdIncomeType.Value = CType(cboIncomeType.SelectedItem, cComboItem).ID
            parPeriod.Value = NumMonths.Value
            parTitle.Value = Trim(txtTitle.Text)
            parAmount.Value = amount

            ' Dates are sent as short date strings; an unchecked end date is sent as DBNull so no
            ' end date is stored.
            parDateStart.Value = DateStart.Value.ToShortDateString
            If DateEnd.Checked Then
                parDateEnd.Value = DateEnd.Value.ToShortDateString
            Else
                parDateEnd.Value = System.DBNull.Value
            End If
            parUnpredictable.Value = ToByte(chkUnpredictable.Checked)

            cmdSP.ExecuteNonQuery()

            ' The user action is logged only if ExecuteNonQuery did not throw, because an
            ' exception jumps straight to Catch.
            LogUserAction(UserActions.UpdatePriceList, "ΧΡΗΣΗ " & Organization.Budget.IdBudget, False)
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            MsgBox("Η αποθήκευση ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
            ' The form closes only on success; after an error it stays open so the user can retry.
            Me.Close()
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Save()
    End Sub

    Private Sub cboBudgetCodes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBudgetCodes.SelectedIndexChanged
        ' Skipped while Init fills the combos.
        If IsPopulating Then Exit Sub
        Dim Item As cComboItem
        Dim arrRows() As DataRow
        Dim row As DataRow
        Dim Cumulator As cComboItem
        row = Nothing
        Cumulator = Nothing
        arrRows = Nothing

        'Clear combos
        cboIncomeType.Items.Clear()
        cboIncomeType.Items.Add(New cComboItem("", 0))
        ' The income-type list is always reset to just the placeholder, so an earlier code's
        ' income types cannot remain.
        cboIncomeType.SelectedIndex = 0

        Item = cboBudgetCodes.SelectedItem
        If Item.ID > 0 Then
            For Each row In tblIncomeTypes.Select("idDrawingBudget=" & Item.ID)
                ' Only income types that require a member or friend id are added, the same filter
                ' Init uses to decide which budget codes to list.
                If row("ReqMemberID") Or row("ReqFriendID") Then
                    Cumulator = New cComboItem(row)
                    Cumulator.ShowCustomer = row("ReqSupplierID")
                    Cumulator.ShowList = row("ReqMemberID") Or row("ReqFriendID")
                    ' When both flags are set, Members wins over Friends.
                    If row("ReqMemberID") Then
                        Cumulator.ListType = cComboItem.ListTypes.Members
                    ElseIf row("ReqFriendID") Then
                        Cumulator.ListType = cComboItem.ListTypes.Friends
                    Else
                        Cumulator.ListType = cComboItem.ListTypes.None
                    End If
                    cboIncomeType.Items.Add(Cumulator)
                End If
            Next

            ' Enabled counts every income type of the code, including any not added above.
            ' Choosing the placeholder code leaves the combo holding only its blank item.
            cboIncomeType.Enabled = (tblIncomeTypes.Select("idDrawingBudget=" & Item.ID).Length > 0)
        End If

    End Sub

    Private Sub txtAmount_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.GotFocus
        ' The euro sign is removed on focus so the user edits a bare number; Leave and Enter add
        ' the formatting back through ShowEuro.
        txtAmount.Text = Trim(txtAmount.Text.Replace("€", ""))
    End Sub

    Private Sub txtAmount_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAmount.KeyUp
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            ShowEuro(txtAmount)
        End If
    End Sub

    Private Sub txtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.Leave
        ShowEuro(txtAmount)
    End Sub

    Private Sub chkUnpredictable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUnpredictable.CheckedChanged
        txtAmount.Enabled = Not chkUnpredictable.Checked
        NumMonths.Enabled = Not chkUnpredictable.Checked
        DateStart.Enabled = Not chkUnpredictable.Checked
        DateEnd.Enabled = Not chkUnpredictable.Checked

        ' Checking the box forces amount and period to zero, sets the start to 1 January of the
        ' budget year and removes the end date. Unchecking only re-enables the controls and does
        ' not restore earlier values.
        If chkUnpredictable.Checked Then
            NumMonths.Value = 0
            txtAmount.Text = 0D.ToString("C")
            DateStart.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
            DateEnd.Checked = False
        End If
    End Sub
End Class
