' Drives an MDI child window for entering, editing and printing cash receipts kept in a VistaDB
' database; its visible inputs and money grid are built at run time from the receipt template
' chosen in the combo box. Init registers a fixed pool of text, date and checkbox controls in
' Fields and prepares reusable parameters. Choosing a template runs LoadTemplate, which shows and
' stacks only the controls the template lists and fills MoneyValues with one row per amount field.
' Save validates through FieldsValid, writes the receipt header with usp_SaveReceipt and then its
' income records, while LoadReceipt runs the reverse path for an existing receipt. The
' IsPopulating flag lets the event handlers ignore changes made by code, and each database step
' opens the shared Conn and closes it again in its own Finally block.
Imports VistaDB
Imports VistaDB.Provider

Public Class frmReceipt
    ''' <summary>
    ''' CreateNew or Edit. It decides whether Save inserts or updates, whether FieldsValid compares
    ''' dates with earlier receipts, and whether SetReceiptCancelled has any effect.
    ''' </summary>
    Private mFormState As FormStates
    ' Populating controls flag
    Private IsPopulating As Boolean
    ' Selected receipt id
    Private mIdReceipt As Long
    ' A list with the receipt entry's (input textboxes, dates, checkboxes)
    Private Fields As Hashtable
    ''' <summary>
    ''' Keyed AMT001 to AMT016, which must match the FieldName of each MoneyValues row in Save.
    ''' These objects are built once and added to cmdSP again on every save, which works because
    ''' Save clears cmdSP.Parameters in its Finally block.
    ''' </summary>
    Private MoneyParams As Hashtable
    ''' <summary>
    ''' The keys of these three tables match the Fields keys (TXT001–TXT005, DAT001–DAT003,
    ''' BOL001–BOL003), so Save can find a control's parameter from the control's own key.
    ''' </summary>
    Private TEXTParams As Hashtable
    Private DATParams As Hashtable
    Private BOLParams As Hashtable
    ' THe receipt's amount dataset
    Private DSMoneyValues As dsReceipValues
    ' The receipt's amount datatable
    Private MoneyValues As DataTable
    ''' <summary>
    ''' Holds the row count returned by usp_GetReceiptTemplates, inactive templates included,
    ''' although only active ones appear in the combo box.
    ''' </summary>
    Private mTemplatesCount As Integer
    ' The receipt fields.
    Private ReceiptFields As DataTable
    ''' <summary>
    ''' Set by SetMember or LoadReceipt and reset to Nothing by Clear. FieldsValid refuses to save
    ''' while it is Nothing, so Save can read IdMember without a check.
    ''' </summary>
    Private Member As cMember
    ''' <summary>
    ''' PrevDate receives the latest DateReceipt already stored for the template's group; NextDate
    ''' is set to Nothing before both are passed to CompareDates.
    ''' </summary>
    Private PrevDate As Object
    Private NextDate As Object
    ' The currently selected template's group
    Private TemplateGroup As Integer
    ' The currently selected template is createdfor a member or a friend.
    Private ForMembers As Boolean
    ' The object that is used for euro currency conversions
    Private EuroConvert As New clsAmoutText
    ' Greek letter suffixes for the parts of a receipt number
    Private ReceiptParts() As String = {"α", "β", "γ", "δ", "ε", "στ", "ζ", "η", "θ", "ι", "ια", "ιβ", "ιγ", "ιδ", "ιε", "ιστ"}

    ''' <summary>
    ''' Stays 0 if the template query in Init fails, because it is assigned near the end of Init's
    ''' Try block.
    ''' </summary>
    Public ReadOnly Property TemplatesCount() As Integer
        Get
            Return mTemplatesCount
        End Get
    End Property

#Region "Form load & initialization"
    ''' <summary>
    ''' Init runs here, before the Load event, so the combo box and parameter tables already exist
    ''' when Load calls LoadReceipt. IdReceipt only matters when FormState is not CreateNew.
    ''' </summary>
    Public Sub New(ByVal FormState As FormStates, Optional ByVal IdReceipt As Integer = 0)
        mFormState = FormState
        mIdReceipt = IdReceipt
        mTemplatesCount = 0
        ' Αυτή η κλήση απαιτείται από το Σχεδιαστή.
        InitializeComponent()
        ' Προσθέστε την αρχικοποιήση στον κώδικα μετά την κλήση InitializeComponent() .
        Init()
    End Sub

    ''' <summary>
    ''' Records this form as ActivatedForm before ButtonStates is called.
    ''' </summary>
    Private Sub frmReceipt_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Reverses what Load did: re-enables the menu item, removes the "fReceipt" entry when
    ''' LoadedForms has any entries, and sets the global fReceipt to Nothing.
    ''' </summary>
    Private Sub frmReceipt_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        fMain.mnuReceipt.Enabled = True
        If LoadedForms.Count > 0 Then
            RemoveForm("fReceipt")
        End If
        Deactivating()
        fReceipt = Nothing

    End Sub

    ''' <summary>
    ''' Ctrl+N and Ctrl+S act only while the matching toolbar button is enabled. Saving is also
    ''' blocked while lblCancelled is shown, in line with LoadReceipt disabling btnSave for
    ''' cancelled receipts.
    ''' </summary>
    Private Sub frmReceipt_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.Control AndAlso e.KeyCode = Keys.N Then
            If fMain.btnNew.Enabled Then
                CreateNew()
            End If
        ElseIf Not lblCancelled.Visible AndAlso e.Control AndAlso e.KeyCode = Keys.S Then
            If fMain.btnSave.Enabled Then
                Save()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Registers the form under "fReceipt", the key FormClosing removes. The receipt menu item
    ''' stays disabled until FormClosing re-enables it. In Edit state the stored receipt is loaded
    ''' here, after Init has built the template list.
    ''' </summary>
    Private Sub frmReceipt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MdiParent = fMain
        fMain.mnuReceipt.Enabled = False
        LoadedForms.Add(Me, "fReceipt")
        cboTemplates.Enabled = True
        DateReceipt.Enabled = True
        grdMoneyFields.Enabled = True
        lblCancelled.Visible = False

        If mFormState = FormStates.CreateNew Then
            Me.Text = "Απόδειξη είσπραξης (νέα καταχώρηση)"
        Else
            LoadReceipt(mIdReceipt)
        End If
    End Sub

    ''' <summary>
    ''' Order matters: Fields must be filled before ShrinkForm walks it, and the parameter tables
    ''' must exist before any Save.
    ''' </summary>
    Private Sub Init()
        Dim RowTZ As DataRow = Nothing
        Dim i As Integer = 0
        Dim sFieldName As String = ""
        ' Errors follow the same pattern in every method: the message is kept in Exc and logged
        ' and shown only after Finally has closed the connection.
        Exc = ""
        Try
            TemplateGroup = 0
            btnMembers.Enabled = False
            ForMembers = True
            ' Stays True while the combo box is filled, so setting SelectedIndex to 0 below does
            ' not start LoadTemplate.
            IsPopulating = True
            Fields = New Hashtable
            MoneyParams = New Hashtable
            TEXTParams = New Hashtable
            DATParams = New Hashtable
            BOLParams = New Hashtable
            ' Tag holds the "required" flag that FieldsValid reads with CBool; it is False until
            ' LoadTemplate copies isRequired into it.
            TXT001.Tag = False
            TXT002.Tag = False
            TXT003.Tag = False
            TXT004.Tag = False
            TXT005.Tag = False
            Fields.Add("TXT001", TXT001)
            Fields.Add("TXT002", TXT002)
            Fields.Add("TXT003", TXT003)
            Fields.Add("TXT004", TXT004)
            Fields.Add("TXT005", TXT005)
            Fields.Add("DAT001", DAT001)
            Fields.Add("DAT002", DAT002)
            Fields.Add("DAT003", DAT003)
            Fields.Add("BOL001", BOL001)
            Fields.Add("BOL002", BOL002)
            Fields.Add("BOL003", BOL003)
            Fields.Add("LBTXT001", LBTXT001)
            Fields.Add("LBTXT002", LBTXT002)
            Fields.Add("LBTXT003", LBTXT003)
            Fields.Add("LBTXT004", LBTXT004)
            Fields.Add("LBTXT005", LBTXT005)
            Fields.Add("LBDAT001", LBDAT001)
            Fields.Add("LBDAT002", LBDAT002)
            Fields.Add("LBDAT003", LBDAT003)
            ' PadLeft builds three-digit names, e.g. i = 7 gives "AMT007".
            For i = 1 To 16
                sFieldName = "AMT" & i.ToString.PadLeft(3, "0")
                MoneyParams.Add(sFieldName, New VistaDBParameter("@" & sFieldName, VistaDBType.Money))
            Next
            ' The "TXT00" & i form works only for one-digit i, so the names run from TXT001 to
            ' TXT005.
            For i = 1 To 5
                TEXTParams.Add("TXT00" & i.ToString, New VistaDBParameter("@TXT00" & i.ToString, VistaDBType.NVarChar, 100, 1))
            Next
            For i = 1 To 3
                DATParams.Add("DAT00" & i.ToString, New VistaDBParameter("@DAT00" & i.ToString, VistaDBType.DateTime))
                BOLParams.Add("BOL00" & i.ToString, New VistaDBParameter("@BOL00" & i.ToString, VistaDBType.Bit, 1, 1))
            Next
            ShrinkForm()
            '-----------------------------------------------------------------
            ' Fill templates combo box
            '-----------------------------------------------------------------
            cboTemplates.Items.Clear()
            lblMember.Text = ""
            ClearDataset()
            cmdSP.CommandText = "usp_GetReceiptTemplates"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen, "templates")
            ' The blank item with ID 0 at index 0 means "no template"; LoadTemplate, Clear and
            ' FieldsValid all treat ID 0 or index 0 this way.
            cboTemplates.Items.Add(New cComboItem("", 0))
            For Each RowTZ In dsGen.Tables("templates").Rows
                ' Only active templates are listed. The shown text is MainTitle and SubTitle
                ' joined by a space, and Save later uses it as the receipt title prefix.
                If CBool(RowTZ.Item("isActive")) Then
                    cboTemplates.Items.Add(New cComboItem(RowTZ.Item("MainTitle") & " " & RowTZ.Item("SubTitle"), CInt(RowTZ.Item("idTemplate"))))
                End If
            Next
            cboTemplates.SelectedIndex = 0
            ' When the budget year is not the current year, the date defaults to the last day of
            ' the budget year: budget year Y gives "31/12/Y". Turning that string into a date
            ' depends on the current culture reading it as day/month/year.
            If Organization.Budget.BudgetYear <> Date.Now.Year Then
                DateReceipt.Value = "31/12/" & Organization.Budget.BudgetYear
            End If
            mTemplatesCount = dsGen.Tables("templates").Rows.Count
            IsPopulating = False
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' cmdSP is shared, so its parameters are cleared here, even after a failure, to keep
            ' them from carrying over to the next command.
            cmdSP.Parameters.Clear()
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to its no-template layout: each dynamic control is hidden and moved to the
    ''' first row, and the form is shortened.
    ''' </summary>
    Private Sub ShrinkForm()
        ' Inputs go to top 108 and labels to 111, three units lower so captions line up with their
        ' inputs. All values are multiplied by DPIFactor; with DPIFactor 1 the form height becomes
        ' 150.
        For Each sFieldName As String In Fields.Keys
            If sFieldName.IndexOf("TXT") = 0 Then
                '----------------------------------------
                ' Text Boxes
                '----------------------------------------
                DirectCast(Fields(sFieldName), TextBox).Top = 108 * DPIFactor
                DirectCast(Fields(sFieldName), TextBox).Visible = False
            ElseIf sFieldName.IndexOf("DAT") = 0 Then
                '----------------------------------------
                ' DatePickers
                '----------------------------------------
                DirectCast(Fields(sFieldName), DateTimePicker).Top = 108 * DPIFactor
                DirectCast(Fields(sFieldName), DateTimePicker).Visible = False
            ElseIf sFieldName.IndexOf("BOL") = 0 Then
                '----------------------------------------
                ' CheckBoxes
                '----------------------------------------
                DirectCast(Fields(sFieldName), CheckBox).Top = 108 * DPIFactor
                DirectCast(Fields(sFieldName), CheckBox).Visible = False
            ElseIf sFieldName.IndexOf("LB") = 0 Then
                '----------------------------------------
                ' Labels
                '----------------------------------------
                DirectCast(Fields(sFieldName), Label).Top = 111 * DPIFactor
                DirectCast(Fields(sFieldName), Label).Visible = False
            End If
        Next
        ' Sets the grid and sum-label positions to fixed values and hides them; LoadTemplate moves
        ' them again below the stacked fields.
        grdMoneyFields.Top = 108 * DPIFactor
        lblSumLabel.Top = 414 * DPIFactor
        lblSumary.Top = 410 * DPIFactor
        Me.Height = 150 * DPIFactor
        lblCancelled.Top = lblSumary.Top
        grdMoneyFields.Visible = False
        lblSumary.Visible = False
        lblSumLabel.Visible = False
    End Sub

