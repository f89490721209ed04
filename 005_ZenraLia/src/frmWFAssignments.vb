' Lets the user assign budget codes from a filterable list to labor units shown in a tree, switch
' the activity and monitoring flags of those assignments, delete unsent entries, and then send
' everything to a remote workflow service or reset that service. LoadWorkflow fills three tables
' from one stored procedure, and ShowWorkflow turns them into list items and tree nodes. Edits
' write straight to the database and then either patch the tree in place or reload it. HasChanges
' tracks unsent edits and IsUploading marks background work; FormClosing consults both. Upload and
' reset each run on a BackgroundWorker that shares the Exc field with its completion handler, and
' the menu and panels stay disabled until that handler runs.
Imports Globals
Public Class frmWFAssignments

   ''' <summary>
   ''' Lets UpdateProgress call itself again on the UI thread when it is called from a worker
   ''' thread.
   ''' </summary>
   Private Delegate Sub DLGProgress(ByVal MSG As String)
   ''' <summary>
   ''' Lets UpdateTreeNodes call itself again on the UI thread when BGW_DoWork calls it.
   ''' </summary>
   Private Delegate Sub DoUpdateTreeNode()

   ''' <summary>
   ''' Budget codes from the first result set of usp_GetWorkflow. The list, the filter and
   ''' ShowWorkflow's title lookups all read from it. LoadWorkflow(False) keeps the earlier table.
   ''' </summary>
   Private tblCodes As DataTable
   ''' <summary>
   ''' Labor rows, one per top-level tree node, from the second result set.
   ''' </summary>
   Private tblLabors As DataTable
   ''' <summary>
   ''' Assignment rows linking a labor (idLabor) to a budget code (idDrawingBudget), from the third
   ''' result set.
   ''' </summary>
   Private tbllaborItems As DataTable
   ''' <summary>
   ''' The items selected in lstBudgetCodes when Copy was chosen, copied into an array so Paste
   ''' inserts them whatever the list's selection or filter is at paste time.
   ''' </summary>
   Private CopiedCodes() As ListViewItem
   ''' <summary>
   ''' Keys are CStr of a labor node's Tag. Only the presence of a key is checked, so that a reload
   ''' can re-expand the labors that were open before it.
   ''' </summary>
   Private ExpandedNodes As Hashtable
   ''' <summary>
   ''' True while ShowWorkflow builds the tree, so the Expand calls it makes are not recorded again
   ''' by BeforeExpand.
   ''' </summary>
   Private isPopulating As Boolean
   Private PROG As uProgress
   ''' <summary>
   ''' Set by both UploadChanges and ResetWorkFlow and cleared by their completion handlers. While
   ''' it is set, FormClosing asks before closing.
   ''' </summary>
   Private IsUploading As Boolean
   Private ProcessAborted As Boolean
   ''' <summary>
   ''' Reply from the service's ResetWorkFlow call. The completion handler treats "OK", text
   ''' containing "ERROR", "NORESET" and any other value as four separate outcomes.
   ''' </summary>
   Private ResetResponse As String
   ''' <summary>
   ''' Reply from UploadData. The upload counts as successful only when it holds exactly one table
   ''' with one row whose Error column is empty.
   ''' </summary>
   Private DSResponse As DataSet
   ''' <summary>
   ''' Set from the hasChanges columns while loading and by each edit. Delete recomputes it from the
   ''' database, and a successful upload clears it.
   ''' </summary>
   Private HasChanges As Boolean
   ''' <summary>
   ''' Column last used for sorting. SortListItems returns it and gets it back on the next header
   ''' click.
   ''' </summary>
   Private m_SortingColumn As ColumnHeader
   ''' <summary>
   ''' Placeholder shown in gray in the filter box. It is always compared trimmed and lower-cased
   ''' against the box text.
   ''' </summary>
   Private FilterDefault As String = "Για φίλτρο γράψτε εδώ και πατήστε Enter"

   Public Sub New()
      InitializeComponent()
   End Sub

#Region "Form Events"
   Private Sub frmWFAssignments_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
      ' Records this form as the active one and refreshes the button states on every activation.
      ActivatedForm = Me
      ButtonStates()
   End Sub

   Private Sub frmWFAssignments_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
      ' The prompts run only while the global reference to this form is still set.
      If fWFAssignments IsNot Nothing Then
         If IsUploading Then
            ' Answering No cancels the close and leaves the background worker running.
            If MsgBox("Η διαδικασία αποσοτλής δεδομένων δεν έχει ολοκληρωθεί ακόμα." & vbCrLf & "Θέλετε ωστόσο οπωσδήποτε να κλείσετε τη φόρμα αυτή και να διακοπεί η αποστολή;", MsgBoxStyle.YesNo, "Αποστολή δεδομένων σε εξέλιξη") = MsgBoxResult.No Then
               e.Cancel = True
               Exit Sub
            End If
         End If

         If HasChanges Then
            If MsgBox("Υπάρχουν αλλαγές ή/και προσθήκες οι οποίες δεν έχουν αποσταλλεί." & vbCrLf & "Θέλετε ωστόσο οπωσδήποτε να κλείσετε τη φόρμα αυτή;", MsgBoxStyle.YesNo, "Αποστολή δεδομένων σε εξέλιξη") = MsgBoxResult.No Then
               e.Cancel = True
               Exit Sub
            End If
         End If
      End If

      ' Undoes what Load did: unregisters the form and re-enables the main menu entry. Clearing
      ' the global reference then lets that entry open a new instance.
      If LoadedForms.Count > 0 Then RemoveForm("fWFAssignments")
      Deactivating()
      fMain.mnuAssignments.Enabled = True
      fWFAssignments = Nothing
   End Sub

   Private Sub frmWFAssignments_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
      Me.MdiParent = fMain
      Me.Text = "Αναθέσεις εργασιών"
      ' The main menu entry stays disabled while this form is open, so only one instance exists at
      ' a time.
      fMain.mnuAssignments.Enabled = False
      LoadedForms.Add(Me, "fWFAssignments", Nothing, Nothing)

      ' Init must run first, because ShowWorkflow relies on ExpandedNodes and on the list columns
      ' it creates.
      Init()
      LoadWorkflow()
   End Sub


