Imports VistaDB.Provider

''' <summary>
''' Chart of budget codes (tblBudgetDrawing): codes and cumulators (ομαδοποιητές), the copy of codes
''' that frmBudgetCodes pastes into a budget, and the income/outcome types bound to each code.
''' </summary>
Public Class frmBudgetDrawing
    ''' <summary>
    ''' Decides between INSERT and UPDATE in Save. ShowCode sets Edit and ClearFields sets
    ''' CreateNew.
    ''' </summary>
    Private mFormState As FormStates
    ''' <summary>
    ''' A copy of the chart that FillCumulators, FieldsValid and ShowTypes query with Select. It
    ''' outlives later ClearDataset calls on the shared dsGen.
    ''' </summary>
    Private tblCodes As DataTable
    ''' <summary>
    ''' The code being edited, or Nothing for a new one. Save and Delete read its id.
    ''' </summary>
    Private SelCode As cBudgetCode
    ''' <summary>
    ''' True while fields are filled from code. It stops rdoOutcome_CheckedChanged from refilling
    ''' the cumulator combo with no selection.
    ''' </summary>
    Private isPopulating As Boolean

    Public Sub New(ByVal FormState As FormStates)
        MyBase.New()
        mFormState = FormState
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub frmBudgetDrawing_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Re-enables the menu that Load disabled, so the chart can be opened again.
    ''' </summary>
    Private Sub frmBudgetDrawing_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveForm("fBudgetDrawing")
        Deactivating()
        fMain.mnuBudgetDrawing.Enabled = True
        fBudgetDrawing = Nothing
    End Sub

    Private Sub frmBudgetDrawing_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.Control AndAlso e.KeyCode = Keys.N Then
            If fMain.btnNew.Enabled Then CreateNew()
        ElseIf e.Control AndAlso e.KeyCode = Keys.S Then
            If fMain.btnSave.Enabled Then Save()
        End If
    End Sub

    Private Sub frmBudgetDrawing_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.MdiParent = fMain
        LoadedForms.Add(Me, "fBudgetDrawing")
        ' The menu opens a new window on every click, so it stays disabled while this one is open.
        fMain.mnuBudgetDrawing.Enabled = False
        Me.Text = "Σχέδιο κωδικών προϋπολογισμού"
        ' cBudgetCode shows cumulators with image 2 and codes with image 3 of this list.
        lstCodes.SmallImageList = fMain.IML
        lstCodes.Columns.Add("Κωδικός", 110, HorizontalAlignment.Left)
        lstCodes.Columns.Add("Περιγραφή", 380, HorizontalAlignment.Left)
        lstCodes.Columns.Add("Ομαδοποιητής", 90, HorizontalAlignment.Left)
        lstCodes.Columns.Add("Ομάδα", 110, HorizontalAlignment.Left)
        lstUnbinded.Columns.Add("Αιτιολογίες χωρίς κωδικό", 260, HorizontalAlignment.Left)
        ' GetCodes runs before ClearFields because ClearFields calls FillCumulators, which needs
        ' tblCodes.
        GetCodes()
        ClearFields()
    End Sub

    ''' <summary>
    ''' Loads the chart into the list and the tree of the types tab.
    ''' </summary>
    Private Sub GetCodes()
        Exc = ""
        Try
            ClearDataset()
            cmdSP.CommandText = "usp_GetBudgetDrawing"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen, "codes")
            ' Copied because ShowTypes, called at the end of this method, runs ClearDataset and
            ' would otherwise empty the rows held here.
            tblCodes = dsGen.Tables("codes").Copy()
            lstCodes.Items.Clear()
            For Each row As DataRow In tblCodes.Rows
                lstCodes.Items.Add(New cBudgetCode(row, cBudgetCode.Purposes.CodesList))
            Next
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' ShowTypes reads tblCodes, so it runs only after a successful load.
            ShowTypes()
        End If
    End Sub

    ''' <summary>
    ''' The cumulators of the chosen kind (income or outcome) a code can belong to.
    ''' </summary>
    Private Sub FillCumulators(ByVal CumulateTo As Integer)
        ' The "none" entry with ID 0 is always first and selected. It stays selected when no
        ' cumulator of the current kind has the id CumulateTo.
        cboCumulateTo.Items.Clear()
        cboCumulateTo.Items.Add(New cComboItem("-- Καμία --", 0))
        cboCumulateTo.SelectedIndex = 0
        If tblCodes Is Nothing Then Exit Sub
        ' The Boolean is joined as True or False, which DataTable.Select accepts. Example: with
        ' Outcome chosen the filter is "isCumulator=True AND isOutcome=True".
        For Each row As DataRow In tblCodes.Select("isCumulator=True AND isOutcome=" & rdoOutcome.Checked)
            cboCumulateTo.Items.Add(New cComboItem(row("BudgetCode") & " " & row("Title"), row("idDrawingBudget")))
            If CInt(row("idDrawingBudget")) = CumulateTo Then cboCumulateTo.SelectedIndex = cboCumulateTo.Items.Count - 1
        Next
    End Sub

    ''' <summary>
    ''' rdoIncome is set while isPopulating is True, so its change does not refill the combo. The
    ''' explicit FillCumulators(0) below does that once.
    ''' </summary>
    Private Sub ClearFields()
        isPopulating = True
        mFormState = FormStates.CreateNew
        SelCode = Nothing
        txtBudgetCode.Text = ""
        txtTitle.Text = ""
        rdoIncome.Checked = True
        chkCumulator.Checked = False
        rdoIncome.Enabled = True
        rdoOutcome.Enabled = True
        chkCumulator.Enabled = True
        FillCumulators(0)
        isPopulating = False
        ' No code is selected after clearing, so Delete is turned off.
        fMain.btnDelete.Enabled = False
    End Sub

    Public Sub CreateNew()
        tbDrawing.SelectedTab = tbCodes
        lstCodes.SelectedItems.Clear()
        ClearFields()
        txtBudgetCode.Focus()
    End Sub

    ''' <summary>
    ''' The radios and the checkbox are set before FillCumulators. The list depends on rdoOutcome,
    ''' and the checkbox handler resets the combo to index 0, which would lose CumulateTo if it ran
    ''' afterwards.
    ''' </summary>
    Private Sub ShowCode(ByVal Code As cBudgetCode)
        isPopulating = True
        mFormState = FormStates.Edit
        SelCode = Code
        txtBudgetCode.Text = Code.BudgetCode
        txtTitle.Text = Code.Title
        rdoOutcome.Checked = Code.IsOutcome
        rdoIncome.Checked = Not Code.IsOutcome
        chkCumulator.Checked = Code.IsCumulator
        ' A code already in use keeps its kind and whether it is a cumulator.
        rdoIncome.Enabled = Code.UsedBy = 0
        rdoOutcome.Enabled = Code.UsedBy = 0
        chkCumulator.Enabled = Code.UsedBy = 0
        FillCumulators(Code.CumulateTo)
        ' A cumulator cannot itself belong to a cumulator, so its combo stays disabled on "none".
        cboCumulateTo.Enabled = Not Code.IsCumulator
        isPopulating = False
        ' Only an unused code can be deleted, and only by an admin or a user who may edit data.
        fMain.btnDelete.Enabled = Code.UsedBy = 0 And (LoggedUser.IsAdmin Or LoggedUser.EditData)
    End Sub

    ''' <summary>
    ''' All problems are collected and shown in one message. Duplicates are found in tblCodes,
    ''' leaving out the edited code's own row.
    ''' </summary>
    Private Function FieldsValid() As Boolean
        Dim msg As String = ""
        Dim IdCode As Integer = 0

        If SelCode IsNot Nothing Then IdCode = SelCode.IdDrawingBudget
        If Trim(txtBudgetCode.Text).Length = 0 Then
            msg &= "Ο κωδικός είναι κενός." & vbCrLf
        ElseIf tblCodes IsNot Nothing AndAlso tblCodes.Select("BudgetCode='" & Trim(txtBudgetCode.Text).Replace("'", "''") & "' AND idDrawingBudget<>" & IdCode).Length > 0 Then
            msg &= "Ο κωδικός υπάρχει ήδη." & vbCrLf
        End If
        If Trim(txtTitle.Text).Length = 0 Then msg &= "Η περιγραφή είναι κενή." & vbCrLf

        If msg.Length > 0 Then MsgBox("Η ενέργεια ακυρώθηκε επειδή" & vbCrLf & msg, MsgBoxStyle.Exclamation, MSGActCancel)
        Return msg.Length = 0
    End Function

    Public Sub Save()
        Dim paramID As New VistaDBParameter("@idDrawingBudget", VistaDBType.Int, 4, 1)
        Dim paramCode As New VistaDBParameter("@BudgetCode", VistaDBType.NVarChar, 20, 1)
        Dim paramTitle As New VistaDBParameter("@Title", VistaDBType.NVarChar, 200, 1)
        Dim paramIsOutcome As New VistaDBParameter("@isOutcome", VistaDBType.Bit, 1, 1)
        Dim paramIsCumulator As New VistaDBParameter("@isCumulator", VistaDBType.Bit, 1, 1)
        Dim paramCumulateTo As New VistaDBParameter("@CumulateTo", VistaDBType.Int, 4, 1)

        If Not FieldsValid() Then Exit Sub
        If mFormState = FormStates.CreateNew Then
            If MsgBox("Πρόκειται να καταχωρήσετε έναν νέο κωδικό προϋπολογισμού." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        Else
            If MsgBox("Πρόκειται να τροποποιήσετε τον επιλεγμένο κωδικό προϋπολογισμού." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        End If

        Exc = ""
        Try
            paramCode.Value = Trim(txtBudgetCode.Text)
            paramTitle.Value = Trim(txtTitle.Text)
            paramIsOutcome.Value = ToByte(rdoOutcome.Checked)
            paramIsCumulator.Value = ToByte(chkCumulator.Checked)
            ' The combo always has an item selected because FillCumulators selects index 0 at
            ' least. A cumulator therefore saves 0.
            paramCumulateTo.Value = CType(cboCumulateTo.SelectedItem, cComboItem).ID
            ' Plain SQL on cmdTXT. The id parameter is added only for UPDATE, since the INSERT
            ' text does not use it.
            If mFormState = FormStates.CreateNew Then
                cmdTXT.CommandText = "INSERT INTO tblBudgetDrawing (BudgetCode,Title,isOutcome,isCumulator,CumulateTo) VALUES (@BudgetCode,@Title,@isOutcome,@isCumulator,@CumulateTo)"
            Else
                paramID.Value = SelCode.IdDrawingBudget
                cmdTXT.Parameters.Add(paramID)
                cmdTXT.CommandText = "UPDATE tblBudgetDrawing SET BudgetCode=@BudgetCode,Title=@Title,isOutcome=@isOutcome,isCumulator=@isCumulator,CumulateTo=@CumulateTo WHERE idDrawingBudget=@idDrawingBudget"
            End If
            cmdTXT.Parameters.AddRange(New VistaDBParameter() {paramCode, paramTitle, paramIsOutcome, paramIsCumulator, paramCumulateTo})
            Conn.Open()
            cmdTXT.ExecuteNonQuery()
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdTXT.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' The chart is reloaded so the list, the cumulator choices and the duplicate check
            ' include the saved code.
            GetCodes()
            ClearFields()
            MsgBox("Η καταχώρηση του κωδικού ολοκληρώθηκε επιτυχώς.", MsgBoxStyle.Information, "Επιτυχία")
        End If
    End Sub

    ''' <summary>
    ''' Only a code nothing refers to (budgets, vouchers, types, member codes) can be deleted.
    ''' </summary>
    Public Sub Delete()
        Dim paramID As New VistaDBParameter("@idDrawingBudget", VistaDBType.Int, 4, 1)

        ' Delete can come from the toolbar, so the selection and the use count are checked again
        ' here.
        If SelCode Is Nothing Then Exit Sub
        If SelCode.UsedBy > 0 Then
            MsgBox("Δεν είναι δυνατή η διαγραφή του κωδικού " & SelCode.BudgetCode & " επειδή χρησιμοποιείται.", MsgBoxStyle.Exclamation, MSGActCancel)
            Exit Sub
        End If
        If MsgBox("Πρόκειται να διαγραφεί οριστικά ο κωδικός " & SelCode.BudgetCode & " " & SelCode.Title & "." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub

        Exc = ""
        Try
            paramID.Value = SelCode.IdDrawingBudget
            cmdTXT.CommandText = "DELETE FROM tblBudgetDrawing WHERE idDrawingBudget=@idDrawingBudget"
            cmdTXT.Parameters.Add(paramID)
            Conn.Open()
            cmdTXT.ExecuteNonQuery()
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdTXT.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' Reload and clear after a delete, because SelCode now refers to a row that no longer
            ' exists.
            GetCodes()
            ClearFields()
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected codes (all codes when none is selected) for pasting into a budget in
    ''' frmBudgetCodes, which inserts those flagged UsedInBudgets.
    ''' </summary>
    Private Sub CopyCodes()
        Dim Items As New List(Of cBudgetCode)
        ' With a selection only those codes are copied. Otherwise every listed code is, so a
        ' multi-selection is the way to copy a part.
        If lstCodes.SelectedItems.Count > 0 Then
            For Each Code As cBudgetCode In lstCodes.SelectedItems
                Items.Add(Code)
            Next
        Else
            For Each Code As cBudgetCode In lstCodes.Items
                Items.Add(Code)
            Next
        End If
        ' Replaces any earlier copy; nothing is accumulated.
        CopiedBudgetItems = Items
        MsgBox("Αντιγράφηκαν " & Items.Count & " κωδικοί. Μπορείτε να τους επικολλήσετε στους κωδικούς ενός προϋπολογισμού.", MsgBoxStyle.Information, "Αντιγραφή")
    End Sub

    ''' <summary>
    ''' Tree of the codes (not cumulators) of the chosen kind with their bound types, and the list
    ''' of the types bound to no code.
    ''' </summary>
    Private Sub ShowTypes()
        ' The tree and the unbound list show one kind only, chosen by rdoOutcomeTypes. It needs
        ' tblCodes loaded, which both callers ensure.
        Dim IsOutcome As Boolean = rdoOutcomeTypes.Checked
        Dim Node, TypeNode As cBindedItem
        Dim Cumulators() As DataRow

        Exc = ""
        Try
            trvCodes.Nodes.Clear()
            lstUnbinded.Items.Clear()
            ClearDataset()
            If IsOutcome Then
                cmdSP.CommandText = "usp_GetUnbindedOutcomeTypes"
                cmdTXT.CommandText = "SELECT ID,Title,idDrawingBudget FROM LookupOutcomeTypes WHERE idDrawingBudget>0 ORDER BY Title"
            Else
                cmdSP.CommandText = "usp_GetUnbindedIncomeTypes"
                cmdTXT.CommandText = "SELECT ID,Title,idDrawingBudget FROM LookupIncomeTypes WHERE idDrawingBudget>0 ORDER BY Title"
            End If
            ' adGen fills twice, switching SelectCommand between the procedure and the text query,
            ' while Conn stays open.
            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen, "unbinded")
            adGen.SelectCommand = cmdTXT
            adGen.Fill(dsGen, "binded")
            For Each row As DataRow In dsGen.Tables("unbinded").Rows
                If IsOutcome Then
                    lstUnbinded.Items.Add(New cUnbindedItem(row, cUnbindedItem.ItemTypes.Outcome))
                Else
                    lstUnbinded.Items.Add(New cUnbindedItem(row, cUnbindedItem.ItemTypes.Income))
                End If
            Next
            ' Only non-cumulator codes get nodes, since types bind to codes and not to cumulators.
            For Each row As DataRow In tblCodes.Select("isCumulator=False AND isOutcome=" & IsOutcome)
                ' As in frmBudgetCodes, a code under a cumulator shows the cumulator's title too.
                Cumulators = tblCodes.Select("idDrawingBudget=" & row("CumulateTo"))
                If Cumulators.Length = 1 Then
                    Node = New cBindedItem(row, CStr(Cumulators(0)("Title")))
                Else
                    Node = New cBindedItem(row)
                End If
                Node.NodeType = cBindedItem.NodeTypes.IsTreenode
                ' Type nodes copy this id below, so binding through a type node targets its parent
                ' code.
                Node.IdDrawingBudget = row("idDrawingBudget")
                For Each TypeRow As DataRow In dsGen.Tables("binded").Select("idDrawingBudget=" & Node.IdDrawingBudget)
                    TypeNode = New cBindedItem
                    TypeNode.NodeType = cBindedItem.NodeTypes.IsTypeNode
                    TypeNode.ID = TypeRow("ID")
                    TypeNode.Title = TypeRow("Title")
                    TypeNode.Text = TypeNode.Title
                    TypeNode.IdDrawingBudget = Node.IdDrawingBudget
                    Node.Nodes.Add(TypeNode)
                Next
                trvCodes.Nodes.Add(Node)
            Next
            trvCodes.ExpandAll()
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            ' cmdTXT got no parameters here, so only cmdSP needs clearing.
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Binds the types to a code, or unbinds them with 0, then redraws the tab.
    ''' </summary>
    Private Sub SetTypesCode(ByVal TypeIDs As List(Of Integer), ByVal IdDrawingBudget As Integer)
        ' The target table follows the kind shown in the tree, so the IDs always belong to the
        ' listed types.
        Dim paramID As New VistaDBParameter("@ID", VistaDBType.Int, 4, 1)
        Dim paramCode As New VistaDBParameter("@idDrawingBudget", VistaDBType.Int, 4, 1)

        Exc = ""
        Try
            If rdoOutcomeTypes.Checked Then
                cmdTXT.CommandText = "UPDATE LookupOutcomeTypes SET idDrawingBudget=@idDrawingBudget WHERE ID=@ID"
            Else
                cmdTXT.CommandText = "UPDATE LookupIncomeTypes SET idDrawingBudget=@idDrawingBudget WHERE ID=@ID"
            End If
            paramCode.Value = IdDrawingBudget
            cmdTXT.Parameters.AddRange(New VistaDBParameter() {paramID, paramCode})
            Conn.Open()
            ' One UPDATE per type on one command, changing only @ID. An empty list runs no update
            ' but still reloads.
            For Each ID As Integer In TypeIDs
                paramID.Value = ID
                cmdTXT.ExecuteNonQuery()
            Next
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdTXT.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
        ' The counts of use change with the bindings, so the chart is read again.
        GetCodes()
    End Sub

    ''' <summary>
    ''' Needs a selected tree node and at least one unbound type. The type IDs come from each item's
    ''' Tag.
    ''' </summary>
    Private Sub btnBind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBind.Click
        Dim Node As cBindedItem = CType(trvCodes.SelectedNode, cBindedItem)
        Dim IDs As New List(Of Integer)

        If Node Is Nothing OrElse lstUnbinded.SelectedItems.Count = 0 Then Exit Sub
        ' A type node stands for the code it hangs on.
        For Each Item As cUnbindedItem In lstUnbinded.SelectedItems
            IDs.Add(CInt(Item.Tag))
        Next
        SetTypesCode(IDs, Node.IdDrawingBudget)
    End Sub

    ''' <summary>
    ''' Only a type node can be unbound, one at a time. Setting 0 sends the type back to the unbound
    ''' list.
    ''' </summary>
    Private Sub btnUnbind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnbind.Click
        Dim Node As cBindedItem = CType(trvCodes.SelectedNode, cBindedItem)

        If Node Is Nothing OrElse Node.NodeType <> cBindedItem.NodeTypes.IsTypeNode Then Exit Sub
        SetTypesCode(New List(Of Integer)(New Integer() {Node.ID}), 0)
    End Sub

    ''' <summary>
    ''' When the two type radios share a container, switching either way raises this event on
    ''' rdoIncomeTypes, so one handler covers both. The tblCodes check skips calls made before the
    ''' first load.
    ''' </summary>
    Private Sub rdoIncomeTypes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoIncomeTypes.CheckedChanged
        If tblCodes IsNot Nothing Then ShowTypes()
    End Sub

    ''' <summary>
    ''' A multi-selection leaves the fields unchanged; it only serves CopyCodes.
    ''' </summary>
    Private Sub lstCodes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCodes.SelectedIndexChanged
        If lstCodes.SelectedItems.Count = 1 Then
            ShowCode(CType(lstCodes.SelectedItems(0), cBudgetCode))
        ElseIf lstCodes.SelectedItems.Count = 0 Then
            ClearFields()
        End If
    End Sub

    ''' <summary>
    ''' Changing the kind makes the chosen cumulator invalid, so the list is rebuilt for the new
    ''' kind with "none" selected.
    ''' </summary>
    Private Sub rdoOutcome_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoOutcome.CheckedChanged
        If Not isPopulating Then FillCumulators(0)
    End Sub

    Private Sub chkCumulator_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCumulator.CheckedChanged
        ' Cumulators sit at the top level: grouping is one level deep.
        If chkCumulator.Checked Then cboCumulateTo.SelectedIndex = 0
        cboCumulateTo.Enabled = Not chkCumulator.Checked
    End Sub

    Private Sub MNU_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        mnuCopy.Enabled = lstCodes.Items.Count > 0
        ' Mirrors the toolbar state that ShowCode and ClearFields set, so the menu applies the
        ' same usage and rights rule.
        mnuDelete.Enabled = lstCodes.SelectedItems.Count = 1 AndAlso fMain.btnDelete.Enabled
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        CopyCodes()
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Delete()
    End Sub
End Class