#End Region
    ''' <summary>
    ''' Prepares the form for the next entry. The receipt date and the template are kept when their
    ''' "persist" checkboxes are ticked.
    ''' </summary>
    Private Sub Clear()
        For Each sFieldName As String In Fields.Keys
            If sFieldName.IndexOf("TXT") = 0 Then
                '----------------------------------------
                ' Text Boxes
                '----------------------------------------
                DirectCast(Fields(sFieldName), TextBox).Text = ""
            ElseIf sFieldName.IndexOf("DAT") = 0 Then
                '----------------------------------------
                ' DatePickers
                '----------------------------------------
                If Organization.Budget.BudgetYear <> Date.Now.Year Then
                    ' Same default as the receipt date. The picker is then unchecked, and Save
                    ' sends only checked date pickers.
                    DirectCast(Fields(sFieldName), DateTimePicker).Value = "31/12/" & Organization.Budget.BudgetYear
                Else
                    DirectCast(Fields(sFieldName), DateTimePicker).Value = Date.Now.ToString(FormatDateSimple)
                End If
                DirectCast(Fields(sFieldName), DateTimePicker).Checked = False
            ElseIf sFieldName.IndexOf("BOL") = 0 Then
                '----------------------------------------
                ' CheckBoxes
                '----------------------------------------
                DirectCast(Fields(sFieldName), CheckBox).Checked = False
            End If
        Next
        lblCancelled.Visible = False
        lblMember.Text = ""
        ' Clearing Member makes FieldsValid demand a new member or friend before the next save.
        Member = Nothing
        '-----------------------------------------------------------------
        ' Reset the receipt date unless it is persisted.
        '-----------------------------------------------------------------
        If Not chkPersistDate.Checked Then
            If Date.Now.Year <> Organization.Budget.BudgetYear Then
                DateReceipt.Value = "31/12/" & Organization.Budget.BudgetYear
            Else
                DateReceipt.Value = Date.Now
            End If
        End If
        '-----------------------------------------------------------------
        ' Reset the template unless it is persisted.
        '-----------------------------------------------------------------
        If Not chkPersistTemplate.Checked Then
            ' When the index changes, SelectedIndexChanged runs LoadTemplate with ID 0, which
            ' calls ShrinkForm. TemplateGroup and ForMembers go back to their Init values.
            cboTemplates.SelectedIndex = 0
            TemplateGroup = 0
            ForMembers = True
        End If

        '-----------------------------------------------------------------
        ' Reload money fields
        '-----------------------------------------------------------------
        If MoneyValues IsNot Nothing Then
            ' Amounts go back to the template defaults, matched by idDrawingBudget. A row with
            ' idDrawingBudget 7 takes defaultValue 20 when exactly one template field has 7; no
            ' match or a duplicate sets 0.
            Dim rowTZ As DataRow
            For Each rowTZ In MoneyValues.Rows
                If ReceiptFields IsNot Nothing Then
                    If ReceiptFields.Select("idDrawingBudget=" & rowTZ.Item("idDrawingBudget")).Length = 1 Then
                        rowTZ.Item("Amount") = ReceiptFields.Select("idDrawingBudget=" & rowTZ.Item("idDrawingBudget"))(0).Item("defaultValue")
                    Else
                        rowTZ.Item("Amount") = 0.0
                    End If
                Else
                    rowTZ.Item("Amount") = 0.0
                End If
            Next
            ' The total is recomputed here because the amounts above are changed directly in the
            ' table.
            lblSumary.Text = CDec(MoneyValues.Compute("SUM (Amount)", "")).ToString("C")
        Else
            lblSumary.Text = Decimal.Zero.ToString("C")
        End If
        
        '-----------------------------------------------------------------
        ' Adjust "members" button.
        '-----------------------------------------------------------------
        btnMembers.Enabled = CType(cboTemplates.SelectedItem, cComboItem).ID > 0
    End Sub

    ''' <summary>
    ''' Called by Ctrl+N and after a successful save of a new receipt; it turns an edit session back
    ''' into a blank new entry.
    ''' </summary>
    Public Sub CreateNew()
        Exc = ""
        Try
            mFormState = FormStates.CreateNew
            mIdReceipt = 0
            Me.Text = "Απόδειξη είσπραξης (νέα καταχώρηση)"
            ' Re-enables the controls that LoadReceipt locks for an existing receipt.
            cboTemplates.Enabled = True
            DateReceipt.Enabled = True
            grdMoneyFields.Enabled = True
            Me.Clear()
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

