' Lets the user sort income and expense budget codes into named, ordered groups and run an
' analysis report for a chosen date range. Codes that are not yet in any group are listed, and the
' groups with their codes are shown as two trees, one for income and one for expense. Three
' DataTables are loaded once from the database, and each edit is written through VistaDB stored
' procedures or SQL commands and then copied into those tables and the tree nodes. Only moves
' reload everything from the database. The shared connection is opened for each operation, closed
' in Finally, and has its parameters cleared, and whichever tree or list has focus decides whether
' an action applies to income or to expense.
Imports System.ComponentModel
Imports VistaDB.Provider

Public Class frmMovementsAnalisys
    ''' <summary>
    ''' Every budget code, from result set 0 of usp_GetStatsConfig, with BudgetCode, Title,
    ''' idDrawingBudget and an isOutcome flag that splits codes into income (0) and expense (1).
    ''' </summary>
    Private tblCodes As DataTable
    ''' <summary>
    ''' Group rows from result set 1, keyed by idGroup and split by isOutcome. SaveGroup appends
    ''' rows for new groups and DeleteGroup removes them, so the tables stay in step without a
    ''' reload.
    ''' </summary>
    Private tblGroups As DataTable
    ''' <summary>
    ''' Links between groups and codes from result set 2, one row per idItem holding idGroup and
    ''' idDrawingBudget. A code listed here under any group is left out of both code lists.
    ''' </summary>
    Private tblGroupItems As DataTable
    ''' <summary>
    ''' The last node selected in the income tree, kept by AfterSelect. It stays set after focus
    ''' moves to the menu, so the menu and delete handlers read it in place of the tree's live
    ''' selection.
    ''' </summary>
    Private SelIncomeNode As cGroupNode
    Private SelOutcomeNode As cGroupNode
    ''' <summary>
    ''' The items selected in the list when Copy was chosen, copied into an array so Paste inserts
    ''' them whatever is selected in the list at paste time. Nothing means no copy is pending.
    ''' </summary>
    Private CopiedIncomeCodes() As ListViewItem
    ''' <summary>
    ''' mnuCopy clears both copies before it fills one, so at most one of the income and expense
    ''' copies is pending at any time.
    ''' </summary>
    Private CopiedOutcomeCodes() As ListViewItem
    ''' <summary>
    ''' A new group node that is being named. It is set by mnuNew and cleared by SaveGroup, or by
    ''' AfterLabelEdit when the name is empty. While it is set, SaveGroup inserts a group rather
    ''' than renaming one.
    ''' </summary>
    Private TempNode As cGroupNode

    Public Sub New()
        ' The data is loaded before the controls exist, so the tables are ready when the Load
        ' event fills the lists and trees.
        LoadData()
        InitializeComponent()
        ' Both lists show two columns, the code and then its title. PasteCodesToGroup reads the
        ' title back as SubItems(1), so the columns must stay in this order.
        lstIncomeCodes.View = View.Details
        lstIncomeCodes.MultiSelect = True
        lstIncomeCodes.HideSelection = False
        lstIncomeCodes.FullRowSelect = True
        lstIncomeCodes.GridLines = True
        lstIncomeCodes.Columns.Add("Κωδικός", 140, HorizontalAlignment.Left)
        lstIncomeCodes.Columns.Add("Περιγραφή", 260, HorizontalAlignment.Left)
        lstOutcomeCodes.View = View.Details
        lstOutcomeCodes.MultiSelect = True
        lstOutcomeCodes.HideSelection = False
        lstOutcomeCodes.FullRowSelect = True
        lstOutcomeCodes.GridLines = True
        lstOutcomeCodes.Columns.Add("Κωδικός", 140, HorizontalAlignment.Left)
        lstOutcomeCodes.Columns.Add("Περιγραφή", 260, HorizontalAlignment.Left)
        ' HideSelection is off so the selected group still shows while the context menu has focus.
        trIncomeGroups.FullRowSelect = True
        trIncomeGroups.HideSelection = False
        trOutcomeGroups.FullRowSelect = True
        trOutcomeGroups.HideSelection = False
    End Sub

    ''' <summary>
    ''' Fills the shared dataset with the three result sets of usp_GetStatsConfig and points the
    ''' three table fields at them. It is run at construction and again after every move, which
    ''' replaces the table objects.
    ''' </summary>
    Private Sub LoadData()
        Dim ex As Exception

        'Clear Exception variable
        Exc = ""

        ' Errors are not rethrown. The message is kept in Exc, and the check after the Try logs it
        ' and shows it, so the callers go on with whatever tables were there before.
        Try

            'Clear dataset
            ClearDataset()

            'Run command
            cmdSP.CommandText = "usp_GetStatsConfig"
            adGen.SelectCommand = cmdSP

            'Open connection
            Conn.Open()

            'Run query
            adGen.Fill(dsGen)

            ' The table order is a contract with the stored procedure: codes first, then groups,
            ' then group items.
            tblCodes = dsGen.Tables(0)
            tblGroups = dsGen.Tables(1)
            tblGroupItems = dsGen.Tables(2)
        Catch ex
            'Retrieve exception
            Exc = ex.Message
        Finally
            'Close connections
            Conn.Close()

            'Clear parameters
            cmdSP.Parameters.Clear()
        End Try

        ' Exc is the shared error text, cleared at the top of the method. A non-empty value after
        ' the Try means the load failed.
        If Exc.Length > 0 Then
            'Log error 
            LogError(New StackTrace, Me.Name, Exc, "")

            'An error ocurred - Display message
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Resets one pair of date pickers, the income pair when ClearIncomes is True and the expense
    ''' pair otherwise. When the budget year is the current year the range runs from 1 January to
    ''' today. For any other budget year it covers the whole year. The strings built as "31/12/"
    ''' plus the year parse only under a day-first date format.
    ''' </summary>
    Private Sub ClearFields(ByVal ClearIncomes As Boolean)

        If ClearIncomes Then
            ' If the budget year equals the current year, the end date is today. Otherwise the end
            ' date becomes 31 December of the budget year, whether that year is in the past or the
            ' future.
            If Organization.Budget.BudgetYear = Date.Now.Year Then
                DateFromInc.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
                DateToInc.Value = Date.Now.ToString(FormatDateSimple)
            Else
                If Organization.Budget.BudgetYear > Date.Now.Year Then DateToInc.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
                DateFromInc.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
                DateToInc.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
            End If
        Else
            If Organization.Budget.BudgetYear = Date.Now.Year Then
                DateFromOut.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
                DatToOut.Value = Date.Now.ToString(FormatDateSimple)
            Else
                If Organization.Budget.BudgetYear > Date.Now.Year Then DatToOut.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
                DateFromOut.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
                DatToOut.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Registers this form as the MDI target of global commands each time it gains focus.
    ''' </summary>
    Private Sub frmMovementsAnalisys_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        'Set active form for global operations of MDI Form
        ActivatedForm = Me

        'Set status of Buttons
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Undoes what Load did: re-enables the menu entry and clears the global form reference, so the
    ''' menu can open a new instance later.
    ''' </summary>
    Private Sub frmMovementsAnalisys_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Enable the menu item of this form
        fMain.mnuMovementsAnalisys.Enabled = True

        'Remove the form from loaded forms list
        RemoveForm("fMovementsAnalisys")

        'Set the status of Buttons
        Deactivating()

        'Set form variable to nothing
        fMovementsAnalisys = Nothing
    End Sub

    ''' <summary>
    ''' Disabling the menu entry and adding the form to the loaded-form list allow only one instance
    ''' to be open at a time.
    ''' </summary>
    Private Sub frmMovementsAnalisys_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Set the caption of the window
        Me.Text = "Στατιστικά εσόδων - εξόδων"

        'Set parent MDI Form
        Me.MdiParent = fMain

        'Disable the menu item of this form
        fMain.mnuMovementsAnalisys.Enabled = False

        'Add form in the loaded forms list
        LoadedForms.Add(Me, "fMovementsAnalisys")

        ' The lists must be filled before the trees, and both need the tables that the constructor
        ' loaded.
        PopulateListViews()

        PopulateTreeViews()

        ' Both pickers of each pair are set, so each pair's ValueChanged checks run against the
        ' values it starts with.
        ClearFields(True)
        ClearFields(False)
    End Sub

    ''' <summary>
    ''' Rebuilds both code lists with only the codes that have no row in tblGroupItems. Each item's
    ''' Tag holds idDrawingBudget, which paste sends to the database. For example, if income codes 5
    ''' and 7 exist and only 7 belongs to a group, only 5 is listed.
    ''' </summary>
    Private Sub PopulateListViews()
        Dim item As ListViewItem = Nothing
        Dim collection() As DataRow = Nothing
        Dim row As DataRow = Nothing
        Dim ex As Exception

        'Clear exception variable
        Exc = ""

        Try
            lstIncomeCodes.Items.Clear()
            lstOutcomeCodes.Items.Clear()
            ' The copied items are cleared from the lists above, so the copies are dropped with
            ' them.
            CopiedIncomeCodes = Nothing
            CopiedOutcomeCodes = Nothing

            ' isOutcome=0 selects the income codes, and the loop below with isOutcome=1 selects
            ' the expense codes.
            For Each row In tblCodes.Select("isOutcome=0")
                ' The lookup is not limited to one group, so a code that belongs to any group is
                ' kept out of the list.
                If tblGroupItems.Select("idDrawingBudget=" & row!idDrawingBudget).Length = 0 Then
                    item = lstIncomeCodes.Items.Add(row!BudgetCode)
                    item.SubItems.Add(row!Title)
                    item.Tag = row!idDrawingBudget
                End If
            Next

            For Each row In tblCodes.Select("isOutcome=1")
                If tblGroupItems.Select("idDrawingBudget=" & row!idDrawingBudget).Length = 0 Then
                    item = lstOutcomeCodes.Items.Add(row!BudgetCode)
                    item.SubItems.Add(row!Title)
                    item.Tag = row!idDrawingBudget
                End If
            Next
        Catch ex
            'Retrieve exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            'Log error 
            LogError(New StackTrace, Me.Name, Exc, "")

            'An error ocurred - Display message
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds both trees from the local tables, with one top-level node per group, in the order
    ''' the groups come back from tblGroups, and one child per group item. It then restores the
    ''' earlier selection and enables each report button only when its side has at least one
    ''' assigned code.
    ''' </summary>
    Private Sub PopulateTreeViews()
        Dim row As DataRow = Nothing
        Dim GroupItem As DataRow = Nothing
        Dim ParentNode As cGroupNode = Nothing
        Dim node As cGroupNode = Nothing
        Dim collection() As DataRow = Nothing
        Dim dRow As DataRow = Nothing
        Dim AssignedIncomeCodes As Integer = 0
        Dim AssignedOutcomeCodes As Integer = 0
        Dim ex As Exception

        'Clear exception variable
        Exc = ""

        Try
            trIncomeGroups.Nodes.Clear()
            trOutcomeGroups.Nodes.Clear()

            ' The income and expense blocks differ only in the isOutcome filter, the tree they
            ' fill, the counter they add to, and the fifth constructor argument.
            For Each row In tblGroups.Select("isOutcome=0")
                ' The group node's Tag is set to idGroup. SaveGroup, DeleteGroup, paste and the
                ' restore step below all read the group id from Tag.
                ParentNode = New cGroupNode(row!Title, row!idGroup, True, True, False, False)
                ParentNode.ForeColor = Color.DarkBlue
                ParentNode.Tag = row!idGroup
                ' Each group item is joined to its code through idDrawingBudget to build the child
                ' node's label.
                For Each GroupItem In tblGroupItems.Select("idGroup=" & row!idGroup)
                    collection = tblCodes.Select("idDrawingBudget=" & GroupItem!idDrawingBudget)
                    ' A child node is made only when exactly one code row matches. A group item
                    ' whose code is missing or duplicated is skipped and not counted.
                    If collection.Length = 1 Then
                        dRow = collection(0)
                        ' The label is "code: title", and the id passed is idItem. DeleteGroupItem
                        ' later reads the selected child's Tag as that item id.
                        node = New cGroupNode(dRow!BudgetCode & ": " & dRow!Title, GroupItem!idItem, False, True, False, True)
                        node.ForeColor = Color.DarkGreen
                        node.IdDrawingBudget = GroupItem!idDrawingBudget
                        ParentNode.Nodes.Add(node)
                        AssignedIncomeCodes = AssignedIncomeCodes + 1
                    End If
                Next
                ' Each group is expanded before it is added, so all its codes are visible after a
                ' rebuild.
                ParentNode.Expand()
                trIncomeGroups.Nodes.Add(ParentNode)
            Next

            For Each row In tblGroups.Select("isOutcome=1")
                ParentNode = New cGroupNode(row!Title, row!idGroup, True, True, True, False)
                ParentNode.ForeColor = Color.DarkBlue
                ParentNode.Tag = row!idGroup
                For Each GroupItem In tblGroupItems.Select("idGroup=" & row!idGroup)
                    collection = tblCodes.Select("idDrawingBudget=" & GroupItem!idDrawingBudget)
                    If collection.Length = 1 Then
                        dRow = collection(0)
                        node = New cGroupNode(dRow!BudgetCode & ": " & dRow!Title, GroupItem!idItem, False, True, True, True)
                        node.ForeColor = Color.DarkGreen
                        node.IdDrawingBudget = GroupItem!idDrawingBudget
                        ParentNode.Nodes.Add(node)
                        AssignedOutcomeCodes = AssignedOutcomeCodes + 1
                    End If
                Next

                ParentNode.Expand()

                trOutcomeGroups.Nodes.Add(ParentNode)
            Next

            ' The nodes were just recreated, so the selection is found again by matching the old
            ' node's Tag against the new nodes at the same level. Group ids are matched against
            ' top-level nodes and item ids against child nodes. Setting SelectedNode fires
            ' AfterSelect, which points SelIncomeNode at the new node.
            If SelIncomeNode IsNot Nothing Then
                If SelIncomeNode.IsGroup Then
                    For Each ParentNode In trIncomeGroups.Nodes
                        If ParentNode.Tag = SelIncomeNode.Tag Then
                            trIncomeGroups.SelectedNode = ParentNode
                            Exit For
                        End If
                    Next
                Else
                    ' Exit For inside this loop leaves only the inner loop, so the other groups
                    ' are still searched.
                    For Each ParentNode In trIncomeGroups.Nodes
                        For Each node In ParentNode.Nodes
                            If node.Tag = SelIncomeNode.Tag Then
                                trIncomeGroups.SelectedNode = node
                                Exit For
                            End If
                        Next
                    Next
                End If
            End If

            If SelOutcomeNode IsNot Nothing Then
                If SelOutcomeNode.IsGroup Then
                    For Each ParentNode In trOutcomeGroups.Nodes
                        If ParentNode.Tag = SelOutcomeNode.Tag Then
                            trOutcomeGroups.SelectedNode = ParentNode
                            Exit For
                        End If
                    Next
                Else
                    For Each ParentNode In trOutcomeGroups.Nodes
                        For Each node In ParentNode.Nodes
                            If node.Tag = SelOutcomeNode.Tag Then
                                trOutcomeGroups.SelectedNode = node
                                Exit For
                            End If
                        Next
                    Next
                End If
            End If

            ' For example, if every income group is empty, the count stays 0 and the income report
            ' cannot be run.
            btnRunRepInc.Enabled = AssignedIncomeCodes > 0
            btnRunRepOut.Enabled = AssignedOutcomeCodes > 0
        Catch ex
            'Retrieve exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            'Log error 
            LogError(New StackTrace, Me.Name, Exc, "")

            'An error ocurred - Display message
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Inserts a group or renames one through usp_SaveStatsGroup. The callers pass Nothing for a
    ''' new group, which becomes 0 as an Integer, and the group's Tag for a rename. The title comes
    ''' from TempNode during creation, or otherwise from the selected node of the focused tree.
    ''' </summary>
    Private Sub SaveGroup(ByVal IsOutcome As Boolean, ByVal IdGroup As Integer)
        Dim dse As DataSet
        Dim NewIdGroup As Integer = 0
        Dim NewIdOrder As Integer = 0
        Dim dRow As DataRow = Nothing
        Dim prmIdGroup As New VistaDBParameter("@idGroup", VistaDB.VistaDBType.Int, 4, 1)
        Dim prmTitle As New VistaDBParameter("@Title", VistaDB.VistaDBType.NVarChar, 50, 1)
        Dim prmIsOutcome As New VistaDBParameter("@isOutcome", VistaDB.VistaDBType.Bit, 1, 1)
        Dim ex As Exception

        'Clear exception variable
        Exc = ""

        Try
            dse = New DataSet

            prmIdGroup.Value = IdGroup
            ' TempNode is checked first, so during creation the new node's text is used even
            ' though mnuNew cleared the selection.
            If TempNode IsNot Nothing Then
                prmTitle.Value = Trim(TempNode.Text)
            ElseIf trIncomeGroups.Focused Then
                prmTitle.Value = Trim(SelIncomeNode.Text)
            ElseIf trOutcomeGroups.Focused Then
                prmTitle.Value = Trim(SelOutcomeNode.Text)
            End If
            prmIsOutcome.Value = ToByte(IsOutcome)
            cmdSP.Parameters.Add(prmIdGroup)
            cmdSP.Parameters.Add(prmTitle)
            cmdSP.Parameters.Add(prmIsOutcome)

            cmdSP.CommandText = "usp_SaveStatsGroup"
            adGen.SelectCommand = cmdSP

            Conn.Open()

            'Clear dataset
            dse.Tables.Clear()
            dse.Clear()

            ' The procedure is expected to return one row with the group's IdGroup and IdOrder. If
            ' it returns no row, the Rows(0) read throws and the error is reported.
            adGen.Fill(dse, "result")

            NewIdGroup = dse.Tables("result").Rows(0).Item("IdGroup")
            NewIdOrder = dse.Tables("result").Rows(0).Item("IdOrder")
            ' Only a newly created node gets its real id and a new tblGroups row. A renamed group
            ' keeps its existing Tag and its existing table row.
            If TempNode IsNot Nothing Then
                TempNode.ForeColor = Color.DarkBlue
                TempNode.Tag = NewIdGroup
                If trIncomeGroups.Focused Then
                    trIncomeGroups.SelectedNode = TempNode
                ElseIf trOutcomeGroups.Focused Then
                    trOutcomeGroups.SelectedNode = TempNode
                End If

                ' The row is added so the later recounts and deletes find this group without a
                ' reload.
                dRow = tblGroups.NewRow()
                dRow!idGroup = NewIdGroup
                dRow!Title = TempNode.Text
                dRow!isOutcome = TempNode.IsOutcomeGroup
                dRow!idOrder = NewIdOrder
                tblGroups.Rows.Add(dRow)
            End If
            ' Clearing TempNode and turning LabelEdit off ends the naming state, so the next label
            ' edit is treated as a rename again.
            TempNode = Nothing
            trIncomeGroups.LabelEdit = False
            trOutcomeGroups.LabelEdit = False
        Catch ex
            'Retrieve exception
            Exc = ex.Message
        Finally
            'Close connections
            Conn.Close()

            'Clear parameters
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            'Log error 
            LogError(New StackTrace, Me.Name, Exc, "")

            'An error ocurred - Display message
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Adds each copied code to the selected group in the focused tree. Each code is one call to
    ''' usp_CreateStatsItem, which returns the new IdItem and IdOrder. Each result becomes a child
    ''' node and a tblGroupItems row. On success the lists are rebuilt, so the pasted codes drop out
    ''' of them.
    ''' </summary>
    Private Sub PasteCodesToGroup()
        Dim item As ListViewItem = Nothing
        Dim dse As DataSet
        Dim NewIdItem As Integer = 0
        Dim NewIdOrder As Integer = 0
        Dim node As cGroupNode = Nothing
        Dim RowGroupItem As DataRow = Nothing
        Dim dRow As DataRow = Nothing
        Dim AssignedIncomeCodes As Integer = 0
        Dim AssignedOutcomeCodes As Integer = 0
        Dim prmIdGroup As New VistaDBParameter("@idGroup", VistaDB.VistaDBType.Int, 4, 1)
        Dim prmIdDrawingBudget As New VistaDBParameter("@idDrawingBudget", VistaDB.VistaDBType.Int, 4, 1)
        Dim ex As Exception

        'Clear exception variable
        Exc = ""

        Try
            dse = New DataSet

            ' The two parameters are added once, and only their values change for each code inside
            ' the loop.
            cmdSP.Parameters.Add(prmIdGroup)
            cmdSP.Parameters.Add(prmIdDrawingBudget)

            cmdSP.CommandText = "usp_CreateStatsItem"
            adGen.SelectCommand = cmdSP

            Conn.Open()

            If trIncomeGroups.Focused Then
                ' MNU_Opening enables Paste only when this tree has a selected group and a pending
                ' copy, so this normally runs with SelIncomeNode set to a group.
                If CopiedIncomeCodes IsNot Nothing And SelIncomeNode.IsGroup Then
                    prmIdGroup.Value = SelIncomeNode.Tag
                    ' The code list is rebuilt only after this loop.
                    For Each item In CopiedIncomeCodes
                        ' The code id comes from the Tag that PopulateListViews set on the copied
                        ' list item.
                        prmIdDrawingBudget.Value = item.Tag

                        'Clear dataset
                        dse.Tables.Clear()
                        dse.Clear()

                        adGen.Fill(dse, "result")

                        NewIdItem = dse.Tables("result").Rows(0).Item("IdItem")
                        NewIdOrder = dse.Tables("result").Rows(0).Item("IdOrder")

                        ' The label is built the same way PopulateTreeViews builds it, from the
                        ' copied item's code and title columns.
                        node = New cGroupNode(item.Text & ": " & item.SubItems.Item(1).Text, NewIdItem, False, False, False, True)
                        node.ForeColor = Color.DarkGreen
                        node.IdDrawingBudget = CInt(item.Tag)
                        SelIncomeNode.Nodes.Add(node)

                        ' The row is mirrored locally so that PopulateListViews, run after the
                        ' loop, treats the code as assigned and removes it from the list.
                        RowGroupItem = tblGroupItems.NewRow()
                        RowGroupItem!idItem = NewIdItem
                        RowGroupItem!idGroup = SelIncomeNode.Tag
                        RowGroupItem!idDrawingBudget = item.Tag
                        RowGroupItem!idOrder = NewIdOrder
                        tblGroupItems.Rows.Add(RowGroupItem)
                    Next
                    SelIncomeNode.Expand()
                    CopiedIncomeCodes = Nothing
                End If
            ElseIf trOutcomeGroups.Focused Then
                If CopiedOutcomeCodes IsNot Nothing And SelOutcomeNode.IsGroup Then
                    prmIdGroup.Value = SelOutcomeNode.Tag
                    For Each item In CopiedOutcomeCodes
                        prmIdDrawingBudget.Value = item.Tag

                        'Clear dataset
                        dse.Tables.Clear()
                        dse.Clear()

                        adGen.Fill(dse, "result")

                        NewIdItem = dse.Tables("result").Rows(0).Item("IdItem")
                        NewIdOrder = dse.Tables("result").Rows(0).Item("IdOrder")

                        node = New cGroupNode(item.Text & ": " & item.SubItems.Item(1).Text, NewIdItem, False, False, True, True)
                        node.ForeColor = Color.DarkGreen
                        node.IdDrawingBudget = CInt(item.Tag)
                        SelOutcomeNode.Nodes.Add(node)

                        RowGroupItem = tblGroupItems.NewRow()
                        RowGroupItem!idItem = NewIdItem
                        RowGroupItem!idGroup = SelOutcomeNode.Tag
                        RowGroupItem!idDrawingBudget = item.Tag
                        RowGroupItem!idOrder = NewIdOrder
                        tblGroupItems.Rows.Add(RowGroupItem)
                    Next
                    SelOutcomeNode.Expand()
                    CopiedOutcomeCodes = Nothing
                End If
            End If

            'Now Recount assigneed codes of each group 'tblGroups
            For Each dRow In tblGroups.Select("isOutcome=0")
                ' The counts are rebuilt from the tables over all groups of each kind. For
                ' example, income groups holding 3 and 0 items give 3, which enables the income
                ' report.
                AssignedIncomeCodes = AssignedIncomeCodes + tblGroupItems.Select("idGroup=" & dRow!idGroup).Length
            Next

            For Each dRow In tblGroups.Select("isOutcome=1")
                AssignedOutcomeCodes = AssignedOutcomeCodes + tblGroupItems.Select("idGroup=" & dRow!idGroup).Length
            Next

            btnRunRepInc.Enabled = AssignedIncomeCodes > 0
            btnRunRepOut.Enabled = AssignedOutcomeCodes > 0

        Catch ex
            'Retrieve exception
            Exc = ex.Message
        Finally
            'Close connections
            Conn.Close()

            'Clear parameters
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            'Log error 
            LogError(New StackTrace, Me.Name, Exc, "")

            'An error ocurred - Display message
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' This runs only on success, which rebuilds the lists without the pasted codes.
            PopulateListViews()
        End If
    End Sub

    ''' <summary>
    ''' Deletes a group and its items. The group-item rows are deleted before the group row in the
    ''' database, and then the same rows are removed from the local tables and the node from the
    ''' tree. Rebuilding the lists afterwards brings the group's codes back as unassigned.
    ''' </summary>
    Private Sub DeleteGroup(ByVal IdGroup As Integer)
        Dim dRow As DataRow = Nothing
        Dim allItems() As DataRow = Nothing
        Dim currentRow As Integer = 0
        Dim group As DataRow = Nothing
        Dim AssignedIncomeCodes As Integer = 0
        Dim AssignedOutcomeCodes As Integer = 0
        Dim prmDelIdGroup As New VistaDBParameter("@idGroup", VistaDB.VistaDBType.Int, 4, 1)
        Dim ex As Exception

        'Clear exception variable
        Exc = ""

        Try
            Conn.Open()

            ' The same parameter serves both DELETE statements. The outcome branch takes its value
            ' from SelOutcomeNode.Tag, which is the id that mnuDelete passes in as IdGroup.
            cmdTXT.Parameters.Add(prmDelIdGroup)

            If SelIncomeNode IsNot Nothing And trIncomeGroups.Focused Then
                prmDelIdGroup.Value = IdGroup
                ' The items are deleted first so that no InOutGroupItems rows are left pointing at
                ' a removed group.
                cmdTXT.CommandText = "DELETE FROM InOutGroupItems WHERE idGroup=@idGroup"
                cmdTXT.ExecuteNonQuery()
                cmdTXT.CommandText = "DELETE FROM InOutGroups WHERE idGroup=@idGroup"
                cmdTXT.ExecuteNonQuery()

                'Delete groups
                If tblGroups.Select("idGroup=" & IdGroup).Length = 1 Then
                    dRow = tblGroups.Select("idGroup=" & IdGroup)(0)
                    tblGroups.Rows.Remove(dRow)
                End If

                'Delete groupItems
                allItems = tblGroupItems.Select("idGroup=" & IdGroup)
                ' Select returns a separate array, so removing rows from the table while the array
                ' is walked, from the end back to the start, does not disturb it.
                currentRow = allItems.Length - 1
                While currentRow >= 0
                    dRow = allItems(currentRow)
                    tblGroupItems.Rows.Remove(dRow)
                    currentRow = currentRow - 1
                End While
            ElseIf SelOutcomeNode IsNot Nothing And trOutcomeGroups.Focused Then
                prmDelIdGroup.Value = SelOutcomeNode.Tag
                cmdTXT.CommandText = "DELETE FROM InOutGroupItems WHERE idGroup=@idGroup"
                cmdTXT.ExecuteNonQuery()
                cmdTXT.CommandText = "DELETE FROM InOutGroups WHERE idGroup=@idGroup"
                cmdTXT.ExecuteNonQuery()

                'Delete groups
                If tblGroups.Select("idGroup=" & IdGroup).Length = 1 Then
                    dRow = tblGroups.Select("idGroup=" & IdGroup)(0)
                    tblGroups.Rows.Remove(dRow)
                End If

                'Delete groupItems
                allItems = tblGroupItems.Select("idGroup=" & IdGroup)
                currentRow = allItems.Length - 1
                While currentRow >= 0
                    dRow = allItems(currentRow)
                    tblGroupItems.Rows.Remove(dRow)
                    currentRow = currentRow - 1
                End While
            End If

            ' Group nodes are top-level, so they are removed straight from the focused tree's
            ' Nodes.
            If trIncomeGroups.Focused Then
                trIncomeGroups.Nodes.Remove(SelIncomeNode)
            ElseIf trOutcomeGroups.Focused Then
                trOutcomeGroups.Nodes.Remove(SelOutcomeNode)
            End If

            'Now Recount assigneed codes of each group 'tblGroup
            For Each dRow In tblGroups.Select("isOutcome=0")
                AssignedIncomeCodes = AssignedIncomeCodes + tblGroupItems.Select("idGroup=" & dRow!idGroup).Length
            Next

            For Each dRow In tblGroups.Select("isOutcome=1")
                AssignedOutcomeCodes = AssignedOutcomeCodes + tblGroupItems.Select("idGroup=" & dRow!idGroup).Length
            Next

            btnRunRepInc.Enabled = AssignedIncomeCodes > 0
            btnRunRepOut.Enabled = AssignedOutcomeCodes > 0
        Catch ex
            'Retrieve exception
            Exc = ex.Message
        Finally
            'Close connections
            Conn.Close()

            'Clear parameters
            cmdTXT.Parameters.Clear()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            'Log error 
            LogError(New StackTrace, Me.Name, Exc, "")

            'An error ocurred - Display message
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' This runs only on success, which lists the codes freed by the deletion again.
            PopulateListViews()
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected code from its group. The database row is deleted by idItem, which is
    ''' read from the node's Tag, and the local row by the code's idDrawingBudget. Then the tree
    ''' node is removed, the report buttons are recounted and the lists are rebuilt.
    ''' </summary>
    Private Sub DeleteGroupItem()
        Dim dRow As DataRow = Nothing
        Dim currentRow As Integer = 0
        Dim group As DataRow = Nothing
        Dim IdItem As Integer = 0
        Dim IdDrawingBudget As Integer = 0
        Dim AssignedIncomeCodes As Integer = 0
        Dim AssignedOutcomeCodes As Integer = 0
        Dim prmIdItem As New VistaDBParameter("@idItem", VistaDB.VistaDBType.Int, 4, 1)
        Dim ex As Exception

        'Clear exception variable
        Exc = ""

        Try
            ' The focused tree decides whether the income or the expense selection is used. If
            ' neither tree has focus, the ids stay 0.
            If trIncomeGroups.Focused Then
                IdItem = SelIncomeNode.Tag
                IdDrawingBudget = SelIncomeNode.IdDrawingBudget
            ElseIf trOutcomeGroups.Focused Then
                IdItem = SelOutcomeNode.Tag
                IdDrawingBudget = SelOutcomeNode.IdDrawingBudget
            End If

            Conn.Open()

            prmIdItem.Value = IdItem
            cmdTXT.Parameters.Add(prmIdItem)
            cmdTXT.CommandText = "DELETE FROM InOutGroupItems WHERE idItem=@idItem"
            cmdTXT.ExecuteNonQuery()

            'Delete groupItems
            If tblGroupItems.Select("idDrawingBudget=" & IdDrawingBudget).Length = 1 Then
                ' The local row is removed only when exactly one group-item row carries this code.
                ' With zero or several matches, tblGroupItems is left as it is.
                dRow = tblGroupItems.Select("idDrawingBudget=" & IdDrawingBudget)(0)
                tblGroupItems.Rows.Remove(dRow)
            End If

            If trIncomeGroups.Focused Then
                trIncomeGroups.Nodes.Remove(SelIncomeNode)
            ElseIf trOutcomeGroups.Focused Then
                trOutcomeGroups.Nodes.Remove(SelOutcomeNode)
            End If

            'Now Recount assigneed codes of each group 'tblGroup

            For Each dRow In tblGroups.Select("isOutcome=0")
                AssignedIncomeCodes = AssignedIncomeCodes + tblGroupItems.Select("idGroup=" & dRow!idGroup).Length
            Next

            For Each dRow In tblGroups.Select("isOutcome=1")
                AssignedOutcomeCodes = AssignedOutcomeCodes + tblGroupItems.Select("idGroup=" & dRow!idGroup).Length
            Next

            btnRunRepInc.Enabled = AssignedIncomeCodes > 0
            btnRunRepOut.Enabled = AssignedOutcomeCodes > 0
        Catch ex
            'Retrieve exception
            Exc = ex.Message
        Finally
            'Close connections
            Conn.Close()

            'Clear parameters
            cmdTXT.Parameters.Clear()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            'Log error 
            LogError(New StackTrace, Me.Name, Exc, "")

            'An error ocurred - Display message
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' The lists are rebuilt so the removed code shows again among the unassigned codes.
            PopulateListViews()
        End If
    End Sub

    ''' <summary>
    ''' Asks usp_MoveNodeUpDown to move the selected group or item one place up or down, passing its
    ''' id, the direction and whether it is a group. On success it reloads all data and rebuilds the
    ''' trees, so the new order comes from the database.
    ''' </summary>
    Private Sub MoveNodeUpDown(ByVal MoveUP As Boolean)
        Dim prmID As New VistaDBParameter("@ID", VistaDB.VistaDBType.Int, 4, 1)
        Dim prmMoveUp As New VistaDBParameter("@MoveUp", VistaDB.VistaDBType.Bit, 1, 1)
        Dim prmIsGroup As New VistaDBParameter("@IsGroup", VistaDB.VistaDBType.Bit, 1, 1)
        Dim ex As Exception

        'Clear exception variable
        Exc = ""

        Try
            cmdSP.Parameters.Add(prmID)
            cmdSP.Parameters.Add(prmMoveUp)
            cmdSP.Parameters.Add(prmIsGroup)
            prmMoveUp.Value = ToByte(MoveUP)

            cmdSP.CommandText = "usp_MoveNodeUpDown"
            Conn.Open()

            ' Nothing is executed when the focused tree has no selection. The reload below still
            ' runs.
            If trIncomeGroups.Focused And SelIncomeNode IsNot Nothing Then
                prmID.Value = SelIncomeNode.Tag
                prmIsGroup.Value = ToByte(SelIncomeNode.IsGroup)
                cmdSP.ExecuteNonQuery()
            ElseIf trOutcomeGroups.Focused And SelOutcomeNode IsNot Nothing Then
                prmID.Value = SelOutcomeNode.Tag
                prmIsGroup.Value = ToByte(SelOutcomeNode.IsGroup)
                cmdSP.ExecuteNonQuery()
            End If
        Catch ex
            'Retrieve exception
            Exc = ex.Message
        Finally
            'Close connections
            Conn.Close()

            'Clear parameters
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            'Log error 
            LogError(New StackTrace, Me.Name, Exc, "")

            'An error ocurred - Display message
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' LoadData replaces the three table objects. PopulateTreeViews then selects the moved
            ' node again by its Tag, and the lists are not rebuilt.
            LoadData()
            PopulateTreeViews()
        End If
    End Sub

    Private Sub btnClearInc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearInc.Click
        ClearFields(True)
    End Sub

    Private Sub btnClearOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearOut.Click
        ClearFields(False)
    End Sub

    ''' <summary>
    ''' fAnalisysReport is shared by both buttons, so only one report window can be open at a time.
    ''' A second click does nothing until that window clears the reference.
    ''' </summary>
    Private Sub btnRunRepInc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunRepInc.Click
        ' False requests the income report with the income date range. The expense button passes
        ' True with the expense range.
        If fAnalisysReport Is Nothing Then
            fAnalisysReport = New frmAnalisysReport(False, DateFromInc.Value, DateToInc.Value)
            fAnalisysReport.StartPosition = FormStartPosition.CenterScreen
            fAnalisysReport.MdiParent = fMain
            fAnalisysReport.Show()
        End If
    End Sub

    Private Sub btnRunRepOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunRepOut.Click
        If fAnalisysReport Is Nothing Then
            fAnalisysReport = New frmAnalisysReport(True, DateFromOut.Value, DatToOut.Value)
            fAnalisysReport.StartPosition = FormStartPosition.CenterScreen
            fAnalisysReport.MdiParent = fMain
            fAnalisysReport.Show()
        End If
    End Sub

    ''' <summary>
    ''' Sets which context-menu items are enabled for the focused control. Copy needs a selection in
    ''' a focused list, New needs a focused tree, and Paste, Edit and the moves need a selected node
    ''' in the focused tree.
    ''' </summary>
    Private Sub MNU_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
        Dim node As cGroupNode = Nothing

        mnuCopy.Enabled = False
        mnuPaste.Enabled = False
        mnuEdit.Enabled = False

        If lstIncomeCodes.Focused Then
            mnuCopy.Enabled = lstIncomeCodes.SelectedItems.Count > 0
        ElseIf lstOutcomeCodes.Focused Then
            mnuCopy.Enabled = lstOutcomeCodes.SelectedItems.Count > 0
        End If
        ' Delete is enabled when either tree has a selection, whichever tree has focus.
        ' mnuDelete_Click checks focus again.
        mnuNew.Enabled = trIncomeGroups.Focused Or trOutcomeGroups.Focused
        mnuDelete.Enabled = trIncomeGroups.SelectedNode IsNot Nothing Or trOutcomeGroups.SelectedNode IsNot Nothing

        If SelIncomeNode IsNot Nothing And trIncomeGroups.Focused Then
            mnuPaste.Enabled = SelIncomeNode.IsGroup And CopiedIncomeCodes IsNot Nothing
            mnuEdit.Enabled = SelIncomeNode.IsGroup
            ' A group moves among the top-level nodes, while an item moves only among its parent's
            ' children. For example, the third of three items is at index 2, and 2 < 3 - 1 is
            ' False, so Move Down is disabled.
            mnuMoveUp.Enabled = SelIncomeNode.Index > 0
            If SelIncomeNode.IsGroup Then
                mnuMoveDown.Enabled = SelIncomeNode.Index < trIncomeGroups.Nodes.Count - 1
            Else
                mnuMoveDown.Enabled = SelIncomeNode.Index < SelIncomeNode.Parent.Nodes.Count - 1
            End If
        End If

        If SelOutcomeNode IsNot Nothing And trOutcomeGroups.Focused Then
            mnuPaste.Enabled = SelOutcomeNode.IsGroup And CopiedOutcomeCodes IsNot Nothing
            mnuEdit.Enabled = SelOutcomeNode.IsGroup
            mnuMoveUp.Enabled = SelOutcomeNode.Index > 0
            If SelOutcomeNode.IsGroup Then
                mnuMoveDown.Enabled = SelOutcomeNode.Index < trOutcomeGroups.Nodes.Count - 1
            Else
                mnuMoveDown.Enabled = SelOutcomeNode.Index < SelOutcomeNode.Parent.Nodes.Count - 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds an empty group node to the focused tree and opens its label for typing. The node is
    ''' saved or dropped in AfterLabelEdit.
    ''' </summary>
    Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click
        'Set selection to nothing
        If trIncomeGroups.Focused Then SelIncomeNode = Nothing
        If trOutcomeGroups.Focused Then SelOutcomeNode = Nothing

        If trIncomeGroups.Focused Then
            ' The id is 0 until SaveGroup stores the id that the database returns in the node's
            ' Tag.
            TempNode = New cGroupNode("", 0, True, True, False, False)
            trIncomeGroups.Nodes.Add(TempNode)
            trIncomeGroups.LabelEdit = True
            TempNode.BeginEdit()
        ElseIf trOutcomeGroups.Focused Then
            TempNode = New cGroupNode("", 0, True, True, True, False)
            trOutcomeGroups.Nodes.Add(TempNode)
            trOutcomeGroups.LabelEdit = True
            TempNode.BeginEdit()
        End If
    End Sub

    ''' <summary>
    ''' Takes a snapshot of the focused list's selected items, so Paste can later use them after the
    ''' focus has moved to a tree.
    ''' </summary>
    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        'Clear list variables
        CopiedIncomeCodes = Nothing
        CopiedOutcomeCodes = Nothing

        If lstIncomeCodes.Focused Then
            ' ReDim takes the upper bound, so the count minus 1 gives an array of exactly Count
            ' slots. For example, 3 selected items give indices 0 to 2.
            ReDim CopiedIncomeCodes(lstIncomeCodes.SelectedItems.Count - 1)
            lstIncomeCodes.SelectedItems.CopyTo(CopiedIncomeCodes, 0)
        ElseIf lstOutcomeCodes.Focused Then
            ReDim CopiedOutcomeCodes(lstOutcomeCodes.SelectedItems.Count - 1)
            lstOutcomeCodes.SelectedItems.CopyTo(CopiedOutcomeCodes, 0)
        End If
    End Sub

    ''' <summary>
    ''' Paste has no checks of its own and depends on MNU_Opening having enabled it only in a valid
    ''' state.
    ''' </summary>
    Private Sub mnuPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPaste.Click
        PasteCodesToGroup()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then deletes the whole group when a group node is selected, or only
    ''' the one code when a child node is selected.
    ''' </summary>
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        If trIncomeGroups.Focused Then
            If SelIncomeNode IsNot Nothing Then
                If SelIncomeNode.IsGroup Then
                    If MsgBox("Πρόκειται να διαγράψετε την επιλεγμένη ομάδα και τα κεφάλαια που περιλαμβάνει." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = vbYes Then
                        DeleteGroup(SelIncomeNode.Tag)
                    End If
                Else
                    If MsgBox("Πρόκειται να διαγράψετε το επιλεγμένο κεφάλαιο από την ομάδα." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = vbYes Then
                        DeleteGroupItem()
                    End If
                End If
            End If
        ElseIf trOutcomeGroups.Focused Then
            If SelOutcomeNode IsNot Nothing Then
                If SelOutcomeNode.IsGroup Then
                    If MsgBox("Πρόκειται να διαγράψετε την επιλεγμένη ομάδα και τα κεφάλαια που περιλαμβάνει." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = vbYes Then
                        DeleteGroup(SelOutcomeNode.Tag)
                    End If
                Else
                    If MsgBox("Πρόκειται να διαγράψετε το επιλεγμένο κεφάλαιο από την ομάδα." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = vbYes Then
                        DeleteGroupItem()
                    End If
                End If
            End If
        End If
    End Sub
 
    ''' <summary>
    ''' Keeps the income start date inside the budget year and no later than the end date. In the
    ''' current budget year the upper limit is today. For example, choosing a day after today resets
    ''' the date to today. Setting Value here raises this event again, but that run finds the value
    ''' already in range.
    ''' </summary>
    Private Sub DateFromInc_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateFromInc.ValueChanged
        If Date.Now.Year = Organization.Budget.BudgetYear Then
            ' The dates are compared after a round trip through FormatDateSimple and CDate, so
            ' both sides are compared in the same formatted form.
            If CDate(DateFromInc.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then DateFromInc.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
            If CDate(DateFromInc.Value.ToString(FormatDateSimple)) > CDate(Date.Now.ToString(FormatDateSimple)) Then DateFromInc.Value = CDate(Date.Now.ToString(FormatDateSimple))
            ' The last check makes sure the start date never passes the end date.
            If CDate(DateFromInc.Value.ToString(FormatDateSimple)) > CDate(DateToInc.Value.ToString(FormatDateSimple)) Then DateFromInc.Value = CDate(DateToInc.Value.ToString(FormatDateSimple))
        Else
            If CDate(DateFromInc.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then DateFromInc.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
            If CDate(DateFromInc.Value.ToString(FormatDateSimple)) > CDate("31/12/" & Organization.Budget.BudgetYear) Then DateFromInc.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
            If CDate(DateFromInc.Value.ToString(FormatDateSimple)) > CDate(DateToInc.Value.ToString(FormatDateSimple)) Then DateFromInc.Value = CDate(DateToInc.Value.ToString(FormatDateSimple))
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the start-date rules for the income end date, which is kept no earlier than the
    ''' start date.
    ''' </summary>
    Private Sub DateToInc_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateToInc.ValueChanged
        If Date.Now.Year = Organization.Budget.BudgetYear Then
            If CDate(DateToInc.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then DateToInc.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
            If CDate(DateToInc.Value.ToString(FormatDateSimple)) > CDate(Date.Now.ToString(FormatDateSimple)) Then DateToInc.Value = CDate(Date.Now.ToString(FormatDateSimple))
            If CDate(DateToInc.Value.ToString(FormatDateSimple)) < CDate(DateFromInc.Value.ToString(FormatDateSimple)) Then DateToInc.Value = CDate(DateFromInc.Value.ToString(FormatDateSimple))
        Else
            If CDate(DateToInc.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then DateToInc.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
            If CDate(DateToInc.Value.ToString(FormatDateSimple)) > CDate("31/12/" & Organization.Budget.BudgetYear) Then DateToInc.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
            If CDate(DateToInc.Value.ToString(FormatDateSimple)) < CDate(DateFromInc.Value.ToString(FormatDateSimple)) Then DateToInc.Value = CDate(DateFromInc.Value.ToString(FormatDateSimple))
        End If
    End Sub

    ''' <summary>
    ''' Applies the same limits as the income handler to the expense start date, using the
    ''' DateFromOut and DatToOut pair.
    ''' </summary>
    Private Sub DateFromOut_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateFromOut.ValueChanged
        If Date.Now.Year = Organization.Budget.BudgetYear Then
            If CDate(DateFromOut.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then DateFromOut.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
            If CDate(DateFromOut.Value.ToString(FormatDateSimple)) > CDate(Date.Now.ToString(FormatDateSimple)) Then DateFromOut.Value = CDate(Date.Now.ToString(FormatDateSimple))
            If CDate(DateFromOut.Value.ToString(FormatDateSimple)) > CDate(DatToOut.Value.ToString(FormatDateSimple)) Then DateFromOut.Value = CDate(DatToOut.Value.ToString(FormatDateSimple))
        Else
            If CDate(DateFromOut.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then DateFromOut.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
            If CDate(DateFromOut.Value.ToString(FormatDateSimple)) > CDate("31/12/" & Organization.Budget.BudgetYear) Then DateFromOut.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
            If CDate(DateFromOut.Value.ToString(FormatDateSimple)) > CDate(DatToOut.Value.ToString(FormatDateSimple)) Then DateFromOut.Value = CDate(DatToOut.Value.ToString(FormatDateSimple))
        End If
    End Sub

    ''' <summary>
    ''' Applies the same limits as the income end-date handler to the expense end date.
    ''' </summary>
    Private Sub DatToOut_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatToOut.ValueChanged
        If Date.Now.Year = Organization.Budget.BudgetYear Then
            If CDate(DatToOut.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then DatToOut.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
            If CDate(DatToOut.Value.ToString(FormatDateSimple)) > CDate(Date.Now.ToString(FormatDateSimple)) Then DatToOut.Value = CDate(Date.Now.ToString(FormatDateSimple))
            If CDate(DatToOut.Value.ToString(FormatDateSimple)) < CDate(DateFromOut.Value.ToString(FormatDateSimple)) Then DatToOut.Value = CDate(DateFromOut.Value.ToString(FormatDateSimple))
        Else
            If CDate(DatToOut.Value.ToString(FormatDateSimple)) < CDate("1/1/" & Organization.Budget.BudgetYear) Then DatToOut.Value = CDate("1/1/" & Organization.Budget.BudgetYear)
            If CDate(DatToOut.Value.ToString(FormatDateSimple)) > CDate("31/12/" & Organization.Budget.BudgetYear) Then DatToOut.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
            If CDate(DatToOut.Value.ToString(FormatDateSimple)) < CDate(DateFromOut.Value.ToString(FormatDateSimple)) Then DatToOut.Value = CDate(DateFromOut.Value.ToString(FormatDateSimple))
        End If
    End Sub

    ''' <summary>
    ''' Ends a label edit in the income tree. e.Label is Nothing when the text was left unchanged,
    ''' and Trim turns that into an empty string, so an unchanged new node is removed just like an
    ''' empty one. Any other text creates the group when TempNode is set, or else renames the
    ''' selected group.
    ''' </summary>
    Private Sub trIncomeGroups_AfterLabelEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles trIncomeGroups.AfterLabelEdit
        ' For a rename, cancelling keeps the old text and saves nothing.
        If Trim(e.Label).Length = 0 Then
            e.CancelEdit = True
            If TempNode IsNot Nothing Then
                trIncomeGroups.Nodes.Remove(TempNode)
                TempNode = Nothing
            End If
        Else
            trIncomeGroups.LabelEdit = False
            ' The node text is set before SaveGroup runs, because SaveGroup reads the title from
            ' the node.
            If TempNode IsNot Nothing Then
                TempNode.Text = Trim(e.Label)
                SaveGroup(False, Nothing)
            ElseIf SelIncomeNode IsNot Nothing Then
                trIncomeGroups.SelectedNode = SelIncomeNode
                SelIncomeNode.Text = Trim(e.Label)
                SaveGroup(False, SelIncomeNode.Tag)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like the income handler, but passes True so the group is saved as an expense group.
    ''' </summary>
    Private Sub trOutcomeGroups_AfterLabelEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles trOutcomeGroups.AfterLabelEdit
        If Trim(e.Label).Length = 0 Then
            e.CancelEdit = True
            If TempNode IsNot Nothing Then
                trOutcomeGroups.Nodes.Remove(TempNode)
                TempNode = Nothing
            End If
        Else
            trOutcomeGroups.LabelEdit = False
            If TempNode IsNot Nothing Then
                TempNode.Text = Trim(e.Label)
                SaveGroup(True, Nothing)
            ElseIf SelOutcomeNode IsNot Nothing Then
                trOutcomeGroups.SelectedNode = SelOutcomeNode
                SelOutcomeNode.Text = Trim(e.Label)
                SaveGroup(True, SelOutcomeNode.Tag)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the selected group's label for a rename. TempNode is cleared so AfterLabelEdit and
    ''' SaveGroup treat the edit as a rename, not as a new group.
    ''' </summary>
    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        TempNode = Nothing
        If trIncomeGroups.Focused Then
            trIncomeGroups.LabelEdit = True
            SelIncomeNode.BeginEdit()
        ElseIf trOutcomeGroups.Focused Then
            trOutcomeGroups.LabelEdit = True
            SelOutcomeNode.BeginEdit()
        End If
    End Sub

    ''' <summary>
    ''' Keeps SelIncomeNode equal to the tree's selection, including selections set in code during
    ''' PopulateTreeViews and SaveGroup.
    ''' </summary>
    Private Sub trIncomeGroups_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trIncomeGroups.AfterSelect
        SelIncomeNode = trIncomeGroups.SelectedNode
    End Sub

    Private Sub trOutcomeGroups_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trOutcomeGroups.AfterSelect
        SelOutcomeNode = trOutcomeGroups.SelectedNode
    End Sub

    ''' <summary>
    ''' Moves the selected node up. MNU_Opening has already checked that it is not first at its
    ''' level.
    ''' </summary>
    Private Sub mnuMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoveUp.Click
        MoveNodeUpDown(True)
    End Sub

    Private Sub mnuMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoveDown.Click
        MoveNodeUpDown(False)
    End Sub

    ''' <summary>
    ''' Ctrl+Up and Ctrl+Down move the selected node, with the same first and last limits that
    ''' MNU_Opening uses. A group is limited by the top-level count and an item by its parent's
    ''' child count.
    ''' </summary>
    Private Sub trIncomeGroups_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trIncomeGroups.KeyUp
        If SelIncomeNode IsNot Nothing Then
            If e.Control AndAlso e.KeyCode = Keys.Up Then
                If SelIncomeNode.Index > 0 Then MoveNodeUpDown(True)
            ElseIf e.Control AndAlso e.KeyCode = Keys.Down Then
                If SelIncomeNode.IsGroup Then
                    If SelIncomeNode.Index < trIncomeGroups.Nodes.Count - 1 Then MoveNodeUpDown(False)
                ElseIf SelIncomeNode.Index < SelIncomeNode.Parent.Nodes.Count - 1 Then
                    MoveNodeUpDown(False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gives the expense tree the same Ctrl+Up and Ctrl+Down behaviour as the income tree.
    ''' </summary>
    Private Sub trOutcomeGroups_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trOutcomeGroups.KeyUp
        If SelOutcomeNode IsNot Nothing Then
            If e.Control AndAlso e.KeyCode = Keys.Up Then
                If SelOutcomeNode.Index > 0 Then MoveNodeUpDown(True)
            ElseIf e.Control AndAlso e.KeyCode = Keys.Down Then
                If SelOutcomeNode.IsGroup Then
                    If SelOutcomeNode.Index < trOutcomeGroups.Nodes.Count - 1 Then MoveNodeUpDown(False)
                ElseIf SelOutcomeNode.Index < SelOutcomeNode.Parent.Nodes.Count - 1 Then
                    MoveNodeUpDown(False)
                End If
            End If
        End If
    End Sub
End Class
