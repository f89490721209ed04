' Manages how a budget's income and expense codes are assigned to labelled groups, shown as two
' lists of ungrouped codes beside two trees of group labels. GetInOutGroups reads four tables for
' the current budget, and BuildListsAndGroups turns them into list items and tree nodes. The user
' copies codes from a list and pastes them onto a group node in the matching tree, which stores
' each assignment and moves the code into the tree. The user can also rename an editable label or
' remove a code from its group, after which everything is reloaded. HasFocus and SelNode are
' shared by all menu handlers and decide which list or tree an action applies to.
Imports VistaDB.Provider
Public Class frmGroupInOut

    ''' <summary>
    ''' The four tables below are filled together by GetInOutGroups and used as the source for every
    ''' rebuild of the lists and trees.
    ''' </summary>
    Dim tblInOutGroups As DataTable = Nothing
    Dim tblGroupings As DataTable = Nothing
    Dim tblCodes As DataTable = Nothing
    Dim tblCumulators As DataTable = Nothing

    ''' <summary>
    ''' The list or tree that last received focus; the context menu and the copy, paste, edit and
    ''' delete handlers all branch on it.
    ''' </summary>
    Private HasFocus As FocusedControls
    ''' <summary>
    ''' The selection collection taken at copy time; it is used only as a flag that something was
    ''' copied, and GroupCodes sets it back to Nothing once the paste is done.
    ''' </summary>
    Private CopiedItems As ListView.SelectedListViewItemCollection
    ''' <summary>
    ''' A fixed array copy of the copied items, so the paste still sees the same codes after the
    ''' list's selection changes.
    ''' </summary>
    Private CopiedCodes() As ListViewItem
    ''' <summary>
    ''' The current tree node, kept up to date on tree focus and on selection, and the target of
    ''' paste, edit and delete.
    ''' </summary>
    Private SelNode As cGroupNode

    Private Sub frmGroupInOut_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Records this form as the active one before refreshing the button states.
        ActivatedForm = Me
        ButtonStates()

    End Sub

    Private Sub frmGroupInOut_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Turns back on the menu entry that Load turned off, so the form can be opened again only
        ' after this one closes.
        fMain.mnuGroupInOut.Enabled = True
        RemoveForm("fGroupInOut")
        Deactivating()
        fGroupInOut = Nothing
    End Sub

    Private Sub frmGroupInOut_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "Ομαδοποίηση εσόδων - εξόδων"
        Me.MdiParent = fMain
        LoadedForms.Add(Me, "fGroupInOut")
        ' Keeps a second copy of this form from being opened through the menu while it is loaded.
        fMain.mnuGroupInOut.Enabled = False
        HasFocus = FocusedControls.Unkown
        Init()
    End Sub

    Private Sub Init()
        Dim IdGroup As cGroupNode = Nothing
        Dim Group As cGroupNode = Nothing

        ' Both lists show the code and its description in columns, allow several rows to be picked
        ' for one copy, and keep the selection visible after focus moves to a tree.
        lstIncomeCodes.View = View.Details
        lstIncomeCodes.MultiSelect = True
        lstIncomeCodes.GridLines = True
        lstIncomeCodes.FullRowSelect = True
        lstIncomeCodes.HideSelection = False

        lstOutcomeCodes.View = View.Details
        lstOutcomeCodes.MultiSelect = True
        lstOutcomeCodes.GridLines = True
        lstOutcomeCodes.FullRowSelect = True
        lstOutcomeCodes.HideSelection = False


        lstIncomeCodes.Columns.Add("Κωδικός", 120, HorizontalAlignment.Left)
        lstIncomeCodes.Columns.Add("Περιγραφή", 200, HorizontalAlignment.Left)

        lstOutcomeCodes.Columns.Add("Κωδικός", 120, HorizontalAlignment.Left)
        lstOutcomeCodes.Columns.Add("Περιγραφή", 200, HorizontalAlignment.Left)

        GetInOutGroups()

    End Sub

    ''' <summary>
    ''' Loads all four tables for the current budget in one stored-procedure call, then rebuilds the
    ''' lists and trees only if the load worked.
    ''' </summary>
    Private Sub GetInOutGroups()
        Dim p1 As New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)

        Exc = ""
        Try
            ' Empties the shared dataset first, so the fixed table indexes 0 to 3 below refer to
            ' this call's results and not to an earlier fill.
            ClearDataset()

            cmdSP.CommandText = "usp_GetInOutGroups"
            p1.Value = Organization.Budget.IdBudget
            cmdSP.Parameters.Add(p1)

            adGen.SelectCommand = cmdSP

            Conn.Open()
            adGen.Fill(dsGen)

            tblInOutGroups = dsGen.Tables(0)
            tblGroupings = dsGen.Tables(1)
            tblCodes = dsGen.Tables(2)
            tblCumulators = dsGen.Tables(3)

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            ' The command and its parameters are shared, so the parameter is removed even after an
            ' error, leaving the next call free to add its own.
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, vbCritical + vbOKOnly, MSGError)
        Else
            BuildListsAndGroups()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds both lists and both trees from the loaded tables. Each code is either listed as
    ''' ungrouped or shown under the groups it belongs to.
    ''' </summary>
    Private Sub BuildListsAndGroups()
        Dim Code As DataRow = Nothing
        Dim row As DataRow
        Dim Codes() As DataRow

        Dim Grouped As DataRow = Nothing
        Dim Ink As DataRow = Nothing

        Dim cBudgetCode As cBudgetCode = Nothing
        Dim GrpMain As cGroupNode = Nothing
        Dim GrpSub As cGroupNode = Nothing
        Dim ChildCode As cGroupNode = Nothing

        '=======================================

        row = Nothing
        cBudgetCode = Nothing
        GrpMain = Nothing
        GrpSub = Nothing
        ChildCode = Nothing
        Codes = Nothing

        Exc = ""
        Try

            lstIncomeCodes.Items.Clear()
            lstOutcomeCodes.Items.Clear()

            trIncomeLabels.Nodes.Clear()
            trOutcomeLabels.Nodes.Clear()

            ' Adds the parent cumulator's title in front of each code title. For example, a code
            ' titled "Salaries" whose CumulateTo matches one cumulator titled "Staff" becomes
            ' "Staff / Salaries". With zero or several matches the title stays as it is.
            For Each Code In tblCodes.Rows
                Codes = tblCumulators.Select("idDrawingBudget = " & Code("CumulateTo"))
                If Codes.Length = 1 Then Code("Title") = Codes(0)("Title") & " / " & Code("Title")
            Next

            For Each Code In tblCodes.Rows

                ' A code that has any row in tblGroupings goes into a tree and not into a list, so
                ' each code sits in only one of the two places.
                If tblGroupings.Select("idDrawingBudget=" & Code("idDrawingBudget")).Length = 0 Then

                    cBudgetCode = New cBudgetCode()
                    cBudgetCode.IdDrawingBudget = Code("idDrawingBudget")
                    cBudgetCode.IsOutcome = Code("isOutcome")
                    cBudgetCode.BudgetCode = Code("BudgetCode")
                    cBudgetCode.Title = Code("Title")
                    cBudgetCode.Text = Code("BudgetCode")
                    ' The code fills the first column and the title fills the Description column.
                    cBudgetCode.SubItems.Add(Code("Title"))

                    ' The isOutcome flag picks the list, so expense codes go on the right side and
                    ' income codes on the left.
                    If cBudgetCode.IsOutcome = True Then
                        lstOutcomeCodes.Items.Add(cBudgetCode)
                    Else
                        lstIncomeCodes.Items.Add(cBudgetCode)
                    End If

                End If
            Next

            ' Only rows with idParent = 0 start a top-level node. Their direct children are added
            ' below, so the tree shown is at most two label levels deep.
            For Each row In tblInOutGroups.Rows
                If row("idParent") = 0 Then

                    GrpMain = New cGroupNode(row("Label"), row("idGroup"), row("isGroup"), row("isEditable"), row("isOutcome"), False)
                    ' A group node is coloured maroon if editable and navy if not, and gets its
                    ' grouped codes as dark green children. A label that is not a group stays
                    ' black and holds only sub-labels.
                    If GrpMain.IsGroup Then

                        If GrpMain.IsEditable Then
                            GrpMain.ForeColor = Color.Maroon
                        Else
                            GrpMain.ForeColor = Color.Navy
                        End If

                        Codes = tblGroupings.Select("idGroup=" & row("idGroup"))
                        For Each Grouped In Codes
                            ' A grouping row whose code is not present in tblCodes is skipped, so
                            ' no child node is made for it.
                            If tblCodes.Select("idDrawingBudget=" & Grouped("idDrawingBudget")).Length > 0 Then
                                Ink = tblCodes.Select("idDrawingBudget=" & Grouped("idDrawingBudget"))(0)
                                ChildCode = New cGroupNode(Ink("BudgetCode") & ": " & Ink("Title"), Grouped("idDrawingBudget"), False, False, Ink("isOutcome"), True)
                                GrpMain.Nodes.Add(ChildCode)
                                ChildCode.ForeColor = Color.DarkGreen
                            End If
                        Next

                        GrpMain.Expand()

                    Else
                        GrpMain.ForeColor = Color.Black
                    End If


                    ' The For Each takes this array once, so giving Codes a new value inside the
                    ' loop at the sub-group step does not change which sub-rows are walked.
                    Codes = tblInOutGroups.Select("idParent=" & row("idGroup"))
                    For Each Ink In Codes
                        GrpSub = New cGroupNode(Ink("Label"), Ink("idGroup"), Ink("isGroup"), Ink("isEditable"), Ink("isOutcome"), False)
                        If GrpSub.IsGroup Then
                            If GrpSub.IsEditable Then
                                GrpSub.ForeColor = Color.Maroon
                            Else
                                GrpSub.ForeColor = Color.Navy
                            End If

                            Codes = tblGroupings.Select("idGroup=" & Ink("idGroup"))
                            For Each Grouped In Codes
                                If tblCodes.Select("idDrawingBudget=" & Grouped("idDrawingBudget")).Length > 0 Then
                                    Ink = tblCodes.Select("idDrawingBudget=" & Grouped("idDrawingBudget"))(0)
                                    ChildCode = New cGroupNode(Ink("BudgetCode") & ": " & Ink("Title"), Grouped("idDrawingBudget"), False, False, Ink("isOutcome"), True)
                                    GrpSub.Nodes.Add(ChildCode)
                                    ChildCode.ForeColor = Color.DarkGreen
                                End If
                            Next

                            GrpSub.Expand()

                        Else
                            GrpSub.ForeColor = Color.Black
                        End If


                        GrpMain.Nodes.Add(GrpSub)

                    Next

                    GrpMain.Expand()
                    ' The isOutcome flag of the top-level row decides which tree receives the
                    ' whole branch.
                    If GrpMain.IsOutcomeGroup Then
                        trOutcomeLabels.Nodes.Add(GrpMain)
                    Else
                        trIncomeLabels.Nodes.Add(GrpMain)
                    End If
                End If
            Next

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, vbCritical + vbOKOnly, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Stores each copied code under the selected group node through usp_GroupCodes, adds a
    ''' matching child node, and takes the code out of its list. It assumes SelNode is a group,
    ''' which mnuPaste_Click checks.
    ''' </summary>
    Private Sub GroupCodes()
        Dim Item As cBudgetCode = Nothing
        Dim ItmGroup As cGroupNode = Nothing

        ' Asks the user to confirm, with the wording chosen by the focused tree; if the user
        ' answers No, nothing is written.
        If HasFocus = FocusedControls.OutcomeGroupsTree Then
            If MsgBox("Πρόκειται να ομαδοποιήσετε τους κωδικούς εξόδων που αντιγράψατε στην επιλεγμένη ετικέτα ομαδοποίησης εξόδων." & vbCrLf & MSGSure, vbYesNo, MSGActConfirm) = vbNo Then Exit Sub
        ElseIf HasFocus = FocusedControls.IncomeGroupsTree Then
            If MsgBox("Πρόκειται να ομαδοποιήσετε τους κωδικούς εσόδων που αντιγράψατε στην επιλεγμένη ετικέτα ομαδοποίησης εσόδων." & vbCrLf & MSGSure, vbYesNo, MSGActConfirm) = vbNo Then Exit Sub
        End If

        Dim p1 As New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)
        Dim p2 As New VistaDB.Provider.VistaDBParameter("@idDrawingBudget", VistaDB.VistaDBType.Int, 4, 1)
        Dim p3 As New VistaDB.Provider.VistaDBParameter("@idGroup", VistaDB.VistaDBType.Int, 4, 1)

        Item = Nothing
        ItmGroup = Nothing
        Exc = ""

        Try

            p1.Value = Organization.Budget.IdBudget
            p2.Value = 0
            ' The parameters are added once and only the code id changes on each pass. The
            ' selected node's Tag holds the group id.
            p3.Value = SelNode.Tag

            cmdSP.Parameters.AddRange(New VistaDB.Provider.VistaDBParameter() {p1, p2, p3})
            cmdSP.CommandText = "usp_GroupCodes"
            Conn.Open()

            ' The connection stays open for the whole loop, and each code is written and moved one
            ' at a time. If one call fails, the codes already done stay grouped.
            For Each Item In CopiedCodes
                p2.Value = Item.IdDrawingBudget

                cmdSP.ExecuteNonQuery()

                ItmGroup = New cGroupNode(Item.BudgetCode & ": " & Item.Title, Item.IdDrawingBudget, False, False, False, True)
                ItmGroup.ForeColor = Color.DarkGreen
                SelNode.Nodes.Add(ItmGroup)

                If HasFocus = FocusedControls.OutcomeGroupsTree Then
                    lstOutcomeCodes.Items.Remove(Item)
                ElseIf HasFocus = FocusedControls.IncomeGroupsTree Then
                    lstIncomeCodes.Items.Remove(Item)
                End If

            Next

            SelNode.Expand()
            ' Clearing this turns the Paste menu entry off until the next copy, so the same codes
            ' cannot be pasted twice.
            CopiedItems = Nothing


        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, vbCritical + vbOKOnly, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Removes the grouping row that links the selected code node to its parent group. It then
    ''' reloads everything, so the code shows up again in its list.
    ''' </summary>
    Private Sub RemoveGroupedCode()

        Exc = ""
        Try
            Conn.Open()

            If SelNode IsNot Nothing Then
                ' Only a node with a parent can be a grouped code. A top-level label has no
                ' parent, so nothing is deleted for it, although the reload still takes place.
                If SelNode.Parent IsNot Nothing Then

                    cmdTXT.CommandText = "DELETE FROM tblInOutGroups WHERE idDrawingBudget=" &
                        SelNode.Tag & " AND idBudget=" & Organization.Budget.IdBudget & " AND idGroup=" & CType(SelNode.Parent, cGroupNode).Tag

                    cmdTXT.ExecuteNonQuery()
                End If
            End If
            ' The old node is cleared because the rebuild that follows replaces every tree node.
            SelNode = Nothing
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, vbCritical + vbOKOnly, MSGError)
        Else
            GetInOutGroups()
        End If

    End Sub

    ''' <summary>
    ''' Renames the selected label in the database. The new text is trimmed and cut to 50
    ''' characters, so a 60-character entry keeps only its first 50. The tree node itself shows the
    ''' text as the user typed it.
    ''' </summary>
    Private Sub UpdateLabel(ByVal NewLabel As String)
        Dim pLabel As New VistaDB.Provider.VistaDBParameter()

        Exc = ""
        Try

            NewLabel = Trim(NewLabel)

            If NewLabel.Length > 50 Then NewLabel = NewLabel.Substring(0, 50)

            pLabel.ParameterName = "@Label"
            pLabel.Value = NewLabel
            cmdTXT.Parameters.Add(pLabel)

            cmdTXT.CommandText = "UPDATE LookupInOutGroups SET Label=@Label" &
                " WHERE idGroup=" & SelNode.Tag & " AND idBudget=" & Organization.Budget.IdBudget

            Conn.Open()
            cmdTXT.ExecuteNonQuery()

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdTXT.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, vbCritical + vbOKOnly, MSGError)
        End If

    End Sub

    Private Sub lstIncomeCodes_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstIncomeCodes.GotFocus
        HasFocus = FocusedControls.IncomeCodesList
    End Sub

    Private Sub lstOutcomeCodes_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstOutcomeCodes.GotFocus
        HasFocus = FocusedControls.OutcomeCodesList
    End Sub

    Private Sub trIncomeLabels_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles trIncomeLabels.AfterLabelEdit
        Dim Cancel As Boolean = False
        ' The label is Nothing when the user cancels or leaves the text unchanged, and a blank
        ' label is refused as well. In both cases the edit is undone and nothing is saved.
        If e.Label Is Nothing Then
            Cancel = True
            e.CancelEdit = True
        ElseIf Trim(e.Label).Length = 0 Then
            Cancel = True
            e.CancelEdit = True
        End If
        ' Turns label editing off again so that renaming is possible only through the Edit menu.
        trIncomeLabels.LabelEdit = False

        If Cancel = False Then
            UpdateLabel(e.Label)
        End If

    End Sub

    Private Sub trIncomeLabels_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles trIncomeLabels.GotFocus
        HasFocus = FocusedControls.IncomeGroupsTree
        ' Picks up the node that was already selected, because returning focus to a tree does not
        ' raise AfterSelect.
        SelNode = CType(trIncomeLabels.SelectedNode, cGroupNode)
    End Sub

    Private Sub trOutcomeLabels_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles trOutcomeLabels.AfterLabelEdit
        Dim Cancel As Boolean = False
        If e.Label Is Nothing Then
            Cancel = True
            e.CancelEdit = True
        ElseIf Trim(e.Label).Length = 0 Then
            Cancel = True
            e.CancelEdit = True
        End If
        trOutcomeLabels.LabelEdit = False

        If Cancel = False Then
            UpdateLabel(e.Label)
        End If
    End Sub

    Private Sub trOutcomeLabels_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles trOutcomeLabels.GotFocus
        HasFocus = FocusedControls.OutcomeGroupsTree
        SelNode = CType(trOutcomeLabels.SelectedNode, cGroupNode)
    End Sub

    ''' <summary>
    ''' Every entry starts disabled, and all stay disabled when no budget is loaded. After that,
    ''' each entry is turned on according to the focused control and the selected node.
    ''' </summary>
    Private Sub MNU_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening

        Dim Item As cBudgetCode = Nothing

        mnuCopy.Enabled = False
        mnuDelete.Enabled = False
        mnuPaste.Enabled = False
        mnuEdit.Enabled = False

        If Organization.Budget.IdBudget = 0 Then Exit Sub

        Select Case HasFocus
            Case FocusedControls.IncomeCodesList
                mnuCopy.Enabled = True

            Case FocusedControls.OutcomeCodesList
                mnuCopy.Enabled = True

            Case FocusedControls.IncomeGroupsTree
                ' Paste is offered only if at least one copied code belongs to this tree's side
                ' and the selected node is a group. The loop stops at the first code that matches.
                If CopiedItems Is Nothing = False And SelNode Is Nothing = False Then
                    For Each Item In CopiedCodes
                        If Item.IsOutcome = False Then
                            mnuPaste.Enabled = SelNode.IsGroup
                            Exit For
                        End If
                    Next
                End If

                If SelNode Is Nothing = False Then
                    ' Delete applies only to a code node and Edit only to an editable label.
                    mnuDelete.Enabled = SelNode.IsCode()
                    mnuEdit.Enabled = SelNode.IsEditable()
                End If

            Case FocusedControls.OutcomeGroupsTree
                If CopiedItems Is Nothing = False And SelNode Is Nothing = False Then
                    For Each Item In CopiedCodes
                        If Item.IsOutcome Then
                            mnuPaste.Enabled = SelNode.IsGroup
                            Exit For
                        End If
                    Next
                End If

                If SelNode Is Nothing = False Then
                    mnuDelete.Enabled = SelNode.IsCode()
                    mnuEdit.Enabled = SelNode.IsEditable()
                End If

        End Select
    End Sub

    Private Sub trIncomeLabels_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trIncomeLabels.AfterSelect
        SelNode = e.Node
    End Sub

    Private Sub trOutcomeLabels_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trOutcomeLabels.AfterSelect
        SelNode = e.Node
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        Select Case HasFocus
            Case FocusedControls.IncomeCodesList
                ' Only a focused code list gives something to copy. From a tree, CopiedItems keeps
                ' its previous value.
                CopiedItems = lstIncomeCodes.SelectedItems
            Case FocusedControls.OutcomeCodesList
                CopiedItems = lstOutcomeCodes.SelectedItems
        End Select
        If CopiedItems IsNot Nothing Then
            ' The array is resized to the number of selected items and filled from them, which
            ' takes a fixed copy of the current selection.
            ReDim CopiedCodes(CopiedItems.Count - 1)
            CopiedItems.CopyTo(CopiedCodes, 0)
        End If
    End Sub

    Private Sub mnuPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPaste.Click
        ' Paste works only from a tree and only onto a group node; the menu state is checked again
        ' here before grouping.
        If HasFocus = FocusedControls.IncomeGroupsTree = True Or HasFocus = FocusedControls.OutcomeGroupsTree = True Then
            If SelNode Is Nothing = False Then
                If SelNode.IsGroup = True Then
                    GroupCodes()
                End If
            End If
        End If
    End Sub

    Private Sub mnuEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        If SelNode Is Nothing = False Then
            If HasFocus = FocusedControls.IncomeGroupsTree Then
                ' LabelEdit is turned on just for this edit because BeginEdit requires it, and
                ' AfterLabelEdit turns it off again.
                trIncomeLabels.LabelEdit = True
            ElseIf HasFocus = FocusedControls.OutcomeGroupsTree Then
                trOutcomeLabels.LabelEdit = True
            End If
            SelNode.BeginEdit()
        End If
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        If SelNode Is Nothing = False Then
            If HasFocus = FocusedControls.IncomeGroupsTree Then
                ' Both branches run the same removal; only the confirmation text differs, naming
                ' an income or an expense code.
                If MsgBox("Πρόκειται να αφαιρέσετε τον επιλεγμένο κωδικό εσόδου από την ετικέτα ομαδοποίησης." & vbCrLf & "Είσαστε βέβαιοι", vbYesNo, MSGActConfirm) = vbYes Then
                    RemoveGroupedCode()
                End If
            ElseIf HasFocus = FocusedControls.OutcomeGroupsTree Then
                If MsgBox("Πρόκειται να αφαιρέσετε τον επιλεγμένο κωδικό εξόδου από την ετικέτα ομαδοποίησης." & vbCrLf & "Είσαστε βέβαιοι", vbYesNo, MSGActConfirm) = vbYes Then
                    RemoveGroupedCode()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Names the four controls that can hold focus, plus the starting state set before any of them
    ''' is focused.
    ''' </summary>
    Private Enum FocusedControls
        Unkown
        IncomeCodesList
        IncomeGroupsTree
        OutcomeCodesList
        OutcomeGroupsTree
    End Enum
End Class