#End Region

#Region "Methods"

   Private Sub Init()

      ExpandedNodes = New Hashtable()
      isPopulating = False

      PROG = New uProgress()
      PROG.Visible = False
      HasChanges = False

      pnlMain.Controls.Add(PROG)
      PROG.BringToFront()
      ' Centers the progress control once. For example, with a panel 800 wide and a control 300
      ' wide, Left = 400 - 150 = 250.
      PROG.Left = ((pnlMain.Width / 2) - (PROG.Width / 2))
      PROG.Top = ((pnlMain.Height / 2) - (PROG.Height / 2))
      lstBudgetCodes.View = View.Details
      lstBudgetCodes.FullRowSelect = True
      lstBudgetCodes.HideSelection = False
      lstBudgetCodes.MultiSelect = True
      lstBudgetCodes.GridLines = True
      txtFilter.Text = FilterDefault
      txtFilter.ForeColor = Color.Gray
      lstBudgetCodes.Columns.Add("Κωδικός", 100, HorizontalAlignment.Left)
      ' The code column takes 100 and the description column fills the list width less 120,
      ' leaving 20 spare.
      lstBudgetCodes.Columns.Add("Περιγραφή", lstBudgetCodes.Width - 120, HorizontalAlignment.Left)

   End Sub

   ''' <summary>
   ''' ClearBudgetCodes=False keeps the list items and tblCodes as they are, so a filtered list
   ''' survives a reload. Paste uses this. The BeginUpdate calls made here are closed either by
   ''' ShowWorkflow or by the error branch below.
   ''' </summary>
   Private Sub LoadWorkflow(Optional ByVal ClearBudgetCodes As Boolean = True)
      Exc = ""
      Try
         If ClearBudgetCodes Then lstBudgetCodes.Items.Clear()
         trAssignments.Nodes.Clear()
         isPopulating = True
         lstBudgetCodes.BeginUpdate()
         trAssignments.BeginUpdate()
         ClearDataset()

         cmdSP.CommandText = "usp_GetWorkFlow"
         adGen.SelectCommand = cmdSP
         Conn.Open()
         ' The result sets are then read by position: 0 for codes, 1 for labors, 2 for
         ' assignments.
         adGen.Fill(dsGen)

         If ClearBudgetCodes Then
            tblCodes = dsGen.Tables(0)
         End If
         tblLabors = dsGen.Tables(1)
         tbllaborItems = dsGen.Tables(2)
         ' The main menu's labor outcomes entry is shown only when at least one labor exists.
         fMain.mnuLaborOutcomes.Visible = tblLabors.Rows.Count > 0
      Catch ex As Exception
         Exc = ex.Message
      Finally
         Conn.Close()
         ' cmdSP is shared by several methods, so its parameters are cleared on every path.
         cmdSP.Parameters.Clear()
      End Try
      ' On failure the tree stays cleared and the update mode is closed here, because ShowWorkflow
      ' is not reached.
      If Exc.Length > 0 Then
         lstBudgetCodes.EndUpdate()
         trAssignments.EndUpdate()
         isPopulating = False
         LogError(New StackTrace, Me.Name, Exc, "")
         MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
      Else
         ShowWorkflow(ClearBudgetCodes)
      End If
   End Sub

   ''' <summary>
   ''' Builds the list (when asked) and the tree. Each labor becomes a bold top node whose children
   ''' are its assignment rows. An assignment is skipped when its idDrawingBudget has no row in
   ''' tblCodes. For example, if labor 7 has items for codes 3 and 9 and tblCodes holds only 3, then
   ''' labor 7 gets one child.
   ''' </summary>
   Private Sub ShowWorkflow(Optional ByVal ClearBudgetCodes As Boolean = True)
      Dim drCode As DataRow = Nothing
      Dim drLaborItem As DataRow = Nothing
      Dim drLaborFil() As DataRow = Nothing
      Dim drLabor As DataRow = Nothing
      Dim CodeItem As ListViewItem = Nothing
      Dim Node As clsLabor = Nothing
      Dim NodeVert As clsLabor = Nothing

      Exc = ""

      Try
         isPopulating = True

         If ClearBudgetCodes Then
            For Each drCode In tblCodes.Rows
               CodeItem = lstBudgetCodes.Items.Add(drCode.Item("BudgetCode"))
               CodeItem.SubItems.Add(drCode.Item("Title"))
               CodeItem.Tag = drCode("idDrawingBudget")
            Next
         End If

         For Each drLabor In tblLabors.Rows
            Node = New clsLabor
            Node.NodeType = clsLabor.NodeTypes.Labor
            Node.Text = drLabor.Item("Title")
            Node.Tag = drLabor.Item("idLabor")
            Node.IsActive = drLabor.Item("isActive")
            Node.Uploaded = drLabor.Item("isUploaded")
            ' HasChanges is only ever set to True here, never cleared, so an earlier True survives
            ' a reload.
            If drLabor.Item("hasChanges") Then HasChanges = True
            drLaborFil = tbllaborItems.Select("idLabor=" & drLabor("idLabor"))
            For Each drLaborItem In drLaborFil
               ' The second Select repeats the first and takes its first match, which supplies the
               ' outcome flag and the label "BudgetCode: Title".
               If tblCodes.Select("idDrawingBudget=" & drLaborItem("idDrawingBudget")).Length > 0 Then
                  drCode = tblCodes.Select("idDrawingBudget=" & drLaborItem("idDrawingBudget"))(0)
                  NodeVert = New clsLabor
                  NodeVert.NodeType = clsLabor.NodeTypes.BudgetCode
                  NodeVert.IsActive = drLaborItem("isActive")
                  NodeVert.Uploaded = drLaborItem("isUploaded")
                  ' A child's Tag is the assignment's idItem, while a labor's Tag is its idLabor.
                  ' Later UPDATE and DELETE statements depend on this split.
                  NodeVert.Tag = drLaborItem("idItem")
                  NodeVert.IdDrawingBudget = drLaborItem("idDrawingBudget")
                  NodeVert.ToMonitor = drLaborItem("toMonitor")
                  NodeVert.IsOutcome = drCode("isOutcome")
                  NodeVert.Text = drCode("BudgetCode") & ": " & drCode("Title")
                  If drLaborItem("hasChanges") Then HasChanges = True
                  Node.Nodes.Add(NodeVert)
               End If
            Next
            trAssignments.Nodes.Add(Node)
            Node.NodeFont = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            ' Reassigning Text after the bold font is set makes the tree recompute the label with
            ' the new font.
            Node.Text = Node.Text
            ' This Expand does not reach ExpandedNodes, because isPopulating is still True.
            If ExpandedNodes(CStr(Node.Tag)) IsNot Nothing Then Node.Expand()
         Next

         ' Closes the BeginUpdate calls opened in LoadWorkflow.
         lstBudgetCodes.EndUpdate()
         trAssignments.EndUpdate()
         isPopulating = False
      Catch ex As Exception
         Exc = ex.Message
      End Try

      If Exc.Length > 0 Then
         lstBudgetCodes.EndUpdate()
         trAssignments.EndUpdate()
         isPopulating = False
         LogError(New StackTrace, Me.Name, Exc, "")
         MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
      End If
   End Sub

   ''' <summary>
   ''' Flips isActive for the selected node. Labor nodes update WorkFlowLabors by idLabor and item
   ''' nodes update WorkFlowItems by idItem, and both set hasChanges=1. For example, an active labor
   ''' with Tag 12 runs "UPDATE WorkFlowLabors SET isActive=0,hasChanges=1 WHERE idLabor=12".
   ''' </summary>
   Private Sub ChangeNodeActivity()
      Dim Node As clsLabor = Nothing

      Exc = ""

      Try
         Node = trAssignments.SelectedNode
         If Node.IsActive Then
            If Node.NodeType = clsLabor.NodeTypes.Labor Then
               cmdTXT.CommandText = "UPDATE WorkFlowLabors SET isActive=0,hasChanges=1 WHERE idLabor=" & Node.Tag
            Else
               cmdTXT.CommandText = "UPDATE WorkFlowItems SET isActive=0,hasChanges=1 WHERE idItem=" & Node.Tag
            End If
         Else
            If Node.NodeType = clsLabor.NodeTypes.Labor Then
               cmdTXT.CommandText = "UPDATE WorkFlowLabors SET isActive=1,hasChanges=1 WHERE idLabor=" & Node.Tag
            Else
               cmdTXT.CommandText = "UPDATE WorkFlowItems SET isActive=1,hasChanges=1 WHERE idItem=" & Node.Tag
            End If
         End If
         Conn.Open()
         cmdTXT.ExecuteNonQuery()

         ' The node's flag changes only after the UPDATE succeeds, so the tree never shows a state
         ' the database lacks.
         Node.IsActive = Not Node.IsActive
         HasChanges = True
      Catch ex As Exception
         Exc = ex.Message
      Finally
         Conn.Close()
      End Try

      If Exc.Length > 0 Then
         LogError(New StackTrace, Me.Name, Exc, "")
         MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
      End If
   End Sub

   ''' <summary>
   ''' Flips toMonitor for an assignment. MNU_Opening enables this only for active budget code nodes
   ''' marked as outcomes, so Tag is always an idItem here.
   ''' </summary>
   Private Sub ChangeMonitoring()
      Dim Node As clsLabor = Nothing

      Exc = ""

      Try
         Node = trAssignments.SelectedNode
         If Node.ToMonitor Then
            cmdTXT.CommandText = "UPDATE WorkFlowItems SET toMonitor=0,hasChanges=1 WHERE idItem=" & Node.Tag
         Else
            cmdTXT.CommandText = "UPDATE WorkFlowItems SET toMonitor=1,hasChanges=1 WHERE idItem=" & Node.Tag
         End If
         Conn.Open()
         cmdTXT.ExecuteNonQuery()

         Node.ToMonitor = Not Node.ToMonitor
         HasChanges = True
      Catch ex As Exception
         Exc = ex.Message
      Finally
         Conn.Close()
      End Try

      If Exc.Length > 0 Then
         LogError(New StackTrace, Me.Name, Exc, "")
         MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
      End If
   End Sub

   ''' <summary>
   ''' Marks every labor and child node as uploaded, matching the finalise UPDATEs that set
   ''' isUploaded=1 on all rows.
   ''' </summary>
   Private Sub UpdateTreeNodes()

      If Me.trAssignments.InvokeRequired Then

         Dim d As New DoUpdateTreeNode(AddressOf UpdateTreeNodes)
         ' Invoke blocks the worker until the UI thread has run the update.
         Me.Invoke(d, New Object() {})

      Else

         Dim ParentNode As clsLabor = Nothing
         Dim ItemNode As clsLabor = Nothing

         For Each ParentNode In trAssignments.Nodes
            For Each ItemNode In ParentNode.Nodes
               ItemNode.Uploaded = True
            Next
            ParentNode.Uploaded = True
         Next

      End If

   End Sub

   ''' <summary>
   ''' Called from the worker threads; it forwards the message to the progress control on the UI
   ''' thread.
   ''' </summary>
   Private Sub UpdateProgress(ByVal MSG As String)
      If PROG.InvokeRequired Then
         Dim d As New DLGProgress(AddressOf UpdateProgress)
         Me.Invoke(d, New Object() {MSG})
      Else
         PROG.Progress = MSG
      End If

   End Sub

   ''' <summary>
   ''' After confirmation, shows the progress control and disables the context menu and both panels
   ''' so nothing can be edited during the run, then starts BGW. BGW_RunWorkerCompleted undoes all
   ''' of this.
   ''' </summary>
   Private Sub UploadChanges()

      If MsgBox("Έχετε επιλέξει την αποστολή όλων των δεδομένων στους χειριστές." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
         Exit Sub
      End If
      PROG.Show()
      PROG.Hint = "Προετοιμασία. Παρακαλώ περιμένετε..."
      PROG.Progress = ""
      IsUploading = True
      MNU.Enabled = False
      pnlMain.Enabled = False
      pnlLeft.Enabled = False
      ProcessAborted = False
      ' Cleared so that a reply from an earlier run cannot be reported as this run's result.
      DSResponse = Nothing
      BGW.RunWorkerAsync()
   End Sub

   Private Sub PasteBudgetCodes()
      Dim CopiedCode As ListViewItem = Nothing
      Dim Node As clsLabor = Nothing
      Dim IntLabor As New VistaDB.Provider.VistaDBParameter("@idLabor", VistaDB.VistaDBType.Int, 4, 1)
      Dim IntCode As New VistaDB.Provider.VistaDBParameter("@idDrawingBudget", VistaDB.VistaDBType.Int, 4, 1)

      Exc = ""

      Try
         Node = trAssignments.SelectedNode
         cmdSP.CommandText = "usp_CreateWFItem"
         cmdSP.Parameters.Add(IntLabor)
         cmdSP.Parameters.Add(IntCode)
         IntLabor.Value = Node.Tag
         Conn.Open()
         ' Inserts happen only for labor nodes. If one call fails, the rows already inserted stay
         ' in the database and no reload takes place.
         If Node.NodeType = clsLabor.NodeTypes.Labor Then
            For Each CopiedCode In CopiedCodes
               IntCode.Value = CopiedCode.Tag
               cmdSP.ExecuteNonQuery()
            Next
         End If
      Catch ex As Exception
         Exc = ex.Message
      Finally
         Conn.Close()
         cmdSP.Parameters.Clear()
      End Try

      If Exc.Length > 0 Then
         LogError(New StackTrace, Me.Name, Exc, "")
         MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
      Else
         LoadWorkflow(False)
      End If
   End Sub

   Private Sub Delete()
      ' Delete is reached from the menu and from the Delete key. Uploaded nodes return at once,
      ' without a message.
      Dim Node As clsLabor = trAssignments.SelectedNode
      Dim foundLabor As Integer = 0
      Dim foundItem As Integer = 0
      Dim foundCnt As Integer = 0

      If Node.Uploaded Then Exit Sub

      ' The confirmation text depends on the node type and, for a labor, on whether it has
      ' children.
      If Node.NodeType = clsLabor.NodeTypes.Labor Then
         If Node.Nodes.Count > 0 Then
            If MsgBox("Πρόκειται να διαγραφεί οριστικά η επιλεγμένη μονάδα και όλα τα κεφάλαια προϋπολογισμού που έχετε αναθέσει!" & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
         Else
            If MsgBox("Πρόκειται να διαγραφεί οριστικά η επιλεγμένη μονάδα!" & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
         End If
      Else
         If MsgBox("Πρόκειται να απομακρυνθεί οριστικά το επιλεγμένο κεφάλαιο προϋπολογισμού!" & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
      End If

      Exc = ""

      Try
         Conn.Open()

         If Node.NodeType = clsLabor.NodeTypes.Labor Then
            ' A labor is removed together with all its assignment rows. The tree is then patched
            ' in place instead of being reloaded.
            cmdTXT.CommandText = "DELETE FROM WorkFlowLabors WHERE idLabor=" & Node.Tag
            cmdTXT.ExecuteNonQuery()
            cmdTXT.CommandText = "DELETE FROM WorkFlowItems WHERE idLabor=" & Node.Tag
            cmdTXT.ExecuteNonQuery()
            ' Forgets the expansion state, because that tag no longer exists.
            If ExpandedNodes(CStr(Node.Tag)) IsNot Nothing Then ExpandedNodes.Remove(CStr(Node.Tag))
            trAssignments.Nodes.Remove(Node)
         Else
            cmdTXT.CommandText = "DELETE FROM WorkFlowItems WHERE idItem=" & Node.Tag
            cmdTXT.ExecuteNonQuery()
            Dim ParentNode As clsLabor = CType(Node.Parent, clsLabor)
            ParentNode.Nodes.Remove(Node)
         End If

         ' Recomputes HasChanges from the database, because the deleted rows may have been the
         ' only changed ones. For example, deleting the single changed item leaves both counts at
         ' 0, so HasChanges becomes False.
         cmdTXT.CommandText = "SELECT COUNT(idLabor) FROM WorkFlowLabors WHERE hasChanges=1"
         foundLabor = cmdTXT.ExecuteScalar
         cmdTXT.CommandText = "SELECT COUNT(idItem) FROM WorkFlowItems WHERE hasChanges=1"
         foundItem = cmdTXT.ExecuteScalar
         HasChanges = foundItem > 0 Or foundLabor > 0

         ' Counts labors plus their items. Items exist only under labors, so the total is above
         ' zero exactly when a labor remains. For example, 2 labors and 3 items give 5.
         For Each Node In trAssignments.Nodes
            foundCnt += 1
            For Each LaborItem As clsLabor In Node.Nodes
               foundCnt += 1
            Next
         Next
         fMain.mnuLaborOutcomes.Visible = foundCnt > 0

      Catch ex As Exception
         Exc = ex.Message
      Finally
         Conn.Close()
      End Try

      If Exc.Length > 0 Then
         LogError(New StackTrace, Me.Name, Exc, "")
         MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
      End If

   End Sub

   ''' <summary>
   ''' Reads the selected labor's row and puts a multi-line text on the clipboard: the labor name,
   ''' the representative, the organization's access code and tax number, and the labor's Code and
   ''' PSW.
   ''' </summary>
   Private Sub CopyLoginDetails()
      Dim dr As DataRow
      Dim Node As clsLabor = Nothing
      dr = Nothing
      Dim str As String = ""

      Exc = ""

      Try
         Node = trAssignments.SelectedNode
         ' The clipboard is emptied first, so after a failure it holds nothing instead of older
         ' text.
         Clipboard.Clear()

         ClearDataset()
         cmdTXT.CommandText = "SELECT * FROM WorkFlowLabors WHERE idLabor=" & Node.Tag
         ' adGen now points at cmdTXT. Other methods assign SelectCommand again before they fill.
         adGen.SelectCommand = cmdTXT
         Conn.Open()
         adGen.Fill(dsGen, "labor")
         ' Rows(0) throws when no labor matches, and the error is reported below.
         dr = dsGen.Tables("labor").Rows(0)

         str = "Μονάδα: " & Node.Text & vbCrLf
         str &= "Εκπρόσωπος: " & dr("Representative") & vbCrLf
         str &= "Κωδικός οργανισμού: " & Organization.WFAccessCode & vbCrLf
         str &= "Α.Φ.Μ. οργανισμού: " & Organization.AFM & vbCrLf
         str &= "Αναγνωριστικό μονάδας: " & dr("Code") & vbCrLf
         str &= "Συνθηματικό: " & dr("PSW")

         Clipboard.SetText(str)
      Catch ex As Exception
         Exc = ex.Message
      Finally
         Conn.Close()
      End Try

      If Exc.Length > 0 Then
         LogError(New StackTrace, Me.Name, Exc, "")
         MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
      Else
         MsgBox("Τα στοιχεία σύνδεσης της επιλεγμένης μονάδας έχουν αντιγραφεί στο πρόχειρο.", MsgBoxStyle.Information, "Αντιγραφή στο πρόχειρο")
      End If


   End Sub

   ''' <summary>
   ''' Disables every item, then enables items by focus. List focus allows only Copy. Tree focus
   ''' enables items by node type and by the admin or edit-data rights.
   ''' </summary>
   Private Sub MNU_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MNU.Opening
      Dim Node As clsLabor = Nothing

      mnuCopy.Enabled = False
      mnuDelete.Enabled = False
      mnuEdit.Enabled = False
      mnuEnDis.Enabled = False
      mnuToMonitor.Enabled = False
      mnuNew.Enabled = False
      mnuPaste.Enabled = False
      mnuSendChanges.Enabled = False
      mnuResetWorkFlow.Enabled = False
      mnuCopyLogin.Enabled = False

      ' This base value stands when neither control is focused; tree focus replaces it below.
      mnuSendChanges.Enabled = Organization.Budget.IsActive

      If lstBudgetCodes.Focused Then
         mnuCopy.Enabled = lstBudgetCodes.SelectedItems.Count > 0
      ElseIf trAssignments.Focused Then
         mnuNew.Enabled = LoggedUser.IsAdmin Or LoggedUser.EditData
         mnuSendChanges.Enabled = trAssignments.Nodes.Count > 0
         mnuResetWorkFlow.Enabled = trAssignments.Nodes.Count > 0 And (LoggedUser.IsAdmin Or LoggedUser.EditData)
         If trAssignments.SelectedNode IsNot Nothing Then
            Node = trAssignments.SelectedNode

            mnuCopyLogin.Enabled = Node.NodeType = clsLabor.NodeTypes.Labor
            mnuEdit.Enabled = Node.NodeType = clsLabor.NodeTypes.Labor And (LoggedUser.IsAdmin Or LoggedUser.EditData)
            mnuEnDis.Enabled = LoggedUser.IsAdmin Or LoggedUser.EditData
            mnuToMonitor.Enabled = Node.NodeType = clsLabor.NodeTypes.BudgetCode And Node.IsOutcome And (LoggedUser.IsAdmin Or LoggedUser.EditData)
            ' Paste also needs a prior Copy, because CopiedCodes starts as Nothing.
            mnuPaste.Enabled = (CopiedCodes IsNot Nothing) And Node.NodeType = clsLabor.NodeTypes.Labor And (LoggedUser.IsAdmin Or LoggedUser.EditData)
            mnuDelete.Enabled = (Not Node.Uploaded) And (LoggedUser.IsAdmin Or LoggedUser.EditData)

            ' For inactive nodes monitoring is disabled, and the toggle reads as its opposite
            ' action.
            If Node.IsActive Then
               mnuEnDis.Text = "Απενεργοποίηση"
               If Node.ToMonitor Then
                  mnuToMonitor.Text = "Διακοπή παρακολούθησης"
               Else
                  mnuToMonitor.Text = "Προς παρακολούθηση"
               End If
            Else
               mnuToMonitor.Enabled = False
               mnuEnDis.Text = "Ενεργοποίηση"
            End If
         End If
      End If
   End Sub

   Public Sub CreateNew()
      ' Zero opens the labor editor for a new labor. A full reload follows only when the editor
      ' reports ActionDone.
      fWFLabor = New frmWFLabor(0)
      fWFLabor.StartPosition = FormStartPosition.CenterScreen
      fWFLabor.ShowDialog()
      If fWFLabor.ActionDone Then
         HasChanges = True
         LoadWorkflow(True)
      End If
      fWFLabor = Nothing
   End Sub

