''' <summary>
''' Edits one stored temporary tax statement, chosen by the id passed to the constructor, on an MDI
''' child form. Load registers the form, then Init builds an in-memory table of eight fixed income
''' categories bound to grdCategories. LoadData then reads the statement row and copies its text
''' fields, date, amounts and late percentages into the controls and that table. Init must run
''' first, because LoadData writes into rows 0 to 7 that Init creates. The grid edit handlers limit
''' which cells may change and rescale typed late percentages. Save is called from outside; it sends
''' everything back through a stored procedure on the shared connection and closes the form on
''' success.
''' </summary>
Public Class frmTempTaxStatement
    Private mIdStatement As Integer
    Public Sub New(ByVal IdStatement As Integer)
        mIdStatement = IdStatement
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' ActivatedForm is set before ButtonStates is called, so ButtonStates already sees this form
    ''' as the active one.
    ''' </summary>
    Private Sub frmTempTaxStatement_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Undoes the registration Load made under the same key and clears the global fTempTaxStatement
    ''' reference. Save's Me.Close on success also passes through here.
    ''' </summary>
    Private Sub frmTempTaxStatement_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveForm("fTempTaxStatement")
        Deactivating()
        fTempTaxStatement = Nothing
    End Sub

    Private Sub frmTempTaxStatement_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Επεξεργασία στοιχείων προσωρινής δήλωσης"
        Me.MdiParent = fMain
        ' The key "fTempTaxStatement" must stay identical to the one RemoveForm uses in
        ' FormClosing.
        LoadedForms.Add(Me, "fTempTaxStatement")

        ' Order matters: LoadData assigns into tblCategories.Rows(0) to Rows(7), which exist only
        ' after Init has added them.
        Init()
        LoadData()
    End Sub

    ''' <summary>
    ''' Builds the category table with one row per label in lst, in list order, and defaults of 0
    ''' for the numeric columns. The rest of the form addresses categories by fixed row index. For
    ''' example, row 0 maps to the Commerce fields and row 1 to the Salaries fields in both LoadData
    ''' and Save.
    ''' </summary>
    Private Sub Init()
        Dim dtR As DataRow = Nothing
        Dim lst() As String = {"ΑΠΟ ΕΜΠΟΡΙΚΕΣ ΕΠΙΧΕΙΡΗΣΕΙΣ", "ΑΠΟ ΜΙΣΘΩΤΕΣ ΥΠΗΡΕΙΕΣ", "ΑΠΟ ΕΛΕΥΘΕΡΑ ΕΠΑΓΓΕΛΜΑΤΑ", _
                               "ΑΠΟΖΗΜΙΩΣΗ ...", "  ...ΧΑΡΤΟΣΗΜΟ (ΥΠΗΡΕΣΙΕΣ)", "  ...Ο.Γ.Α. (ΥΠΗΡΕΣΙΕΣ)", _
                               "  ...ΧΑΡΤΟΣΗΜΟ (ΑΓΑΘΑ)", "  ...Ο.Γ.Α. (ΑΓΑΘΑ)"}
        Dim row As DataGridViewRow = Nothing
        Dim row_i As Integer = 0
        Dim col_i As Integer = 0
        Dim Id As DataRow = Nothing

        Exc = ""
        Try
            grdCategories.AllowUserToAddRows = False
            grdCategories.MultiSelect = False
            grdCategories.RowHeadersVisible = False

            tblCategories = New DataTable
            ' Each pair is (column index, row index) in the grid, with columns counted in the Add
            ' order below: 0 ID, 1 Category, 2 GrossWages, 3 TaxAmount, 4 LatePercent. Amounts and
            ' tax are editable only on rows 0 and 1, and LatePercent on every row from 0 to 7.
            EditableCells = New List(Of KeyValuePair(Of Integer, Integer))
            EditableCells.Add(New KeyValuePair(Of Integer, Integer)(2, 0))
            EditableCells.Add(New KeyValuePair(Of Integer, Integer)(3, 0))
            EditableCells.Add(New KeyValuePair(Of Integer, Integer)(2, 1))
            EditableCells.Add(New KeyValuePair(Of Integer, Integer)(3, 1))
            EditableCells.Add(New KeyValuePair(Of Integer, Integer)(4, 0))
            EditableCells.Add(New KeyValuePair(Of Integer, Integer)(4, 1))
            EditableCells.Add(New KeyValuePair(Of Integer, Integer)(4, 2))
            EditableCells.Add(New KeyValuePair(Of Integer, Integer)(4, 3))
            EditableCells.Add(New KeyValuePair(Of Integer, Integer)(4, 4))
            EditableCells.Add(New KeyValuePair(Of Integer, Integer)(4, 5))
            EditableCells.Add(New KeyValuePair(Of Integer, Integer)(4, 6))
            EditableCells.Add(New KeyValuePair(Of Integer, Integer)(4, 7))

            tblCategories.Columns.Add("ID", Type.GetType("System.Int32"))
            tblCategories.Columns.Add("Category", Type.GetType("System.String"))
            tblCategories.Columns.Add("GrossWages", Type.GetType("System.Decimal"))
            tblCategories.Columns.Add("TaxAmount", Type.GetType("System.Decimal"))
            tblCategories.Columns.Add("LatePercent", Type.GetType("System.Decimal"))
            tblCategories.Columns("Category").DefaultValue = ""
            tblCategories.Columns("GrossWages").DefaultValue = 0D
            tblCategories.Columns("TaxAmount").DefaultValue = 0D
            tblCategories.Columns("LatePercent").DefaultValue = 0D
            ' Despite its name, col_i counts rows, so the eight labels get IDs 0 through 7.
            For Each s As String In lst
                dtR = tblCategories.NewRow
                dtR("Category") = s
                dtR("ID") = col_i
                tblCategories.Rows.Add(dtR)
                col_i = col_i + 1
            Next
            grdCategories.DataSource = tblCategories
            grdCategories.Columns("ID").Visible = False
            grdCategories.Columns("Category").HeaderText = "Κατηγορία εισοδήματος"
            grdCategories.Columns("GrossWages").HeaderText = "Ακαθάριστες αμοιβές"
            grdCategories.Columns("TaxAmount").HeaderText = "Ποσό φόρου"
            grdCategories.Columns("LatePercent").HeaderText = "Συντ/στής εκπρόθεσμου"
            grdCategories.Columns("Category").Width = 180
            grdCategories.Columns("GrossWages").Width = 120
            grdCategories.Columns("TaxAmount").Width = 120
            grdCategories.Columns("LatePercent").Width = 120
            ' Amounts use currency format. LatePercent holds a fraction shown in percent format,
            ' so 0.0525 displays as 5.25%.
            grdCategories.Columns("GrossWages").DefaultCellStyle.Format = "C"
            grdCategories.Columns("TaxAmount").DefaultCellStyle.Format = "C"
            grdCategories.Columns("LatePercent").DefaultCellStyle.Format = "P"

        Catch ex As Exception
            Exc = ex.Message
        End Try

        ' The exception is logged and shown but not rethrown, so Load still goes on to LoadData.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
    ''' <summary>
    ''' Only an exact single-row match fills the form. With zero or several rows, the main Save
    ''' button is disabled instead and the grid keeps the defaults Init set.
    ''' </summary>
    Private Sub LoadData()
        Dim dtR As DataRow = Nothing
        Exc = ""
        Try
            ClearDataset()
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            ' mIdStatement is an Integer, so the concatenated text is always a plain number.
            cmdTXT.CommandText = "SELECT * FROM tblTaxTempStatements WHERE idStatement=" & mIdStatement
            adGen.Fill(dsGen, "accountant")
            If dsGen.Tables("accountant").Rows.Count = 1 Then
                dtR = dsGen.Tables("accountant").Rows(0)
                IdOutcome = dtR("idOutcome")
                txtAccAddress.Text = dtR("AccAddress")
                txtAccAFM.Text = dtR("AccAFM")
                txtAccDOY.Text = dtR("AccDOY")
                txtAccLicense.Text = dtR("AccLicense")
                txtAccLicType.Text = dtR("AccLicType")
                txtAccName.Text = dtR("AccName")
                ' The stored date is formatted with FormatDateSimple and parsed back, so the
                ' picker receives only what that format keeps.
                DateStatement.Value = CDate(CDate(dtR("DateStatement")).ToString(FormatDateSimple))
                txtObjective.Text = dtR("Objective")
                tblCategories.Rows(0)("GrossWages") = dtR("AmountCommerce")
                tblCategories.Rows(0)("TaxAmount") = dtR("TaxCommerce")
                ' The database holds late percentages in percent units, but the grid holds
                ' fractions: a stored 5.25 becomes 0.0525 here and shows as 5.25%. Rows 2 to 7
                ' load only a percentage, so their amount cells keep the default 0.
                tblCategories.Rows(0)("LatePercent") = CDec(dtR("PercentLateCommerce") / 100)
                tblCategories.Rows(1)("GrossWages") = dtR("AmountSalaries")
                tblCategories.Rows(1)("TaxAmount") = dtR("TaxSalaries")
                tblCategories.Rows(1)("LatePercent") = CDec(dtR("PercentLateSalaries") / 100)
                tblCategories.Rows(2)("LatePercent") = CDec(dtR("PercentLateFlnc") / 100)
                tblCategories.Rows(3)("LatePercent") = CDec(dtR("PercentLateComp") / 100)
                tblCategories.Rows(4)("LatePercent") = CDec(dtR("PercentLateStampTax") / 100)
                tblCategories.Rows(5)("LatePercent") = CDec(dtR("PercentLateStampOGA") / 100)
                tblCategories.Rows(6)("LatePercent") = CDec(dtR("PercentLateStampTaxLow") / 100)
                tblCategories.Rows(7)("LatePercent") = CDec(dtR("PercentLateStampOGALow") / 100)
            Else
                fMain.btnSave.Enabled = False
            End If

        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Closing in Finally releases the shared connection on both success and error.
            Conn.Close()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Returns without writing if the objective is blank after trimming or the user answers No to
    ''' the confirmation. Otherwise it writes all header fields, the two amount rows and all eight
    ''' late percentages.
    ''' </summary>
    Public Sub Save()
        If Trim(txtObjective.Text).Length = 0 Then
            MsgBox("Δεν έχετε συμπληρώσει το αντικείμενο εργασιών.", MsgBoxStyle.Exclamation, MSGActCancel)
            Exit Sub
        End If
        If MsgBox("Έχετε επιλέξει την ενημέρωση των στοιχείων προσωρινής δήλωσης." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
            Exit Sub
        End If

        ' Each parameter is named after the stored procedure argument it feeds. The NVarChar ones
        ' carry a declared size, for example 9 for @AccAFM.
        Dim IdParam As New VistaDB.Provider.VistaDBParameter("@idStatement", VistaDB.VistaDBType.Int, 4, 1)
        Dim DateInParam As New VistaDB.Provider.VistaDBParameter("@DateStatement", VistaDB.VistaDBType.DateTime)
        Dim ObjectiveParam As New VistaDB.Provider.VistaDBParameter("@Objective", VistaDB.VistaDBType.NVarChar, 50, 1)
        Dim AccNameParam As New VistaDB.Provider.VistaDBParameter("@AccName", VistaDB.VistaDBType.NVarChar, 50, 1)
        Dim AccAddressParam As New VistaDB.Provider.VistaDBParameter("@AccAddress", VistaDB.VistaDBType.NVarChar, 50, 1)
        Dim AccAFMParam As New VistaDB.Provider.VistaDBParameter("@AccAFM", VistaDB.VistaDBType.NVarChar, 9, 1)
        Dim AccDOYParam As New VistaDB.Provider.VistaDBParameter("@AccDOY", VistaDB.VistaDBType.NVarChar, 50, 1)
        Dim AccLicenseParam As New VistaDB.Provider.VistaDBParameter("@AccLicense", VistaDB.VistaDBType.NVarChar, 30, 1)
        Dim AccLicTypeParam As New VistaDB.Provider.VistaDBParameter("@AccLicType", VistaDB.VistaDBType.NVarChar, 50, 1)
        Dim AmountCommerceParam As New VistaDB.Provider.VistaDBParameter("@AmountCommerce", VistaDB.VistaDBType.Money)
        Dim AmountSalariesParam As New VistaDB.Provider.VistaDBParameter("@AmountSalaries", VistaDB.VistaDBType.Money)
        Dim TaxCommerceParam As New VistaDB.Provider.VistaDBParameter("@TaxCommerce", VistaDB.VistaDBType.Money)
        Dim TaxSalariesParam As New VistaDB.Provider.VistaDBParameter("@TaxSalaries", VistaDB.VistaDBType.Money)
        Dim PercentLateCommerceParam As New VistaDB.Provider.VistaDBParameter("@PercentLateCommerce", VistaDB.VistaDBType.[Decimal])
        Dim PercentLateSalariesParam As New VistaDB.Provider.VistaDBParameter("@PercentLateSalaries", VistaDB.VistaDBType.[Decimal])
        Dim PercentLateFlncParam As New VistaDB.Provider.VistaDBParameter("@PercentLateFlnc", VistaDB.VistaDBType.[Decimal])
        Dim PercentLateCompParam As New VistaDB.Provider.VistaDBParameter("@PercentLateComp", VistaDB.VistaDBType.[Decimal])
        Dim PercentLateStampTaxParam As New VistaDB.Provider.VistaDBParameter("@PercentLateStampTax", VistaDB.VistaDBType.[Decimal])
        Dim PercentLateStampOGAParam As New VistaDB.Provider.VistaDBParameter("@PercentLateStampOGA", VistaDB.VistaDBType.[Decimal])
        Dim PercentLateStampTaxLowParam As New VistaDB.Provider.VistaDBParameter("@PercentLateStampTaxLow", VistaDB.VistaDBType.[Decimal])
        Dim PercentLateStampOGALowParam As New VistaDB.Provider.VistaDBParameter("@PercentLateStampOGALow", VistaDB.VistaDBType.[Decimal])

        Exc = ""
        Try
            IdParam.Value = mIdStatement
            DateInParam.Value = DateStatement.Value
            ObjectiveParam.Value = Trim(txtObjective.Text)
            AccNameParam.Value = Trim(txtAccName.Text)
            AccAddressParam.Value = Trim(txtAccAddress.Text)
            AccAFMParam.Value = Trim(txtAccAFM.Text)
            AccDOYParam.Value = Trim(txtAccDOY.Text)
            AccLicenseParam.Value = Trim(txtAccLicense.Text)
            AccLicTypeParam.Value = Trim(txtAccLicType.Text)
            AmountCommerceParam.Value = tblCategories.Rows(0)("GrossWages")
            AmountSalariesParam.Value = tblCategories.Rows(1)("GrossWages")
            TaxCommerceParam.Value = tblCategories.Rows(0)("TaxAmount")
            TaxSalariesParam.Value = tblCategories.Rows(1)("TaxAmount")
            ' Converts the fraction back to percent units, rounded to two decimals through text:
            ' 0.05256 becomes 5.256, formats as "5.26" and parses back to 5.26. Formatting and
            ' parsing both use the current culture, so the decimal separator survives the round
            ' trip.
            PercentLateCommerceParam.Value = CDec(CDec(tblCategories.Rows(0)("LatePercent") * 100).ToString("0.00"))
            PercentLateSalariesParam.Value = CDec(CDec(tblCategories.Rows(1)("LatePercent") * 100).ToString("0.00"))
            PercentLateFlncParam.Value = CDec(CDec(tblCategories.Rows(2)("LatePercent") * 100).ToString("0.00"))
            PercentLateCompParam.Value = CDec(CDec(tblCategories.Rows(3)("LatePercent") * 100).ToString("0.00"))
            PercentLateStampTaxParam.Value = CDec(CDec(tblCategories.Rows(4)("LatePercent") * 100).ToString("0.00"))
            PercentLateStampOGAParam.Value = CDec(CDec(tblCategories.Rows(5)("LatePercent") * 100).ToString("0.00"))
            PercentLateStampTaxLowParam.Value = CDec(CDec(tblCategories.Rows(6)("LatePercent") * 100).ToString("0.00"))
            PercentLateStampOGALowParam.Value = CDec(CDec(tblCategories.Rows(7)("LatePercent") * 100).ToString("0.00"))

            cmdSP.CommandText = "usp_UpdateTempTaxStatement"
            cmdSP.Parameters.AddRange(New VistaDB.Provider.VistaDBParameter() {IdParam, DateInParam, ObjectiveParam, AccNameParam, AccAddressParam, AccAFMParam, AccDOYParam, _
                AccLicenseParam, AccLicTypeParam, AmountCommerceParam, AmountSalariesParam, TaxCommerceParam, TaxSalariesParam, _
                PercentLateCommerceParam, PercentLateSalariesParam, PercentLateFlncParam, PercentLateCompParam, PercentLateStampTaxParam, _
                PercentLateStampOGAParam, PercentLateStampTaxLowParam, PercentLateStampOGALowParam})

            Conn.Open()
            cmdSP.ExecuteNonQuery()

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            ' Clearing in Finally empties the shared command's parameter list even after a
            ' failure. Without it, the next AddRange on cmdSP would add these names a second time.
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' Runs only after a successful write. The statements list is reloaded, the message
            ' quotes the IdOutcome read in LoadData, and the form closes.
            fTaxTempStatements.LoadStatements()
            MsgBox("Η ενημέρωση των στοιχείων προσωρινής δήλωσης ολοκληρώθηκε με επιτυχία." & vbCrLf & vbCrLf & "ΠΡΟΣΟΧΗ!" & vbCrLf & _
            "Εάν έχετε αλλάξει Ημ/νία υποβολής, ποσά ή/και συντελεστές εκπρόθεσμου, παρακαλούμε να διορθώσετε ανάλογα και το πληρωτέο ποσό, την ημερομηνία κτλ. στο σχετικό (Νο " & Me.IdOutcome & ") ένταλμα πληρωμής.", _
            MsgBoxStyle.Information, "Επιτυχία")
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Backing table for grdCategories. Its row indexes equal grid row indexes because sorting is
    ''' disabled in ColumnAdded.
    ''' </summary>
    Private tblCategories As DataTable
    ''' <summary>
    ''' Holds the (column, row) pairs of grid cells the user may edit. CellBeginEdit reads it, and
    ''' DataBindingComplete colours those cells.
    ''' </summary>
    Private EditableCells As List(Of KeyValuePair(Of Integer, Integer))
    Private isPopulating As Boolean
    ''' <summary>
    ''' Cancels every edit by default and allows it only when some pair in EditableCells matches
    ''' both the column and the row. All pairs are checked rather than stopping at the first match.
    ''' </summary>
    Private Sub grdCategories_CellBeginEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grdCategories.CellBeginEdit
        Dim Cancel As Boolean = True
        For Each aCol As KeyValuePair(Of Integer, Integer) In EditableCells
            If e.ColumnIndex = aCol.Key And e.RowIndex = aCol.Value Then
                Cancel = False
            End If
        Next
        ' Remembers the stored fraction before editing starts, so CellEndEdit can tell whether a
        ' new value was typed.
        If e.ColumnIndex = 4 Then
            RegLatePercent = grdCategories.Item(e.ColumnIndex, e.RowIndex).Value
        End If

        e.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Holds the LatePercent value of the cell being edited, as it was when the edit began.
    ''' </summary>
    Private RegLatePercent As Decimal
    Private Sub grdCategories_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdCategories.CellEndEdit
        Dim NewValue As Decimal = 0
        ' The user types percent units, and only a changed value is divided by 100. For example,
        ' if the cell held 0.05 and 6 is typed, 0.06 is stored and shows as 6.00%. An unchanged
        ' cell still holds the old fraction and is left alone.
        If e.ColumnIndex = 4 AndAlso RegLatePercent <> CDec(grdCategories.Item(e.ColumnIndex, e.RowIndex).Value) Then
            NewValue = grdCategories.Item(e.ColumnIndex, e.RowIndex).Value / 100
            tblCategories.Rows(e.RowIndex)("LatePercent") = NewValue
        End If
    End Sub
    ''' <summary>
    ''' Disabling sorting keeps grid row indexes aligned with tblCategories rows and with the
    ''' EditableCells pairs. CellEndEdit and the styling code both rely on this alignment.
    ''' </summary>
    Private Sub grdCategories_ColumnAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles grdCategories.ColumnAdded
        e.Column.SortMode = DataGridViewColumnSortMode.NotSortable
    End Sub
    ''' <summary>
    ''' Runs after binding, once the grid cells exist. Every row gets a WhiteSmoke background and a
    ''' height scaled by DPIFactor (30 pixels at factor 1), and then the editable cells are tinted
    ''' Ivory.
    ''' </summary>
    Private Sub grdCategories_DataBindingComplete(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdCategories.DataBindingComplete
        grdCategories.ClearSelection()
        For Each row As DataGridViewRow In grdCategories.Rows
            row.DefaultCellStyle.BackColor = Color.WhiteSmoke
            row.Height = CInt(30 * DPIFactor)
        Next
        For Each aCol As KeyValuePair(Of Integer, Integer) In EditableCells
            grdCategories.Item(aCol.Key, aCol.Value).Style.BackColor = Color.Ivory
        Next
        ' Amount and tax cells on rows 2 to 7 are not editable. Painting their text and selection
        ' in the background colour hides the zeros they hold.
        For ind As Integer = 2 To 7 Step 1
            grdCategories.Item(2, ind).Style.ForeColor = Color.WhiteSmoke
            grdCategories.Item(3, ind).Style.ForeColor = Color.WhiteSmoke
            grdCategories.Item(2, ind).Style.SelectionForeColor = Color.WhiteSmoke
            grdCategories.Item(3, ind).Style.SelectionForeColor = Color.WhiteSmoke
            grdCategories.Item(2, ind).Style.SelectionBackColor = Color.WhiteSmoke
            grdCategories.Item(3, ind).Style.SelectionBackColor = Color.WhiteSmoke
        Next
    End Sub
    ''' <summary>
    ''' Detaching the key filter first keeps it from being attached twice to an editing TextBox. It
    ''' is then reattached only when the current cell is in one of the numeric columns 2 to 4.
    ''' </summary>
    Private Sub grdCategories_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdCategories.EditingControlShowing
        Dim aTxt As TextBox = TryCast(e.Control, TextBox)
        RemoveHandler aTxt.KeyPress, AddressOf txtEdit_Keypress
        If grdCategories.CurrentCell.ColumnIndex = 2 Or grdCategories.CurrentCell.ColumnIndex = 3 Or grdCategories.CurrentCell.ColumnIndex = 4 Then
            Dim tb As TextBox = TryCast(e.Control, TextBox)
            If tb IsNot Nothing Then
                AddHandler aTxt.KeyPress, AddressOf txtEdit_Keypress
            End If
        End If
    End Sub
    ''' <summary>
    ''' Swallows any key that is not a control key, a digit or punctuation. Backspace, "5", "," and
    ''' "." pass, while letters and spaces are dropped.
    ''' </summary>
    Private Sub txtEdit_Keypress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If Not Char.IsControl(e.KeyChar) AndAlso Not (Char.IsDigit(e.KeyChar) Or Char.IsPunctuation(e.KeyChar)) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Read from the idOutcome column in LoadData and quoted in Save's success message. It stays 0
    ''' if no row was loaded.
    ''' </summary>
    Private IdOutcome As Long
End Class
