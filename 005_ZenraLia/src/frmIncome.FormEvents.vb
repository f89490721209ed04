' Runs the income-voucher form's lifecycle. The constructor stores the requested state, id and
' grid row, loads lookup data before building the controls, centres a hidden progress control in
' the bottom panel and builds the invoices grid. Load makes the form an MDI child, registers it
' and disables the main menu entry for it, fills the combos and clears the fields, and loads an
' existing record only when the state is not CreateNew. Closing undoes that registration and
' resets the shared fIncome reference, but the user can cancel it while a draft insertion is
' running. ClearFields resets every input and shows a count and total of the shared IncomesTemp
' draft table.
Partial Class frmIncome
    Inherits System.Windows.Forms.Form

#Region "Variables"

    Private TXT As New clsAmoutText
    Private TempIncomeID As Long = 0

    ''' <summary>
    ''' Create and show a tooltip
    ''' </summary>
    ''' <remarks></remarks>
    Private TLP As New ToolTip

#End Region

#Region "Constructor"

    Public Sub New(ByVal FormState As FormStates, Optional ByVal IdIncome As Long = 0, Optional ByVal GridRow As DataRow = Nothing)


        mFormState = FormState
        mIdIncome = IdIncome
        mGridRow = GridRow
        IsPopulating = True

        'initialization of the progress uProgress control
        PROG = New uProgress
        PROG.Visible = False

        'first lets populate the data
        GetLookupData()

        'initialization of form's control
        InitializeComponent()

        pnlBottom.Controls.Add(PROG)
        PROG.BringToFront()
        ' These lines must come after InitializeComponent, because pnlBottom exists only then.
        ' Centring example: with a 400-wide panel and a 200-wide progress control, Left = 200 -
        ' 100 = 100.
        PROG.Left = (pnlBottom.Width / 2) - (PROG.Width / 2)
        PROG.Top = (pnlBottom.Height / 2) - (PROG.Height / 2)

        'build the grid of invoices
        BuildGrid()

    End Sub

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Storing this form as the active one before ButtonStates keeps the main toolbar in step with
    ''' this form whenever it gains focus.
    ''' </summary>
    Private Sub frmIncome_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()

    End Sub

    Private Sub frmIncome_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing

        'αν τρέχει η ενημέρωση ερώτησε αν είμαστε βέβαιοι για το κλείσιμο
        If Not fIncome Is Nothing AndAlso IsInserting AndAlso MsgBox("Εάν κλείσετε αυτή τη φόρμα θα διακοπεί η ενταλματοποίηση από το πρόχειρο η οποία είναι σε εξέλιξη." & vbCrLf & "Θελετε οποσδήποτε να διακοπεί;", MsgBoxStyle.YesNo, "Διεργασία σε εξέλιξη") = MsgBoxResult.No Then
            ' Closing is blocked only when all three hold: the shared form reference is set, an
            ' insertion is running, and the user answers No to the prompt.
            e.Cancel = True
            Exit Sub
        End If

        ' From here on the close goes ahead, so the abort flag is raised for any work still
        ' running.
        IsAborted = True

        ' Re-enables the menu entry that Load disabled, so the form can be opened again.
        fMain.mnuCashTake.Enabled = True

        ' The key "fIncome" matches the key used by LoadedForms.Add in Load. The Count check skips
        ' removal when the collection is empty.
        If LoadedForms.Count > 0 Then LoadedForms.Remove("fIncome")

        Deactivating()
        ' Clearing the shared reference means the next request creates a fresh instance.
        fIncome = Nothing

    End Sub

    Private Sub frmIncome_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        'new income cntrl-N
        If e.Control AndAlso e.KeyCode = Keys.N Then
            If fMain.btnNew.Enabled Then
                CreateNew()
            End If
            'save cntrl-S
        ElseIf Not lblCancelled.Tag Then
            ' And and AndAlso share precedence, so this reads (Control And Not Shift) AndAlso S.
            ' Ctrl+S saves, while Ctrl+Shift+S, checked next, adds to the draft instead.
            If e.Control And Not e.Shift AndAlso e.KeyCode = Keys.S Then
                If fMain.btnSave.Enabled Then
                    Save()
                End If
            End If

            If e.Control AndAlso e.Shift AndAlso e.KeyCode = Keys.S Then
                If fMain.btnSave.Enabled Then
                    AddToTemp()
                End If
            End If
        End If

    End Sub

    Private Sub frmIncome_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Me.MdiParent = fMain
        fMain.mnuCashTake.Enabled = False
        ' Registered under the same key that FormClosing removes.
        LoadedForms.Add(Me, "fIncome")

        IsInserting = False


        'do not alllow the grid to edit
        grdInvoices.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        'set tooltips for the specific buttons
        btnNewType.Image = ImageRes.clsImages.CreateNew
        TLP.SetToolTip(btnNewType, "Νέα αιτιολογία εντάλματος είσπραξης")

        PopulateCombos()
        ClearFields()

        ' Only an edit state loads data. A new voucher keeps the cleared fields.
        If mFormState = FormStates.CreateNew Then
            Me.Text = "Ένταλμα είσπραξης (νέα καταχώρηση)"
        Else
            Me.Text = "Ένταλμα είσπραξης (επεξεργασία) | No " & mIdIncome
            LoadIncome(mFormState, mIdIncome, mGridRow)
        End If

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Ignored while a draft insertion runs. Otherwise it drops the loaded id and row so the form
    ''' starts blank.
    ''' </summary>
    Public Sub CreateNew()
        'φτιαξε νεο ενταλμαεισπραξης
        If IsInserting Then Exit Sub

        mFormState = FormStates.CreateNew

        mIdIncome = 0
        mGridRow = Nothing

        'clear all the data and set focus on date field
        ClearFields()

    End Sub

    Private Sub ClearFields()
        SelRow = Nothing

        ButtonPurpose = ButtonPurposes.None
        mIndexPurpose = IndexPurposes.None
        ButtonStates()

        ResetPayerPanel()

        grdInvoices.ClearSelection()

        lblReceipt.Text = ""
        txtAmount.Text = ""
        lblPayable.Text = 0D.ToString("C")

        lblCancelled.BackColor = Color.Gainsboro
        lblCancelled.Text = ""
        ' Resetting Tag to False re-enables the save shortcuts in KeyUp.
        lblCancelled.Tag = False

        'populate combobox with the income types
        cboIncomeType.Items.Clear()
        cboChild.Items.Clear()

        ' The blank item with value 0 makes sure index 0 exists for the selection below.
        cboIncomeType.Items.Add(New cComboItem("", 0))

        If cboIncomeSource.Items.Count > 0 Then cboIncomeSource.SelectedIndex = 0
        If cboBudgetCodes.Items.Count > 0 Then cboBudgetCodes.SelectedIndex = 0
        If cboIncomeType.Items.Count > 0 Then cboIncomeType.SelectedIndex = 0

        lblCustomer.Text = ""
        txtReceipt.Text = ""
        txtFPA.Text = ""
        txtComments.Text = ""

        btnAddToTemp.Text = "Προσθήκη στο πρόχειρο"

        cboIncomeSource.Text = ""
        cboBudgetCodes.Text = ""

        'unlock enabled states of the form's controls
        DateIncome.Enabled = True
        txtAmount.Enabled = True
        txtComments.Enabled = True
        cboIncomeType.Enabled = False
        btnNewType.Enabled = False
        lblReceipt.Visible = False
        btnAddToTemp.Enabled = True
        cboChild.Enabled = False

        Customer = Nothing

        Member = New cMember

        If chkPersistDate.Checked = False Then
            ' When the year is not pinned and the current year differs from the budget year, the
            ' date defaults to 31 December of the budget year so that it stays inside that year.
            If Date.Now.Year <> Organization.Budget.BudgetYear Then
                DateIncome.Value = CDate(("31/12/" & CStr(Organization.Budget.BudgetYear)))
            Else
                DateIncome.Value = Date.Now
            End If
        End If
        ShowTempSumary()

        ''focus
        DateIncome.Focus()

    End Sub

    Private Sub ExportData()

        Dim ex As New clsExcelExport(IncomesTemp, grdInvoices.Columns, Nothing, ExportFile, clsExcelExport.ExportTypes.ListTempIncomes)

        ' Each of the three export results gets its own message. On failure, the text in Exc is
        ' shown.
        Select Case ex.ExportToExcel
            Case clsExcelExport.ExportResults.Success
                MsgBox("Η εξαγωγή των στοιχείων ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
            Case clsExcelExport.ExportResults.FileInUse
                MsgBox("Η εξαγωγή ακυρώθηκε επειδή το αρχείο " & vbCrLf & ExportFile & vbCrLf & "είναι σε χρήση.", MsgBoxStyle.Exclamation, MSGActCancel)
            Case clsExcelExport.ExportResults.Failed
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End Select

    End Sub

    Private Sub ShowTempSumary()
        'δες εάν υπάρχει πρόχειρο
        If Not IncomesTemp Is Nothing Then
            'αν υπάρχει πρόχειρο δες εάν υπάρχουν εντάλματα σε αυτό
            If IncomesTemp.Rows.Count > 0 Then
                ' An empty filter sums Amount over every row. The Count guard matters because SUM
                ' over no rows gives DBNull, which CDec cannot convert. For example, rows of 10
                ' and 15.50 show a count of 2 and an amount of 25.50 as currency.
                Dim curSumary As Decimal = CDec(IncomesTemp.Compute("SUM(Amount)", ""))
                lblTempSumary.Text = "Πρόχειρο:: πλήθος ενταλμάτων: " & CStr(IncomesTemp.Rows.Count) & ", Ποσό: " & curSumary.ToString("C")
            Else
                lblTempSumary.Text = "Πρόχειρο:: πλήθος ενταλμάτων: 0, Ποσό: " & 0D.ToString("C")
            End If
        Else
            lblTempSumary.Text = "Πρόχειρο:: πλήθος ενταλμάτων: 0, Ποσό: " & 0D.ToString("C")
        End If

    End Sub

#End Region

End Class