#End Region

#Region "Assignments Menu"

   Private Sub mnuNew_Click(sender As System.Object, e As System.EventArgs) Handles mnuNew.Click
      CreateNew()
   End Sub

   Private Sub mnuEdit_Click(sender As System.Object, e As System.EventArgs) Handles mnuEdit.Click
      ' mnuEdit is enabled only for labor nodes, so this Tag is an idLabor.
      fWFLabor = New frmWFLabor(trAssignments.SelectedNode.Tag)
      fWFLabor.StartPosition = FormStartPosition.CenterScreen
      fWFLabor.ShowDialog()
      If fWFLabor.ActionDone Then
         HasChanges = True
         LoadWorkflow(True)
      End If
      fWFLabor = Nothing
   End Sub

   Private Sub mnuCopy_Click(sender As System.Object, e As System.EventArgs) Handles mnuCopy.Click
      CopiedCodes = Nothing
      ' Copy is enabled only when at least one item is selected, so the upper bound is never below
      ' 0. For example, 2 selected items give indexes 0 and 1.
      ReDim CopiedCodes(lstBudgetCodes.SelectedItems.Count - 1)
      ' The array holds the item objects themselves, so their Tag values stay readable after a
      ' filter refill clears the list.
      lstBudgetCodes.SelectedItems.CopyTo(CopiedCodes, 0)
   End Sub

   Private Sub mnuPaste_Click(sender As System.Object, e As System.EventArgs) Handles mnuPaste.Click
      PasteBudgetCodes()
   End Sub

   Private Sub mnuToMonitor_Click(sender As System.Object, e As System.EventArgs) Handles mnuToMonitor.Click
      ChangeMonitoring()
   End Sub

   Private Sub mnuDelete_Click(sender As System.Object, e As System.EventArgs) Handles mnuDelete.Click
      Delete()
   End Sub

   Private Sub mnuSendChanges_Click(sender As System.Object, e As System.EventArgs) Handles mnuSendChanges.Click
      UploadChanges()
   End Sub

   Private Sub mnuEnDis_Click(sender As System.Object, e As System.EventArgs) Handles mnuEnDis.Click
      ChangeNodeActivity()
   End Sub

   Private Sub trAssignments_BeforeCollapse(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles trAssignments.BeforeCollapse
      If isPopulating Then Exit Sub
      Dim Node As clsLabor = CType(e.Node, clsLabor)
      ' Keeps ExpandedNodes in step with what the user collapses, so a reload keeps it collapsed.
      If ExpandedNodes(CStr(Node.Tag)) IsNot Nothing Then ExpandedNodes.Remove(CStr(Node.Tag))
   End Sub

   Private Sub trAssignments_BeforeExpand(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles trAssignments.BeforeExpand
      If isPopulating Then Exit Sub
      Dim Node As clsLabor = CType(e.Node, clsLabor)
      ' The check before Add avoids a duplicate key exception in the Hashtable.
      If ExpandedNodes(CStr(Node.Tag)) Is Nothing Then ExpandedNodes.Add(CStr(Node.Tag), Node)
   End Sub

   Private Sub trAssignments_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trAssignments.KeyUp
      If trAssignments.SelectedNode IsNot Nothing Then
         ' The key path repeats the rights check that MNU_Opening applies to the menu item.
         If e.KeyCode = Keys.Delete And (LoggedUser.IsAdmin Or LoggedUser.EditData) Then
            Delete()
         End If
      End If
   End Sub

#End Region

#Region "Reset function"

   ''' <summary>
   ''' Same setup as UploadChanges, but its confirmations happen in mnuResetWorkFlow_Click.
   ''' ResetResponse is cleared so the completion handler never sees an earlier reply.
   ''' </summary>
   Private Sub ResetWorkFlow()
      PROG.Show()
      PROG.Hint = "Προετοιμασία. Παρακαλώ περιμένετε..."
      PROG.Progress = ""
      ResetResponse = ""
      IsUploading = True
      MNU.Enabled = False
      pnlMain.Enabled = False
      pnlLeft.Enabled = False
      ProcessAborted = False
      DSResponse = Nothing
      BGWReset.RunWorkerAsync()
   End Sub

   ''' <summary>
   ''' Runs on the worker thread, so UI access goes only through UpdateProgress and UpdateTreeNodes.
   ''' There are three phases: collect, send, finalise. Each runs only while the shared Exc is still
   ''' empty, finalise also needs a good service reply, and RunWorkerCompleted reads Exc to report
   ''' the result.
   ''' </summary>
   Private Sub BGW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGW.DoWork
      Dim ds As DataSet = Nothing
      Dim dr As DataRow
      Dim ErrCode As Integer = 0
      dr = Nothing

      Exc = ""

      Try
         UpdateProgress("Συλλογή δεδομένων...")
         ' Each pause keeps a progress message on screen for at least half a second.
         System.Threading.Thread.Sleep(500)
         ds = New DataSet()
         cmdSP.CommandText = "usp_GetDataForUpload"
         adGen.SelectCommand = cmdSP
         Conn.Open()
         adGen.Fill(ds)

         ' Result sets are named by position, so usp_GetDataForUpload must return at least nine
         ' tables in this order. Otherwise the exception ends up in Exc and nothing is sent.
         ds.Tables(0).TableName = "Labors"
         ds.Tables(1).TableName = "LaborItems"
         ds.Tables(2).TableName = "Budgets"
         ds.Tables(3).TableName = "BudgetDrawing"
         ds.Tables(4).TableName = "BudgetCodes"
         ds.Tables(5).TableName = "Suppliers"
         ds.Tables(6).TableName = "SupplierCategories"
         ds.Tables(7).TableName = "OutcomeTypes"
         ds.Tables(8).TableName = "InvoiceTypes"

         ' Adds a tenth table holding one row of organization details, all ten columns strings,
         ' built in memory from the Organization object.
         ds.Tables.Add("Organization")
         ds.Tables("Organization").Columns.Add("Title", Type.GetType("System.String"))
         ds.Tables("Organization").Columns.Add("Address", Type.GetType("System.String"))
         ds.Tables("Organization").Columns.Add("City", Type.GetType("System.String"))
         ds.Tables("Organization").Columns.Add("AFM", Type.GetType("System.String"))
         ds.Tables("Organization").Columns.Add("DOY", Type.GetType("System.String"))
         ds.Tables("Organization").Columns.Add("Phone", Type.GetType("System.String"))
         ds.Tables("Organization").Columns.Add("Fax", Type.GetType("System.String"))
         ds.Tables("Organization").Columns.Add("Email", Type.GetType("System.String"))
         ds.Tables("Organization").Columns.Add("WebSite", Type.GetType("System.String"))
         ds.Tables("Organization").Columns.Add("WFAccessCode", Type.GetType("System.String"))

         dr = ds.Tables("Organization").NewRow
         dr("Title") = Organization.Title
         dr("Address") = Organization.Address
         dr("City") = Organization.City
         dr("AFM") = Organization.AFM
         dr("DOY") = Organization.DOY
         dr("Phone") = Organization.Phone
         dr("Fax") = Organization.Fax
         dr("Email") = Organization.Email
         dr("WebSite") = Organization.WebSite
         dr("WFAccessCode") = Organization.WFAccessCode

         ds.Tables("Organization").Rows.Add(dr)
         UpdateProgress("Τα δεδομένα ανακτήθηκαν με επιτυχία.")
         System.Threading.Thread.Sleep(500)
      Catch ex As Exception
         Exc = ex.Message
      Finally
         Conn.Close()
         cmdSP.Parameters.Clear()
      End Try

      If Exc.Length = 0 Then
         Try
            UpdateProgress("Σύνδεση με ηλεκτρονική υπηρεσία...")
            System.Threading.Thread.Sleep(500)
            CreateWFService()
            ErrCode = WFSercice.Ping
            ' If Ping does not match, nothing is sent and DSResponse stays Nothing. The completion
            ' handler then reports the "Response = Nothing" message.
            If ErrCode = clsSettings.Pingresponse Then
               UpdateProgress("Η υπηρεσία λειτουργεί κανονικά.")
               System.Threading.Thread.Sleep(500)
               UpdateProgress("Αποστολή δεδομένων...")
               DSResponse = WFSercice.UploadData(ds, Organization.WFAccessCode, WFPassword)
               UpdateProgress("Αποστολή δεδομένων ολοκληρώθηκε.")
               System.Threading.Thread.Sleep(500)
            End If
         Catch ex As Exception
            Exc = ex.Message
         End Try
      End If

      ' Applies the same tests as the completion handler, so local flags change only for a reply
      ' that handler will report as successful.
      If Exc.Length = 0 AndAlso DSResponse IsNot Nothing AndAlso DSResponse.Tables.Count = 1 AndAlso DSResponse.Tables(0).Rows.Count = 1 AndAlso CStr(DSResponse.Tables(0).Rows(0).Item("Error")).Length = 0 Then
         Try
            UpdateProgress("Οριστικοποίηση...")
            System.Threading.Thread.Sleep(500)
            Conn.Open()
            ' Every row is marked as uploaded with no changes, not only the rows that changed.
            cmdTXT.CommandText = "UPDATE WorkFlowLabors SET isUploaded=1,hasChanges=0"
            cmdTXT.ExecuteNonQuery()
            cmdTXT.CommandText = "UPDATE WorkFlowItems SET isUploaded=1,hasChanges=0"
            cmdTXT.ExecuteNonQuery()
            ' The tree is updated before HasChanges is cleared, so the nodes match the rows just
            ' updated.
            UpdateTreeNodes()
            HasChanges = False
            UpdateProgress("Οι εργασίες ολοκηλρώθηκαν.")
            System.Threading.Thread.Sleep(500)
         Catch ex As Exception
            Exc = ex.Message
         Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
         End Try
      End If

   End Sub

   ''' <summary>
   ''' Runs on the UI thread after DoWork. It restores the controls first, then checks Exc, then
   ''' walks the reply level by level, and each missing level gets its own message.
   ''' </summary>
   Private Sub BGW_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW.RunWorkerCompleted
      PROG.Hide()
      IsUploading = False
      MNU.Enabled = True
      pnlMain.Enabled = True
      pnlLeft.Enabled = True
      ProcessAborted = False

      If Exc.Length = 0 Then
         If DSResponse IsNot Nothing Then
            If DSResponse.Tables.Count = 1 Then
               If DSResponse.Tables(0).Rows.Count = 1 Then
                  ' A non-empty Error means finalise was skipped in DoWork; the text is logged and
                  ' shown.
                  If CStr(DSResponse.Tables(0).Rows(0).Item("Error")).Length > 0 Then
                     LogError(New StackTrace, Me.Name, DSResponse.Tables(0).Rows(0).Item("Error"), "")
                     MsgBox(CStr(DSResponse.Tables(0).Rows(0).Item("Error")), MsgBoxStyle.Exclamation, MSGError)
                  Else
                     MsgBox("Η αποστολή των δεδομένων ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
                  End If
               Else
                  MsgBox("Η ηλεκτρονική υπηρεσία δεν αποκρίθηκε (RespTableRows = Nothing).", MsgBoxStyle.Exclamation, "Αποτυχία")
               End If
            Else
               MsgBox("Η ηλεκτρονική υπηρεσία δεν αποκρίθηκε (ResponseTables = Nothing).", MsgBoxStyle.Exclamation, "Αποτυχία")
            End If
         Else
            MsgBox("Η ηλεκτρονική υπηρεσία δεν αποκρίθηκε (Response = Nothing).", MsgBoxStyle.Exclamation, "Αποτυχία")
         End If
      Else
         LogError(New StackTrace, Me.Name, Exc, "")
         MsgBox(Exc, MsgBoxStyle.Exclamation, MSGError)
      End If


   End Sub


   ''' <summary>
   ''' Runs on a worker thread. Local LaborOutcomes rows are deleted only when Ping matches and
   ''' ResetWorkFlow returns "OK". Conn is opened
   ''' even when Ping does not match, so the Finally close always has an open connection to close.
   ''' </summary>
   Private Sub BGWReset_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGWReset.DoWork
      Dim ErrCode As Integer = 0
      Exc = ""
      Try
         UpdateProgress("Σύνδεση με ηλεκτρονική υπηρεσία...")
         System.Threading.Thread.Sleep(500)
         CreateWFService()
         ErrCode = WFSercice.Ping
         Conn.Open()
         If ErrCode = clsSettings.Pingresponse Then
            UpdateProgress("Η υπηρεσία λειτουργεί κανονικά.")
            System.Threading.Thread.Sleep(500)
            UpdateProgress("Επαναφορά ηλεκτρονικής υπηρεσίας...")
            ResetResponse = WFSercice.ResetWorkFlow(Organization.AFM, Organization.WFAccessCode, WFPassword)
            System.Threading.Thread.Sleep(500)
            If ResetResponse.Equals("OK") Then
               cmdTXT.CommandText = "DELETE FROM LaborOutcomes"
               cmdTXT.ExecuteNonQuery()
            End If
         End If
      Catch ex As Exception
         Exc = ex.Message
      Finally
         Conn.Close()
      End Try
   End Sub

   ''' <summary>
   ''' When Ping does not match, ResetResponse stays empty and Exc stays empty, so the last branch
   ''' runs and shows the invalid response message with no reply text.
   ''' </summary>
   Private Sub BGWReset_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGWReset.RunWorkerCompleted
      PROG.Hide()
      IsUploading = False
      MNU.Enabled = True
      pnlMain.Enabled = True
      pnlLeft.Enabled = True
      ProcessAborted = False

      If Exc.Length = 0 Then
         If ResetResponse.Equals("OK") Then
            ' After a successful reset, the send and receive form is refreshed if it is open.
            If fWFSendReceive IsNot Nothing Then fWFSendReceive.SearchItems(False)
            MsgBox("Η επαναφοράς ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
         ElseIf ResetResponse.IndexOf("ERROR") >= 0 Then
            MsgBox("Η υπηρεσία αποκρίθηκε με σφάλμα." & vbCrLf & ResetResponse & vbCrLf & Exc, MsgBoxStyle.Exclamation, "Αποτυχία")
         ElseIf ResetResponse.Equals("NORESET") Then
            MsgBox("Η υπηρεσία δεν βρήκε κινήσεις ή/και αναθέσεις προς επαναφορά που να αντιστοιχούν στον οργανισμό σας!", MsgBoxStyle.Exclamation, "Αποτυχία")
         Else
            MsgBox("Η απόκριση της υπηρεσίας δεν είναι έγκυρη." & vbCrLf & ResetResponse, MsgBoxStyle.Exclamation, "Αποτυχία")
         End If
      Else
         MsgBox("Συνέβη σφάλμα κατά την απόπειρα επαναφοράς" & vbCrLf & Exc, MsgBoxStyle.Exclamation, "Σφάλμα")
      End If
   End Sub


#End Region

#Region "Filtering"

   Private Sub lstBudgetCodes_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles lstBudgetCodes.ColumnClick
      ' The column returned becomes the reference for the next click.
      m_SortingColumn = SortListItems(lstBudgetCodes, m_SortingColumn, e)
   End Sub

   Private Sub txtFilter_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFilter.Enter
      ' Entering the box clears the placeholder, in any letter case, so the user types into an
      ' empty box.
      If Trim(LCase(txtFilter.Text)).Equals(LCase(FilterDefault)) Then
         txtFilter.Text = ""
         txtFilter.ForeColor = Color.Black
      End If
   End Sub

   Private Sub txtFilter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilter.Leave
      ' Leaving an empty box puts the gray placeholder back.
      If Trim(txtFilter.Text).Length = 0 Then
         txtFilter.Text = FilterDefault
         txtFilter.ForeColor = Color.Gray
         RefillCodesList()
      ElseIf Trim(LCase(txtFilter.Text)).Equals(LCase(FilterDefault)) Then
         txtFilter.ForeColor = Color.Gray
      End If
   End Sub

   ''' <summary>
   ''' Rebuilds the list from tblCodes and never queries the database. The placeholder leaves the
   ''' list as it is, an empty box shows every code, and other text matches anywhere in Title.
   ''' Single quotes are doubled, so "road's" becomes "Title LIKE '%road''s%'".
   ''' </summary>
   Private Sub RefillCodesList()
      If Trim(LCase(txtFilter.Text)).Equals(LCase(FilterDefault)) Then Exit Sub

      Dim drCodes() As DataRow = Nothing
      Dim drCode As DataRow = Nothing
      Dim CodeItem As ListViewItem = Nothing

      Exc = ""

      Try
         ' CopiedCodes is unaffected by this Clear, so a copy made before filtering can still be
         ' pasted.
         lstBudgetCodes.Items.Clear()
         lstBudgetCodes.BeginUpdate()
         If Trim(txtFilter.Text).Length = 0 Then
            drCodes = tblCodes.Select("")
            For Each drCode In drCodes
               CodeItem = lstBudgetCodes.Items.Add(drCode.Item("BudgetCode"))
               CodeItem.SubItems.Add(drCode.Item("Title"))
               CodeItem.Tag = drCode("idDrawingBudget")
            Next
         ElseIf Not Trim(LCase(txtFilter.Text)).Equals(LCase(FilterDefault)) Then
            drCodes = tblCodes.Select("Title LIKE '%" & Trim(txtFilter.Text).Replace("'", "''") & "%'")
            For Each drCode In drCodes
               CodeItem = lstBudgetCodes.Items.Add(drCode.Item("BudgetCode"))
               CodeItem.SubItems.Add(drCode.Item("Title"))
               CodeItem.Tag = drCode("idDrawingBudget")
            Next
         End If
         lstBudgetCodes.EndUpdate()
      Catch ex As Exception
         Exc = ex.Message
      End Try

      If Exc.Length > 0 Then
         lstBudgetCodes.EndUpdate()
         MsgBox(Exc, MsgBoxStyle.Exclamation, "ΣΦΑΛΜΑ!")
      End If
   End Sub

   Private Sub txtFilter_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFilter.KeyUp
      ' Keys.Enter and Keys.Return have the same value, so either test matches the Enter key.
      If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
         RefillCodesList()
      End If
   End Sub


#End Region

   Private Sub mnuResetWorkFlow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuResetWorkFlow.Click
      ' The reset needs two Yes answers in a row before ResetWorkFlow starts the background job.
      If MsgBox("Πρόκειται να διαγραφούν όλες οι κινήσεις και αναθέσεις εργασιών από την ηλεκτρονική υπηρεσία. " & _
                " Θα διαγραφούν επίσης όλες οι παραληφθείσες δαπάνες." & _
                " Η ενέργεια αυτή συνήθως εκτελείται για την επαναφορά του συστήματος στην αρχική του κατάσταση. " & _
                " Μετά την επαναφορά θα πρέπει να διαγράψετε ή να ακυρώσετε όλα τα εντάλματα που δημιουργήσατε για δαπάνες που παραλάβατε από τις μονάδες." & vbCrLf & vbCrLf & "Να πραγματοποιηθεί η επαναφορά;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
         If MsgBox("Είσαστε απολύτως σήγουροι;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            ResetWorkFlow()
         End If
      End If

   End Sub

   Private Sub mnuCopyLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopyLogin.Click
      CopyLoginDetails()
   End Sub

End Class