#Region "Saving"
    ''' <summary>
    ''' Collects every validation failure into one numbered message rather than stopping at the
    ''' first. It opens Conn for the date query and returns False on any failure or exception.
    ''' </summary>
    Private Function FieldsValid() As Boolean
        Dim Result As Boolean = True
        Dim ExtMess As String = ""
        Dim PosRec As Integer = 0
        Dim txtBox As TextBox = Nothing
        Dim LabelTxt As Label = Nothing
        Dim CompareDateResult As clsCompareResult = Nothing
        Dim rowTZ As DataRow = Nothing
        Dim hasIncome As Boolean = False
        Dim IdGroup As New VistaDBParameter("@idGroup", VistaDBType.Int, 4, 1)
        Exc = ""
        Try
            'Άνοιγμα της σύνδεσης στη Βάση Δεδομένων.
            Conn.Open()
            '--------------------------------------------
            ' Έλεγχος: Ύπαρξη Υποδείγματος
            '--------------------------------------------
            If MoneyValues Is Nothing Then
                ' Exit Try skips every later check because they read MoneyValues; Finally still
                ' closes the connection.
                Result = False
                PosRec += 1
                ExtMess &= PosRec & ". " & "Δεν έχετε επιλέξει υπόδειγμα." & vbNewLine
                Exit Try
                '--------------------------------------------
                ' Έλεγχος: Ημερομηνία εντός οικονομικής χρήσης
                '--------------------------------------------
            ElseIf Organization.Budget.BudgetYear <> DateReceipt.Value.Year Then
                ' The receipt date must fall inside the budget year, e.g. the last day of year Y
                ' is accepted only while the budget year is Y.
                Result = False
                PosRec += 1
                ExtMess &= PosRec & ". " & "Η ημερομηνία της απόδειξης είναι εκτός οικονομικής χρήσης (" & Organization.Budget.BudgetYear & ")." & vbNewLine
            End If
            '--------------------------------------------
            ' Έλεγχος: Ημερομηνία καταχώρησης απόδειξης
            '--------------------------------------------
            If cboTemplates.SelectedIndex = 0 Then
                ' This repeats the "no template" message when the blank combo item is selected,
                ' even if MoneyValues still holds rows from an earlier template.
                Result = False
                PosRec += 1
                ExtMess &= PosRec & ". " & "Δεν έχετε επιλέξει υπόδειγμα." & vbNewLine
            ElseIf mFormState = FormStates.CreateNew Then
                ' Only new receipts are checked: the newest receipt date in the same template
                ' group becomes PrevDate, and CompareDates decides whether the new date is
                ' allowed, returning its own message on failure.
                cmdTXT.CommandText = "SELECT MAX(DateReceipt) FROM tblReceipts WHERE idGroup=@idGroup"
                IdGroup.Value = TemplateGroup
                cmdTXT.Parameters.Add(IdGroup)
                PrevDate = cmdTXT.ExecuteScalar
                cmdTXT.Parameters.Clear()
                NextDate = Nothing
                CompareDateResult = CompareDates(DateReceipt.Value, PrevDate, NextDate, mFormState, Purposes.RECEIPT)
                If Not CompareDateResult.Result Then
                    Result = False
                    PosRec += 1
                    ExtMess &= PosRec & ". " & CompareDateResult.Message
                End If
            End If
            '--------------------------------------------
            ' Έλεγχος: Ύπαρξη Μέλους
            '--------------------------------------------
            If Member Is Nothing Then
                ' The message names a member or a friend depending on ForMembers, matching the
                ' index window btnMembers opens.
                Result = False
                PosRec += 1
                If ForMembers Then
                    ExtMess &= PosRec & ". " & "Δεν έχετε επιλέξει μέλος." & vbNewLine
                Else
                    ExtMess &= PosRec & ". " & "Δεν έχετε επιλέξει φίλο." & vbNewLine
                End If
            End If
            '--------------------------------------------
            ' Έλεγχος: Υποχρεωτικά πεδία
            '--------------------------------------------
            For Each FieldName As String In Fields.Keys
                ' Only visible, required text boxes are checked, and whitespace counts as empty,
                ' so "   " fails. The label found under "LB" plus the name supplies the field
                ' title, e.g. LBTXT002 for TXT002.
                If FieldName.IndexOf("TXT") = 0 Then
                    txtBox = DirectCast(Fields(FieldName), TextBox)
                    LabelTxt = Fields("LB" & txtBox.Name)
                    If txtBox.Visible AndAlso CBool(txtBox.Tag) Then
                        If Trim(txtBox.Text).Length = 0 Then
                            Result = False
                            PosRec += 1
                            ExtMess &= PosRec & ". " & "Το πεδίο """ & LabelTxt.Text & """ είναι κενό." & vbNewLine
                        End If
                    End If
                End If
            Next
            '-----------------------------------------------------------
            ' Έλεγχος: Τουλάχιστον ένα ποσό πρέπει να είναι θετικό.
            '-----------------------------------------------------------
            For Each rowTZ In MoneyValues.Rows
                ' At least one amount must be positive; the loop stops at the first one found.
                If rowTZ.Item("Amount") > 0 Then
                    hasIncome = True
                    Exit For
                End If
            Next
            ' Negative and oversized amounts are looked for only when some amount is positive, so
            ' an all-zero or all-negative grid produces this single message.
            If Not hasIncome Then
                Result = False
                PosRec += 1
                ExtMess &= PosRec & ". " & "Τουλάχιστον ένα χρηματικό ποσό πρέπει να είναι μεγαλύτερο από μηδέν." & vbNewLine
            Else
                '------------------------------------------------
                ' Έλεγχος: Τα υπόλοιπα ποσά δεν πρέπει να είναι
                ' αρνητικά ή υπερβολικά μεγάλα.
                '------------------------------------------------
                For Each rowTZ In MoneyValues.Rows
                    If rowTZ.Item("Amount") < 0 Then
                        Result = False
                        PosRec += 1
                        ExtMess &= PosRec & ". " & "Το χρηματικό ποσό για την αιτιολογία """ & rowTZ.Item("label") & """ είναι αρνητικό." & vbNewLine
                    End If
                Next
                For Each rowTZ In MoneyValues.Rows
                    ' The upper limit is 999,999,999; 1,000,000,000 is rejected for that row,
                    ' named by its label.
                    If rowTZ.Item("Amount") > 999999999 Then
                        Result = False
                        PosRec += 1
                        ExtMess &= PosRec & ". " & "Το χρηματικό ποσό για την αιτιολογία """ & rowTZ.Item("label") & """ είναι υπερβολικά μεγάλο." & vbNewLine
                    End If
                Next
            End If
        Catch ex As Exception
            'Αποθήκευση του Μηνύματος Λάθους
            Exc = ex.Message
            ' An exception also makes the result False, so Save stops.
            Result = False
        Finally
            'Κλείσιμο της Σύνδεσης στη Βάση Δεδομένων.
            cmdTXT.Parameters.Clear()
            Conn.Close()
        End Try
        ' An exception gets a critical error box. Otherwise the collected list is shown, with
        ' items numbered by PosRec, e.g. "1. ..." then "2. ...".
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        ElseIf Not Result Then
            MsgBox("Η καταχώρηση της απόδειξης είσπραξης ακυρώθηκε επειδή" & vbNewLine & ExtMess, MsgBoxStyle.Exclamation, MSGActCancel)
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Has an effect only in Edit state: it shows the cancelled label and disables saving, the same
    ''' result LoadReceipt produces for a receipt stored as cancelled.
    ''' </summary>
    Public Sub SetReceiptCancelled()
        If mFormState = FormStates.Edit Then
            lblCancelled.Visible = True
            fMain.btnSave.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Validates, asks for confirmation, saves the header through usp_SaveReceipt, and then writes
    ''' income records per amount row: inserts for a new receipt, updates for an existing one.
    ''' Nothing is written if validation fails or the user answers No.
    ''' </summary>
    Public Sub Save()
        If Not FieldsValid() Then
            Exit Sub
        End If
        If mFormState = FormStates.CreateNew Then
            If MsgBox("Πρόκειται να καταχωρήσετε μία νέα απόδειξη είσπραξης." & vbNewLine & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                Exit Sub
            End If
        Else
            If MsgBox("Πρόκειται να τροποποιήσετε τα στοιχεία της επιλεγμένης απόδειξης είσπραξης." & vbNewLine & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        '-------------------------------------------------------------
        ' Parameters declaration
        '-------------------------------------------------------------
        Dim sFieldName As String = ""
        Dim txtBox As TextBox = Nothing
        Dim dtpDate As DateTimePicker = Nothing
        Dim boolBox As CheckBox = Nothing
        Dim rowTZ As DataRow = Nothing
        Dim idReceiptTz As Integer = 0
        Dim idReceiptNum As Integer = 0
        ' IdMember and IdMember_Inc_Doc share the name "@idMember", but they belong to different
        ' parameter sets, with cmdSP cleared in between.
        Dim IdReceipt As New VistaDBParameter("@idReceipt", VistaDBType.Int, 4, 1)
        Dim IdMember As New VistaDBParameter("@idMember", VistaDBType.Int, 4, 1)
        Dim IdTemplate As New VistaDBParameter("@idTemplate", VistaDBType.Int, 4, 1)
        Dim ForMember As New VistaDBParameter("@forMembers", VistaDBType.Bit, 1, 1)
        Dim IdDrawingBudget As New VistaDBParameter("@idDrawingBudget", VistaDBType.Int, 4, 1)
        Dim IdIncomeType As New VistaDBParameter("@idIncomeType", VistaDBType.Int, 4, 1)
        Dim RecitpTemplateField As New VistaDBParameter("@ReceptField", VistaDBType.VarChar, 10, 1)
        Dim IdBudget As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        Dim IdMember_Inc_Doc As New VistaDBParameter("@idMember", VistaDBType.Int, 4, 1)
        Dim Amount As New VistaDBParameter("@Amount", VistaDBType.Money)
        Dim IdUser As New VistaDBParameter("@idUser", VistaDBType.Int, 4, 1)
        Dim IncomeText As New VistaDBParameter("@AmountText", VistaDBType.NVarChar, 150, 1)
        Dim ReceiptTitle As New VistaDBParameter("@Receipt", VistaDBType.NVarChar, 100, 1)
        Dim Description As New VistaDBParameter("@Comments", VistaDBType.NVarChar, 100, 1)
        Dim DateIncome As New VistaDBParameter("@DateIncome", VistaDBType.DateTime)
        Dim DateVal As New VistaDBParameter("@DateReceipt", VistaDBType.DateTime)
        Dim AmountValue As New VistaDBParameter("@AmountValue", VistaDBType.Money)
        Dim IdReceiptValue As New VistaDBParameter("@idReceiptValue", VistaDBType.Int, 4, 1)
        Dim AmountText As String = ""
        Dim x As Integer = 0
        Dim i As Integer = 0
        Dim ReceiptTz As String = ""
        Dim cValue As New clsAmoutText

        Exc = ""
        Try
            '--------------------------------------------------
            ' 1. Set Parameters
            '--------------------------------------------------
            ClearDataset()
            IdBudget.Value = Organization.Budget.IdBudget
            IdReceipt.Value = mIdReceipt
            ' FieldsValid has already made sure Member is set.
            IdMember.Value = Member.IdMember
            IdTemplate.Value = CType(cboTemplates.SelectedItem, cComboItem).ID
            ' The date is sent as a string in FormatDateSimple, not as the picker's DateTime.
            DateVal.Value = DateReceipt.Value.ToString(FormatDateSimple)
            ForMember.Value = ToByte(ForMembers)
            '--------------------------------------------------
            ' Loop through fields
            '--------------------------------------------------
            With cmdSP.Parameters
                ' The fixed header parameters come first; the template-dependent ones are appended
                ' below.
                .AddRange(New VistaDBParameter() {IdReceipt, IdMember, IdTemplate, DateVal, IdBudget, ForMember})
                For Each sFieldName In Fields.Keys
                    If sFieldName.IndexOf("TXT") = 0 Then
                        '----------------------------------------
                        ' Text Boxes
                        '----------------------------------------
                        txtBox = DirectCast(Fields(sFieldName), TextBox)
                        ' Only controls shown by the current template are sent. Hidden text boxes,
                        ' unchecked or hidden dates, and hidden checkboxes add no parameter at
                        ' all.
                        If txtBox.Visible Then
                            TEXTParams(sFieldName).Value = Trim(txtBox.Text)
                            cmdSP.Parameters.Add(TEXTParams(sFieldName))
                        End If
                    ElseIf sFieldName.IndexOf("DAT") = 0 Then
                        '----------------------------------------
                        ' DatePickers
                        '----------------------------------------
                        dtpDate = DirectCast(Fields(sFieldName), DateTimePicker)
                        If dtpDate.Visible AndAlso dtpDate.Checked Then
                            DATParams(sFieldName).Value = dtpDate.Value
                            cmdSP.Parameters.Add(DATParams(sFieldName))
                        End If
                    ElseIf sFieldName.IndexOf("BOL") = 0 Then
                        '----------------------------------------
                        ' CheckBoxes
                        '----------------------------------------
                        boolBox = DirectCast(Fields(sFieldName), CheckBox)
                        If boolBox.Visible Then
                            ' ToByte turns the checkbox state into the value of the Bit parameter.
                            BOLParams(sFieldName).Value = ToByte(boolBox.Checked)
                            cmdSP.Parameters.Add(BOLParams(sFieldName))
                        End If
                    End If
                Next
                ' Every money row is sent, zero amounts included, under the parameter named after
                ' its FieldName.
                For Each rowTZ In MoneyValues.Rows
                    MoneyParams(rowTZ.Item("FieldName")).Value = rowTZ.Item("Amount")
                    cmdSP.Parameters.Add(MoneyParams(rowTZ.Item("FieldName")))
                Next
            End With

            '--------------------------------------------------
            ' 2. Save receipt defaults
            '--------------------------------------------------
            cmdSP.CommandText = "usp_SaveReceipt"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            ' The procedure returns the receipt's id and its number; only the first row is read,
            ' and both values are used for logging, income titles and printing.
            adGen.Fill(dsGen, "receipt")
            idReceiptTz = CInt(dsGen.Tables("receipt").Rows(0).Item("idReceipt"))
            idReceiptNum = CInt(dsGen.Tables("receipt").Rows(0).Item("ReceiptNum"))

            '--------------------------------------------------
            ' 2.1. Log action
            '--------------------------------------------------
            If mFormState = FormStates.CreateNew Then
                ' Example log text: "ΑΠΟΔΕΙΞΗ 57, <date>, <total>", where the total is lblSumary's
                ' formatted text.
                LogUserAction(UserActions.RECEIPT_NEW, "ΑΠΟΔΕΙΞΗ " & idReceiptNum & ", " & DateReceipt.Value.ToString(FormatDateSimple) & ", " & lblSumary.Text)
            Else
                LogUserAction(UserActions.RECEIPT_UPDATE, "ΑΠΟΔΕΙΞΗ " & idReceiptNum & ", " & DateReceipt.Value.ToString(FormatDateSimple) & ", " & lblSumary.Text)
            End If
            ' The next parameter set reuses @idReceipt, @idMember and @forMembers, so the header's
            ' parameters must be removed first.
            cmdSP.Parameters.Clear()

            '--------------------------------------------------
            ' 3. Save receipt Income
            '--------------------------------------------------
            If mIdReceipt = 0 Then
                '--------------------------------------------------
                ' 3.1 Save new
                '--------------------------------------------------
                cmdSP.Parameters.AddRange(New VistaDBParameter() {IdDrawingBudget, IdBudget, IdIncomeType, IdReceipt, IdMember_Inc_Doc, Amount, IncomeText, Description, DateIncome, ReceiptTitle, IdUser, RecitpTemplateField, ForMember})
                ' Insert path: one usp_SaveReceiptIncome call for each positive amount; zero rows
                ' create no income record.
                cmdSP.CommandText = "usp_SaveReceiptIncome"
                ' x counts positive amounts to decide whether titles need a letter suffix.
                x = 0
                For Each rowTZ In MoneyValues.Rows
                    If rowTZ.Item("Amount") > 0 Then
                        x += 1
                    End If
                Next
                For Each rowTZ In MoneyValues.Rows
                    If rowTZ.Item("Amount") > 0 Then
                        ' The amount's text form is produced before USCulture is called.
                        AmountText = EuroConvert.LongToEuroFullText(CDec(rowTZ.Item("Amount")), EuroTextFormats.FirstPerson)
                        USCulture()
                        IdDrawingBudget.Value = rowTZ.Item("idDrawingBudget")
                        IdIncomeType.Value = rowTZ.Item("idIncomeType")
                        ' The amount is passed as a two-decimal string, e.g. 12.5 becomes "12.50".
                        Amount.Value = CDec(rowTZ.Item("Amount")).ToString("0.00")
                        Description.Value = rowTZ.Item("Label")
                        IncomeText.Value = AmountText
                        IdReceipt.Value = idReceiptTz
                        IdMember_Inc_Doc.Value = Member.IdMember
                        IdBudget.Value = Organization.Budget.IdBudget
                        IdUser.Value = LoggedUser.IdUser
                        DateIncome.Value = DateReceipt.Value
                        ' With several positive amounts each title gets a suffix in row order.
                        ' Amounts 10, 0 and 5 on receipt 57 give "... ΝΟ: 57α" and "... ΝΟ: 57β",
                        ' while a single positive amount gives "... ΝΟ: 57".
                        If x > 1 Then
                            ReceiptTitle.Value = CType(cboTemplates.SelectedItem, cComboItem).Text & " ΝΟ: " & idReceiptNum & ReceiptParts(i)
                        Else
                            ReceiptTitle.Value = CType(cboTemplates.SelectedItem, cComboItem).Text & " ΝΟ: " & idReceiptNum
                        End If
                        RecitpTemplateField.Value = rowTZ.Item("FieldName")
                        cmdSP.ExecuteNonQuery()
                        ' i advances only for rows that were written, so the suffixes have no
                        ' gaps; the 16 suffixes cover the 16 AMT fields.
                        i += 1
                        GreekCulture()
                    End If
                Next

                ' Exit Try skips the update path; Finally still runs.
                Exit Try
            End If
            '--------------------------------------------------
            ' 3.2 Update saved
            '--------------------------------------------------
            cmdSP.Parameters.AddRange(New VistaDBParameter() {IdReceipt, IdMember_Inc_Doc, Amount, IncomeText, Description, ReceiptTitle, RecitpTemplateField, ForMember})
            cmdSP.CommandText = "usp_UpdateReceiptIncome"

            For Each rowTZ In MoneyValues.Rows

                AmountText = EuroConvert.LongToEuroFullText(CDec(rowTZ.Item("Amount")), EuroTextFormats.FirstPerson)
                USCulture()

                ' The column name comes from the row's FieldName, e.g. AMT003, and the new amount
                ' is written to that column of the receipt before usp_UpdateReceiptIncome runs for
                ' the same row.
                cmdTXT.CommandText = "UPDATE tblReceipts SET " & rowTZ.Item("FieldName") & " = @AmountValue WHERE idReceipt = @idReceiptValue"
                AmountValue.Value = rowTZ.Item("Amount")
                IdReceiptValue.Value = idReceiptTz
                cmdTXT.Parameters.AddRange(New VistaDBParameter() {AmountValue, IdReceiptValue})
                cmdTXT.ExecuteNonQuery()
                cmdTXT.Parameters.Clear()

                IdReceipt.Value = idReceiptTz
                IdMember_Inc_Doc.Value = Member.IdMember
                Amount.Value = CDec(rowTZ.Item("Amount")).ToString("0.00")
                IncomeText.Value = AmountText
                Description.Value = rowTZ.Item("Label")
                ' Here the suffix is always added, using i, which advances on every row.
                ReceiptTitle.Value = CType(cboTemplates.SelectedItem, cComboItem).Text & " ΝΟ: " & idReceiptNum & ReceiptParts(i)
                RecitpTemplateField.Value = rowTZ.Item("FieldName")
                cmdSP.ExecuteNonQuery()
                i += 1

                GreekCulture()
            Next
        Catch e As Exception
            Exc = e.Message
        Finally
            ' Calling GreekCulture again here covers a failure between USCulture and the
            ' GreekCulture call at the end of a row.
            GreekCulture()
            cmdSP.Parameters.Clear()
            cmdTXT.Parameters.Clear()
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' After a new receipt the form is cleared at once. The printout still uses
            ' idReceiptTz, a local variable that clearing does not touch.
            If mFormState = FormStates.CreateNew Then
                CreateNew()
            End If
            If MsgBox("Η καταχώρηση της απόδειξης είσπραξης ολοκληρώθηκε επιτυχώς." & vbNewLine & _
                   "Θέλετε να εκτυπωθεί τώρα;", MsgBoxStyle.YesNo, "Επιτυχία") = MsgBoxResult.Yes Then
                ' The report opens only when no report window exists yet.
                If fReportView Is Nothing Then
                    fReportView = New frmReportView(idReceiptTz, frmReportView.ReportTypes.Receipt)
                    fReportView.StartPosition = FormStartPosition.CenterScreen
                    fReportView.MdiParent = fMain
                    fReportView.Show()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills the form from a stored receipt: header values, member, template, template fields and
    ''' amounts. Template and date stay locked, and a cancelled receipt disables saving.
    ''' </summary>
    Public Sub LoadReceipt(ByVal IdReceipt As Integer)
        Dim idReceiptParam As New VistaDBParameter("@idReceipt", VistaDBType.Int, 4, 1)
        Dim rowTZ As DataRow = Nothing
        Dim rowTZ_Member As DataRow = Nothing
        Dim FieldName As String = ""
        Dim SelectedReceiptDrawingTable As DataTable
        Dim arrRows As List(Of DataRow) = Nothing
        Dim DelRow As DataRow = Nothing
        Dim rowMoney As DataRow = Nothing
        Dim txtBox As TextBox = Nothing
        Dim dtpDate As DateTimePicker = Nothing
        Dim boolBox As CheckBox = Nothing
        Dim CBItem As cComboItem = Nothing
        ' Set IdReceipt
        mIdReceipt = IdReceipt
        Me.Text = "Απόδειξη είσπραξης (επεξεργασία)"
        Exc = ""
        Try
            '---------------------------------------------------------------
            ' Clear
            '---------------------------------------------------------------
            Clear()
            cboTemplates.Enabled = False
            DateReceipt.Enabled = False
            '---------------------------------------------------------------
            ' Load receipt defaults
            '---------------------------------------------------------------
            arrRows = New List(Of DataRow)
            ClearDataset()
            idReceiptParam.Value = mIdReceipt
            cmdSP.CommandText = "usp_GetReceipt"
            cmdSP.Parameters.Add(idReceiptParam)
            adGen.SelectCommand = cmdSP
            Conn.Open()
            ' usp_GetReceipt returns three result sets, renamed here to receipt, incomes and
            ' member in that order.
            adGen.Fill(dsGen)
            dsGen.Tables(0).TableName = "receipt"
            dsGen.Tables(1).TableName = "incomes"
            dsGen.Tables(2).TableName = "member"
            ' Copies are taken because selecting the template below runs LoadTemplate, which
            ' refills dsGen and renames its tables.
            SelectedReceiptDrawingTable = dsGen.Tables("incomes").Copy()
            rowTZ = dsGen.Tables("receipt").Copy().Rows(0)
            rowTZ_Member = dsGen.Tables("member").Rows(0)
            ' The member is built from the third result set, so no member search is needed in edit
            ' mode.
            Member = New cMember(rowTZ_Member, cMember.Purposes.MemberList)
            lblMember.Text = Member.IdMember & ": " & Member.LastName & " " & Member.FirstName & "   Όνομα πατέρα: " & Member.FatherName
            cmdSP.Parameters.Clear()
            ' The connection is closed before the template is selected, because LoadTemplate opens
            ' Conn itself.
            Conn.Close()
            ' When the selected index changes, SelectedIndexChanged runs LoadTemplate, which makes
            ' the template's controls visible and rebuilds MoneyValues before the loops below read
            ' them.
            For Each CBItem In cboTemplates.Items
                If CBItem.ID = rowTZ.Item("idTemplate") Then
                    cboTemplates.SelectedItem = CBItem
                    Exit For
                End If
            Next
            '---------------------------------------------------------------
            ' Load controls based on field type.
            '---------------------------------------------------------------
            For Each FieldName In Fields.Keys
                If FieldName.IndexOf("TXT") = 0 Then
                    '----------------------------------------
                    ' Text Boxes
                    '----------------------------------------
                    txtBox = DirectCast(Fields(FieldName), TextBox)
                    ' Columns of the receipt row are named like the controls, so
                    ' rowTZ.Item(txtBox.Name) reads e.g. column TXT001.
                    If txtBox.Visible Then
                        txtBox.Text = rowTZ.Item(txtBox.Name)
                    End If
                ElseIf FieldName.IndexOf("DAT") = 0 Then
                    '----------------------------------------
                    ' DatePickers
                    '----------------------------------------
                    dtpDate = DirectCast(Fields(FieldName), DateTimePicker)
                    If dtpDate.Visible Then
                        ' A stored date checks the picker. A DBNull date gets the usual default
                        ' and is left unchecked, so a later Save sends no value for it.
                        If rowTZ.Item(dtpDate.Name) IsNot DBNull.Value Then
                            dtpDate.Value = rowTZ.Item(dtpDate.Name)
                            dtpDate.Checked = True
                        Else
                            If Organization.Budget.BudgetYear <> Date.Now.Year Then
                                dtpDate.Value = "31/12/" & Organization.Budget.BudgetYear
                            Else
                                dtpDate.Value = Date.Now.ToString(FormatDateSimple)
                            End If
                            dtpDate.Checked = False
                        End If
                    End If
                ElseIf FieldName.IndexOf("BOL") = 0 Then
                    '----------------------------------------
                    ' CheckBoxes
                    '----------------------------------------
                    boolBox = DirectCast(Fields(FieldName), CheckBox)
                    If boolBox.Visible Then
                        boolBox.Checked = CBool(rowTZ.Item(boolBox.Name))
                    End If
                End If
            Next
            '---------------------------------------------------------------
            ' Load money values based on income drawing value.
            '---------------------------------------------------------------
            For Each rowMoney In MoneyValues.Rows
                ' A money row is kept only if exactly one income row has ReceptField equal to its
                ' FieldName, e.g. "AMT003". Its amount then comes from the receipt column of that
                ' name; rows with no match or several matches are removed.
                If SelectedReceiptDrawingTable.Select("ReceptField='" & rowMoney.Item("FieldName") & "'").Length = 1 Then
                    '--------------------------------------------------
                    ' Case a money value has only one drawing value
                    '--------------------------------------------------
                    rowMoney.Item("Amount") = rowTZ.Item(rowMoney.Item("FieldName"))
                Else
                    '--------------------------------------------------
                    ' Case a money value has more than one drawing values
                    '--------------------------------------------------
                    arrRows.Add(rowMoney)
                End If
            Next
            ' Rows are removed after the loop because a DataRowCollection cannot be changed while
            ' For Each is walking it.
            For Each DelRow In arrRows
                MoneyValues.Rows.Remove(DelRow)
            Next

            lblSumary.Text = CDec(MoneyValues.Compute("SUM (Amount)", "")).ToString("C")

            '--------------------------------------------------
            ' Cancelled receipt
            '--------------------------------------------------
            lblCancelled.Visible = CBool(rowTZ.Item("isCancelled"))
            ' A cancelled receipt shows the label and cannot be saved; Ctrl+S is also blocked
            ' while the label is visible.
            fMain.btnSave.Enabled = Not rowTZ.Item("isCancelled")

        Catch ex As Exception
            Exc = ex.Message
        Finally
            cmdSP.Parameters.Clear()
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the input area for the selected template: dates are reset, only the listed controls
    ''' are shown and stacked, and MoneyValues is refilled with one row per AMT field.
    ''' </summary>
    Private Sub LoadTemplate()
        Dim RowTZ As DataRow = Nothing
        Dim TemplateId As Integer = CType(cboTemplates.SelectedItem, cComboItem).ID
        Dim idTemplateParam As New VistaDBParameter("@idTemplate", VistaDBType.Int, 4, 1)
        Dim TopPos As Integer = 0
        Dim RowNewMoneyValue As DataRow = Nothing
        Dim txtBox As TextBox = Nothing
        Dim dtpDate As DateTimePicker = Nothing
        Dim boolBox As CheckBox = Nothing
        Dim l As Label = Nothing
        ' The members button is enabled only while a real template is selected.
        btnMembers.Enabled = CType(cboTemplates.SelectedItem, cComboItem).ID > 0
        '--------------------------------------------------
        ' No template selected. Exit immediately
        '--------------------------------------------------
        If TemplateId = 0 Then
            ' ID 0 is the blank item, so the form is collapsed and the database is not read.
            Me.ShrinkForm()
            Exit Sub
        End If
        '--------------------------------------------------
        ' Load template
        '--------------------------------------------------
        Exc = ""
        Try
            ' Held True while controls and the grid are filled, so the change handlers do not run
            ' LoadTemplate again or recompute the total for each cell.
            IsPopulating = True
            If Organization.Budget.BudgetYear <> Date.Now.Year Then
                DAT001.Value = "31/12/" & Organization.Budget.BudgetYear
                DAT002.Value = "31/12/" & Organization.Budget.BudgetYear
                DAT003.Value = "31/12/" & Organization.Budget.BudgetYear
            Else
                DAT001.Value = Date.Now.ToString(FormatDateSimple)
                DAT002.Value = Date.Now.ToString(FormatDateSimple)
                DAT003.Value = Date.Now.ToString(FormatDateSimple)
            End If
            ' A fresh dataset means no amount row from the previous template survives.
            DSMoneyValues = New dsReceipValues
            MoneyValues = DSMoneyValues.Tables("tblValues")
            ClearDataset()
            idTemplateParam.Value = TemplateId
            cmdSP.CommandText = "usp_GetReceipTemplate"
            cmdSP.Parameters.Add(idTemplateParam)
            adGen.SelectCommand = cmdSP
            Conn.Open()
            ' usp_GetReceipTemplate returns the template row, a member-field set and the receipt
            ' fields, named below in that order.
            adGen.Fill(dsGen)
            dsGen.Tables(0).TableName = "template"
            dsGen.Tables(1).TableName = "memfields"
            dsGen.Tables(2).TableName = "receiptfields"
            ReceiptFields = dsGen.Tables("receiptfields")
            RowTZ = dsGen.Tables("template").Rows(0)
            TemplateGroup = CInt(RowTZ.Item("idGroup"))
            ForMembers = CBool(RowTZ.Item("forMembers"))
            lblSumLabel.Text = RowTZ.Item("SumaryLabel")
            ' The sum caption is right-aligned: Left = 363 − (Width − 82). A width of 82 gives 363
            ' and a width of 100 gives 345, so the right edge stays at 445 when DPIFactor is 1.
            lblSumLabel.Left = (363 * DPIFactor) - (lblSumLabel.Width - (82 * DPIFactor))
            If ForMembers Then
                lblBut.Text = "Μέλος:"
            Else
                lblBut.Text = "Φίλος:"
            End If
            ' All dynamic controls are hidden first; only those listed by the template are shown
            ' again below.
            For Each f As DictionaryEntry In Fields
                DirectCast(Fields(f.Key), Control).Visible = False
            Next
            For Each RowTZ In ReceiptFields.Rows
                ' Fields whose names contain "AMT" become grid rows; all others are controls
                ' stacked in the order the rows arrive.
                If CStr(RowTZ.Item("FieldName")).IndexOf("AMT") = -1 Then
                    If CStr(RowTZ.Item("FieldName")).IndexOf("TXT") = 0 Then

                        '----------------------------------------
                        ' Show TextBox
                        '----------------------------------------
                        txtBox = DirectCast(Fields(RowTZ.Item("FieldName")), TextBox)
                        l = DirectCast(Fields("LB" & txtBox.Name), Label)
                        l.Text = RowTZ.Item("Label") & ":"
                        ' The text length limit comes from the template's fieldLength.
                        txtBox.MaxLength = CInt(RowTZ.Item("fieldLength"))
                        ' Each input sits TopPos below the first row, and its label sits three
                        ' units lower, as in ShrinkForm.
                        txtBox.Top = (108 * DPIFactor) + TopPos
                        l.Top = (111 * DPIFactor) + TopPos
                        ' isRequired is stored in Tag, which FieldsValid reads to decide whether
                        ' an empty box blocks saving.
                        txtBox.Tag = RowTZ.Item("isRequired")
                        txtBox.Text = ""
                        ' Labels are right-aligned on x = 168 scaled; a label 60 wide starts at
                        ' 108 when DPIFactor is 1.
                        l.Left = (168 * DPIFactor) - l.Width
                        l.Visible = True
                        txtBox.Visible = True
                    ElseIf CStr(RowTZ.Item("FieldName")).IndexOf("DAT") = 0 Then

                        '----------------------------------------
                        ' Show DatePicker
                        '----------------------------------------
                        dtpDate = DirectCast(Fields(RowTZ.Item("FieldName")), DateTimePicker)
                        l = DirectCast(Fields("LB" & dtpDate.Name), Label)
                        l.Text = RowTZ.Item("Label") & ":"
                        dtpDate.Top = (108 * DPIFactor) + TopPos
                        l.Top = (111 * DPIFactor) + TopPos
                        l.Left = (168 * DPIFactor) - l.Width
                        ' The picker is shown with its default date and ends up unchecked, so it
                        ' sends no value unless the user ticks it.
                        dtpDate.Checked = True
                        dtpDate.Visible = True
                        l.Visible = True
                        If Organization.Budget.BudgetYear <> Date.Now.Year Then
                            dtpDate.Value = "31/12/" & Organization.Budget.BudgetYear
                        Else
                            dtpDate.Value = Date.Now.ToString(FormatDateSimple)
                        End If
                        dtpDate.Checked = False
                    ElseIf CStr(RowTZ.Item("FieldName")).IndexOf("BOL") = 0 Then

                        '----------------------------------------
                        ' Show CheckBox
                        '----------------------------------------
                        boolBox = DirectCast(Fields(RowTZ.Item("FieldName")), CheckBox)
                        boolBox.Top = (108 * DPIFactor) + TopPos
                        boolBox.Visible = True
                        boolBox.Checked = False
                        ' A checkbox has no separate label; its own Text carries the template
                        ' caption.
                        boolBox.Text = RowTZ.Item("Label")
                    End If
                    ' Every non-amount field adds 22 scaled units, even one whose prefix matched
                    ' none of the branches above. Three fields give TopPos 66 when DPIFactor is 1.
                    TopPos += 22 * DPIFactor
                Else
                    '----------------------------------------
                    ' Add money value row
                    '----------------------------------------
                    RowNewMoneyValue = MoneyValues.NewRow()
                    ' The amount starts at the template default, and allowValueChange later
                    ' decides in DataBindingComplete whether the cell can be edited.
                    RowNewMoneyValue.Item("Label") = RowTZ.Item("Label")
                    RowNewMoneyValue.Item("Amount") = RowTZ.Item("defaultValue")
                    RowNewMoneyValue.Item("idDrawingBudget") = RowTZ.Item("idDrawingBudget")
                    RowNewMoneyValue.Item("idIncomeType") = RowTZ.Item("idIncomeType")
                    RowNewMoneyValue.Item("allowValueChange") = RowTZ.Item("allowValueChange")
                    RowNewMoneyValue.Item("FieldName") = RowTZ.Item("FieldName")
                    MoneyValues.Rows.Add(RowNewMoneyValue)
                End If
            Next
            grdMoneyFields.RowHeadersVisible = False
            ' The columns exist only once DataSource is set, so they are configured after this
            ' line.
            grdMoneyFields.DataSource = MoneyValues
            grdMoneyFields.Columns("Label").ReadOnly = True
            grdMoneyFields.Columns("Label").HeaderText = "Αιτιολογία"
            grdMoneyFields.Columns("Amount").HeaderText = "Χρηματικό ποσό"
            grdMoneyFields.Columns("idDrawingBudget").Visible = False
            grdMoneyFields.Columns("idIncomeType").Visible = False
            grdMoneyFields.Columns("allowValueChange").Visible = False
            grdMoneyFields.Columns("FieldName").Visible = False

            ' These widths are fixed values that are not multiplied by DPIFactor.
            grdMoneyFields.Columns("Label").Width = 330
            grdMoneyFields.Columns("Amount").Width = 150
            grdMoneyFields.Columns("Amount").DefaultCellStyle.Format = "C"
            ' The total is computed once here, since IsPopulating stops CellValueChanged from
            ' doing it during the fill.
            lblSumary.Text = CDec(MoneyValues.Compute("SUM (Amount)", "")).ToString("C")

            lblSumary.Visible = True
            lblSumLabel.Visible = True
            ' The grid is placed under the stacked fields. With DPIFactor 1 and TopPos 66 its top
            ' is 176, and the sum label goes 5 units below the grid.
            grdMoneyFields.Top = (110 * DPIFactor) + TopPos
            grdMoneyFields.Visible = True
            lblSumary.Top = grdMoneyFields.Top + grdMoneyFields.Height + (5 * DPIFactor)
            lblSumLabel.Top = lblSumary.Top + (3 * DPIFactor)
            ' The form height grows with the fields and the grid: 150 + TopPos + grid height + 30
            ' scaled units.
            Me.Height = (150 * DPIFactor) + TopPos + grdMoneyFields.Height + (30 * DPIFactor)
            lblCancelled.Top = lblSumary.Top
            IsPopulating = False
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Reset again in Finally, so a failed load does not leave the change handlers switched
            ' off.
            IsPopulating = False
            cmdSP.Parameters.Clear()
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Stores the chosen person as the receipt's member and shows it as "id: last first" followed
    ''' by the father's name.
    ''' </summary>
    Public Sub SetMember(ByVal LST As cMember)
        Member = LST
        lblMember.Text = Member.IdMember & ": " & Member.LastName & " " & Member.FirstName & "   Όνομα πατέρα: " & Member.FatherName
    End Sub

#End Region

#Region "Screen controls"

    ''' <summary>
    ''' Code-driven changes (Init, LoadTemplate) are ignored; a user change, or one made by Clear or
    ''' LoadReceipt, reloads the template.
    ''' </summary>
    Private Sub cboTemplates_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTemplates.SelectedIndexChanged
        If Not IsPopulating Then
            LoadTemplate()
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the total after each edit. For example, amounts 10 and 25.50 show as 35.50 in the
    ''' current culture's currency format.
    ''' </summary>
    Private Sub grdMoneyFields_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdMoneyFields.CellValueChanged
        If Not IsPopulating Then
            lblSumary.Text = CDec(MoneyValues.Compute("SUM (Amount)", "")).ToString("C")
        End If
    End Sub

    ''' <summary>
    ''' ForMembers decides whether the member index or the friend index opens. An open index window
    ''' is reused: this form becomes its Opener and the window is brought forward.
    ''' </summary>
    Private Sub btnMembers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMembers.Click
        If ForMembers Then
            If fMembersIndex Is Nothing Then
                fMembersIndex = New frmMembersIndex(frmMembersIndex.IndexPurposes.Members, Me)
                fMembersIndex.StartPosition = FormStartPosition.CenterScreen
                fMembersIndex.MdiParent = fMain
                fMembersIndex.Show()
            Else
                fMembersIndex.Opener = Me
                fMembersIndex.Activate()
            End If
        Else
            If fFriendsIndex Is Nothing Then
                fFriendsIndex = New frmMembersIndex(frmMembersIndex.IndexPurposes.Friends, Me)
                fFriendsIndex.StartPosition = FormStartPosition.CenterScreen
                fFriendsIndex.MdiParent = fMain
                fFriendsIndex.Show()
            Else
                fFriendsIndex.Opener = Me
                fFriendsIndex.Activate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' User-chosen dates later than the allowed maximum are pulled back to it: the last day of the
    ''' budget year when the budget year is not the current year, otherwise today.
    ''' </summary>
    Private Sub DateReceipt_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateReceipt.ValueChanged
        If Not IsPopulating Then
            If Organization.Budget.BudgetYear <> Date.Now.Year Then
                If DateReceipt.Value > "31/12/" & Organization.Budget.BudgetYear Then
                    DateReceipt.Value = "31/12/" & Organization.Budget.BudgetYear
                End If
            Else
                If DateReceipt.Value > Date.Now.ToString(FormatDateSimple) Then
                    DateReceipt.Value = Date.Now.ToString(FormatDateSimple)
                End If
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Runs after each binding. Rows whose allowValueChange is False get a read-only Amount cell,
    ''' so only the template's adjustable amounts can be edited, and the initial selection is
    ''' cleared.
    ''' </summary>
    Private Sub grdMoneyFields_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdMoneyFields.DataBindingComplete
        Dim RowsTz As DataGridViewRow
        For Each RowsTz In grdMoneyFields.Rows
            If Not CBool(RowsTz.Cells("allowValueChange").Value) Then
                RowsTz.Cells("Amount").ReadOnly = True
            End If
        Next
        grdMoneyFields.ClearSelection()
    End Sub
End Class
