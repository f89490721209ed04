' Dialog for adding or editing a payment-order reason, which is a title tied to a budget code. It
' has three modes, chosen by the constructor and the lookup item's Tag: new with a fixed budget
' code, new, or editing the LookupOutcomeTypes row whose ID is the Tag. Each constructor fills the
' budget-code combo through LoadBudgetCodes before Load runs, and Load then sets the window text
' and any existing selection. Codes grouped under a cumulator appear in a second combo, filled
' when the cumulator is picked. On save, FieldsValid runs first; only edits are written here,
' while new reasons just set Saving and close. All queries share Conn, the commands, the adapter,
' the dataset and the Exc string, which each method resets and checks after its Try block.
Imports VistaDB
Imports VistaDB.Provider

Public Class frmOutcomeReason


  Private mUsedInSums As Boolean
  ''' <summary>
  ''' Budget code preselected and locked in Load when the form is built without a lookup item.
  ''' </summary>
  Private mIdDrawingBudget As Integer
  ''' <summary>
  ''' Set True only just before the form closes after a confirmed save; read by the caller through
  ''' Saving.
  ''' </summary>
  Private mSave As Boolean
  ''' <summary>
  ''' Nothing for the fixed-budget mode; otherwise its Tag picks new (Nothing) or edit (record ID),
  ''' and its Text receives the updated title.
  ''' </summary>
  Private mLookupItem As cLookupItem

  ''' <summary>
  ''' Rows from the "codes" result set; CumulateTo is 0 for top-level codes, otherwise it holds the
  ''' ID of the cumulator the code belongs to.
  ''' </summary>
  Private tblBudgetCodes As DataTable
  Private tblCumulators As DataTable
  ''' <summary>
  ''' Row of the record under edit, filled by GetOutcomeType.
  ''' </summary>
  Private OutcomeTypeRow As DataRow = Nothing
  '*'================================================================================
  Private APDReason As String
  ''' <summary>
  ''' While True, cboBudgetCodes_SelectedIndexChanged does nothing, so filling and resetting the
  ''' combo does not rebuild cboChild.
  ''' </summary>
  Private IsPopulating As Boolean
  ''' <summary>
  ''' Edit or new mode; the fields are set before InitializeComponent so Load can read them, and the
  ''' combos exist before LoadBudgetCodes fills them.
  ''' </summary>
  Sub New(ByVal LookupItem As cLookupItem)

    ' This call is required by the Windows Form Designer.
    mLookupItem = LookupItem
    mSave = False
    InitializeComponent()
    LoadBudgetCodes()

  End Sub
  ''' <summary>
  ''' Fixed-budget mode: mLookupItem stays Nothing, and Load selects and locks IdDrawingBudget.
  ''' </summary>
  Sub New(ByVal UsedInSums As Boolean, ByVal IdDrawingBudget As Integer)

    ' This call is required by the Windows Form Designer.
    mUsedInSums = UsedInSums
    mIdDrawingBudget = IdDrawingBudget
    mSave = False
    InitializeComponent()
    LoadBudgetCodes()

  End Sub
  Public ReadOnly Property Saving() As Boolean
    Get
      Return mSave
    End Get
  End Property

  ''' <summary>
  ''' If no combo item matches mIdDrawingBudget, the placeholder from LoadBudgetCodes stays
  ''' selected, and FieldsValid will then reject the save.
  ''' </summary>
  Private Sub frmOutcomeReason_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    If mLookupItem Is Nothing Then
      Me.Text = "Νέα αιτιολογία εντάλματος πληρωμής"
      btnSave.Text = "Καταχώρηση"
      For Each ITM As cComboItem In cboBudgetCodes.Items
        If ITM.ID = mIdDrawingBudget Then
          cboBudgetCodes.SelectedItem = ITM
          cboBudgetCodes.Text = ITM.Text
          Exit For
        End If
      Next
      cboBudgetCodes.Enabled = False
    Else
      If mLookupItem.Tag Is Nothing Then
        Me.Text = "Νέα αιτιολογία εντάλματος πληρωμής"
      Else
        Me.Text = "Επεξεργασία αιτιολογίας εντάλματος πληρωμής"
        GetOutcomeType()
        ' The budget code of an edited reason can be changed only when fOutcome is Nothing.
        cboBudgetCodes.Enabled = fOutcome Is Nothing
      End If
    End If

  End Sub
  ''' <summary>
  ''' Runs the stored procedure once and reads its three result sets by position. Item 0 is a
  ''' placeholder with ID 0, which FieldsValid treats as no choice. Top-level codes follow, sorted
  ''' by title, then the cumulators. Each item's text is built as BudgetCode and Title, e.g. code 10
  ''' and title X give "10: X".
  ''' </summary>
  Private Sub LoadBudgetCodes()

    Dim prmIDBudget As New VistaDBParameter("@idBudget", CType(10, VistaDBType), 4, "1")
    Dim bRow As DataRow = Nothing : Dim bItm As cComboItem = Nothing : Dim aChilds() As DataRow = Nothing
    Dim aReasons() As DataRow = Nothing

    Exc = ""
    Try
      '*'Clear dataset object
      IsPopulating = True
      ClearDataset()
      cboBudgetCodes.Items.Clear()
      cboChild.Items.Clear()
      cboBudgetCodes.Items.Add(New cComboItem("", 0))
      cboChild.Enabled = False

      '*'Add "@idBudget" parameter
      prmIDBudget.Value = Organization.Budget.IdBudget : cmdSP.Parameters.Add(prmIDBudget)
      cmdSP.CommandText = "usp_GetOutcomeLookupsNew" : adGen.SelectCommand = cmdSP

      '*'Open connection with database
      '*'Fill in data set
      '*'Assign data table
      Conn.Open()
      adGen.Fill(dsGen)
      ' The names depend on the procedure returning codes, cumulators and reasons in that order.
      dsGen.Tables(0).TableName = "codes" : dsGen.Tables(1).TableName = "cums" : dsGen.Tables(2).TableName = "reasons"
      tblBudgetCodes = dsGen.Tables("codes") : tblCumulators = dsGen.Tables("cums")
      aReasons = dsGen.Tables("reasons").Select("isForAPD=1")
      If aReasons.Length = 1 Then
        APDReason = aReasons(0)("Title")
      Else
        APDReason = ""
      End If
      '*'Each budget code that does not belong to a cumulator is added
      '*'as an item to the combo box.
      For Each bRow In tblBudgetCodes.Select("CumulateTo=0", "Title ASC")
        bItm = New cComboItem
        bItm.ID = bRow("idDrawingBudget") : bItm.Amount = 0 : bItm.ShowCustomer = bRow("UsedInSums")
        bItm.Text = bRow("BudgetCode") & ": " & bRow("Title") : bItm.IsCumulator = False
        cboBudgetCodes.Items.Add(bItm)
      Next
      '*'Each cumulator is added as an item to the combo box.
      For Each bRow In tblCumulators.Rows
        bItm = New cComboItem
        bItm.ID = bRow("idDrawingBudget")
        bItm.Text = bRow("BudgetCode") & ": " & bRow("Title") : bItm.Amount = 0
        bItm.IsCumulator = True
        cboBudgetCodes.Items.Add(bItm)
      Next
      ' Still inside IsPopulating, so selecting the placeholder does not trigger the child
      ' refresh.
      cboBudgetCodes.SelectedIndex = 0
      IsPopulating = False
    Catch EX As Exception
      Exc = EX.Message
    Finally
      '*'close database connection and remove parameters
      Conn.Close() : cmdSP.Parameters.Clear()
    End Try
    If Exc.Length > 0 Then
      LogError(New StackTrace, Me.Name, Exc, "") : MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
    End If

  End Sub
  ''' <summary>
  ''' Linear search by ID; with no match the current selection is left as it is.
  ''' </summary>
  Private Sub SelectComboItem(ByVal CBO As ComboBox, ByVal ID As Integer)

    For Each cCBOItm As cComboItem In CBO.Items
      If cCBOItm.ID = ID Then
        CBO.SelectedItem = cCBOItm : CBO.Text = cCBOItm.Text : Exit For
      End If
    Next

  End Sub
  ''' <summary>
  ''' Loads the edited record's title and selections; it relies on tblBudgetCodes being filled by
  ''' the constructor. If no row has that ID, Rows(0) throws and the error is logged and shown.
  ''' </summary>
  Private Sub GetOutcomeType()

    Exc = ""
    Try
      ClearDataset()
      btnSave.Text = "Ενημέρωση"
      cmdTXT.CommandText = "SELECT idDrawingBudget,Title FROM LookupOutcomeTypes WHERE ID=" & mLookupItem.Tag
      adGen.SelectCommand = cmdTXT
      '*'Open connection with database
      '*'Fill in data set
      '*'Assign data table
      Conn.Open()
      adGen.Fill(dsGen, "outcometype") : OutcomeTypeRow = dsGen.Tables("outcometype").Rows(0)
      txtTitle.Text = OutcomeTypeRow("Title")
      ' A record whose code has CumulateTo 0 selects that code directly. If, for example, the
      ' stored code 7 has CumulateTo 3, cumulator 3 is selected first, and its change event fills
      ' cboChild, so child 7 can then be found. If the code is not in tblBudgetCodes, both combos
      ' stay unchanged.
      If tblBudgetCodes.Select("idDrawingBudget=" & OutcomeTypeRow("idDrawingBudget")).Length > 0 Then
        If tblBudgetCodes.Select("idDrawingBudget=" & OutcomeTypeRow("idDrawingBudget"))(0)("CumulateTo") = 0 Then
          SelectComboItem(cboBudgetCodes, OutcomeTypeRow("idDrawingBudget"))
        Else
          SelectComboItem(cboBudgetCodes, tblBudgetCodes.Select("idDrawingBudget=" & OutcomeTypeRow("idDrawingBudget"))(0)("CumulateTo"))
          SelectComboItem(cboChild, OutcomeTypeRow("idDrawingBudget"))
        End If
      End If

    Catch EX As Exception
      Exc = EX.Message
    Finally
      '*'close database connection
      Conn.Close()
    End Try
    If Exc.Length > 0 Then
      LogError(New StackTrace, Me.Name, Exc, "") : MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
    End If

  End Sub
  ''' <summary>
  ''' Writes the title and the budget ID: the child's ID when a cumulator is selected, otherwise the
  ''' top-level code's. Single quotes are doubled for the SQL literal, e.g. it's becomes it''s.
  ''' </summary>
  Private Sub UpdateOtcomeType()

    Exc = ""
    Try
      If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
        cmdTXT.CommandText = "UPDATE LookupOutcomeTypes SET Title='" & Trim(txtTitle.Text).Replace("'", "''") & "'," & _
              "idDrawingBudget=" & CType(cboChild.SelectedItem, cComboItem).ID & _
              " WHERE ID=" & mLookupItem.Tag
      Else
        cmdTXT.CommandText = "UPDATE LookupOutcomeTypes SET Title='" & Trim(txtTitle.Text).Replace("'", "''") & "'," & _
              "idDrawingBudget=" & CType(cboBudgetCodes.SelectedItem, cComboItem).ID & _
              " WHERE ID=" & mLookupItem.Tag
      End If
      '*'Open database connection
      '*'Execute command
      Conn.Open()
      cmdTXT.ExecuteNonQuery()
      ' Keeps the caller's lookup item and the fOutcome list in step with the stored title.
      mLookupItem.Text = Trim(txtTitle.Text)
      If fOutcome IsNot Nothing Then fOutcome.UpdateOutcomeType(mLookupItem.Tag, mLookupItem.Text)
    Catch EX As Exception
      Exc = EX.Message
    Finally
      '*'close database connection
      Conn.Close()
    End Try
    If Exc.Length > 0 Then
      LogError(New StackTrace, Me.Name, Exc, "") : MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
    End If

  End Sub
  ''' <summary>
  ''' Both duplicate queries in FieldsValid use this, so they match the ID that UpdateOtcomeType
  ''' stores.
  ''' </summary>
  Private Function SelectedDrawingBudgetId() As Integer

    ' For a cumulator the child's ID is the one stored with the record.
    If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
      Return CType(cboChild.SelectedItem, cComboItem).ID
    End If
    Return CType(cboBudgetCodes.SelectedItem, cComboItem).ID

  End Function
  ''' <summary>
  ''' Collects every failed rule into one message rather than stopping at the first. A failed
  ''' duplicate query sets Exc and shows the error instead of that message, possibly leaving bValid
  ''' True; btnSave_Click then stops on Exc.
  ''' </summary>
  Private Function FieldsValid() As Boolean

    Dim bValid As Boolean = True : Dim ErrorText As String = "" : Dim CanSave As Boolean = False
    Exc = ""
    Dim CNT As Integer = 0
    If CType(cboBudgetCodes.SelectedItem, cComboItem).ID = 0 Then
      bValid = False : ErrorText += "Δεν έχετε επιλέξει κεφάλαιο προϋπολογισμού." & vbCrLf
    ElseIf CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator AndAlso CType(cboChild.SelectedItem, cComboItem).ID = 0 Then
      bValid = False : ErrorText += "Δεν έχετε επιλέξει υποκατηγορία κεφαλαίου προϋπολογισμού." & vbCrLf
    End If
    If Trim(txtTitle.Text).Length = 0 Then
      bValid = False : ErrorText += "Η Αιτιολογία είναι κενή." & vbCrLf
    ElseIf LCase(APDReason).Equals(LCase(Trim(txtTitle.Text))) Then
      bValid = False : ErrorText += "Η Αιτιολογία αυτή είναι δεσμευμένη." & vbCrLf
    Else
      If mLookupItem Is Nothing Then
        ' A True result from OutcomeTypeExists means the title is already used and fails
        ' validation.
        CanSave = fOutcome.OutcomeTypeExists(Trim(txtTitle.Text))
        If CanSave Then bValid = False : ErrorText += "Η Αιτιολογία έχει ήδη καταχωρηθεί." & vbCrLf
      Else
        If mLookupItem.Tag Is Nothing Then
          If Trim(txtTitle.Text).Length > 0 Then
            '*'check if a reason with the same title is already registered  
            Try
              ' A duplicate is the same title under the same stored budget ID, so the same title
              ' under another code is allowed.
              cmdTXT.CommandText = "SELECT COUNT(ID) FROM LookupOutcomeTypes WHERE Title='" & _
                                    Trim(txtTitle.Text).Replace("'", "''") & "' AND " & _
                                    "idDrawingBudget=" & SelectedDrawingBudgetId()
              Conn.Open() : CNT = cmdTXT.ExecuteScalar
            Catch EX As Exception
              Exc = EX.Message
            Finally
              Conn.Close()
            End Try
            '*'if a reason with the same title is already registered 
            '*'then validation fails and message is displayed to user
            If Exc.Length = 0 Then
              If CNT > 0 Then bValid = False : ErrorText += "Η Αιτιολογία έχει ήδη καταχωρηθεί." & vbCrLf
            Else
              LogError(New StackTrace, Me.Name, Exc, "") : MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            End If
          End If
        Else
          If Trim(txtTitle.Text).Length > 0 Then
            Try
              '*'check if a reason with the same title is already registered  
              '*'Only records that are not the one under editting must be checked
              cmdTXT.CommandText = "SELECT COUNT(ID) FROM LookupOutcomeTypes WHERE Title='" & _
                                    Trim(txtTitle.Text).Replace("'", "''") & "' " & _
                                    "AND idDrawingBudget=" & SelectedDrawingBudgetId() & _
                                    " AND ID<>" & mLookupItem.Tag
              Conn.Open() : CNT = cmdTXT.ExecuteScalar
            Catch EX As Exception
              Exc = EX.Message
            Finally
              Conn.Close()
            End Try
            '*'if a reason with the same title is already registered 
            '*'then validation fails and message is displayed to user
            If Exc.Length = 0 Then
              If CNT > 0 Then bValid = False : ErrorText += "Η Αιτιολογία έχει ήδη καταχωρηθεί." & vbCrLf
            Else
              LogError(New StackTrace, Me.Name, Exc, "") : MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            End If
          End If
        End If
      End If
    End If
    If Not bValid AndAlso Exc.Length = 0 Then MsgBox("Η καταχώρηση ακυρώθηκε επειδή" & vbCrLf & ErrorText, MsgBoxStyle.Exclamation, MSGActCancel)
    Return bValid

  End Function
  Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

    If Not FieldsValid() Then Exit Sub
    ' Catches a failed duplicate query, which can leave FieldsValid returning True.
    If Exc.Length = 0 Then
      If mLookupItem Is Nothing Then
        If MsgBox("Θέλετε να καταχωρηθεί η νέα αιτιολογία;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
          mSave = True : Me.Close()
        End If
      Else
        If mLookupItem.Tag Is Nothing Then
          If MsgBox("Θέλετε να καταχωρηθεί η νέα αιτιολογία;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            mSave = True : Me.Close()
          End If
        Else
          If MsgBox("Θέλετε να ενημερωθεί η επιλεγμένη αιτιολογία;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            UpdateOtcomeType()
            ' The form stays open if the update failed, so the user can retry.
            If Exc.Length = 0 Then
              mSave = True : Me.Close()
            End If
          End If
        End If
      End If
    End If

  End Sub
  ''' <summary>
  ''' Rebuilds cboChild for the chosen cumulator: placeholder with ID 0 first, then its children
  ''' sorted by title. The placeholder choice disables cboChild; a top-level code leaves it empty.
  ''' </summary>
  Private Sub cboBudgetCodes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBudgetCodes.SelectedIndexChanged

    If IsPopulating Then Exit Sub
    cboChild.Items.Clear()
    If CType(cboBudgetCodes.SelectedItem, cComboItem).ID > 0 Then
      If CType(cboBudgetCodes.SelectedItem, cComboItem).IsCumulator Then
        Dim PID As cComboItem = CType(cboBudgetCodes.SelectedItem, cComboItem)
        Dim CRW As DataRow = Nothing : Dim CNew As cComboItem = Nothing
        cboChild.Items.Add(New cComboItem("Επιλέξτε υποκατηγορία κεφαλαίου προϋπολογισμού....", 0))
        '*'Load childs into combo box and select the first item as default
        For Each CRW In tblBudgetCodes.Select("CumulateTo=" & PID.ID, "Title ASC")
          CNew = New cComboItem
          CNew.ID = CRW("idDrawingBudget") : CNew.Amount = 0
          CNew.Text = CRW("BudgetCode") & ": " & CRW("Title")
          CNew.Title = CRW("BudgetCode") & ": " & CRW("Title")
          CNew.IsCumulator = False
          cboChild.Items.Add(CNew)
        Next
        cboChild.SelectedIndex = 0 : cboChild.Enabled = True
      End If
    Else
      cboChild.Enabled = False
    End If

  End Sub

End Class
