' Lets the user settle several bills at once: the grid rows given to the constructor are listed as
' checked items, the user picks an outcome date, and each checked bill becomes one call to
' usp_CreateOutcomeFromBill. Control runs from the button through a confirmation to ValidateBills.
' ValidateBills loads the checked bills into tblBils and the budget codes into tblCodes, checks
' dates and per-code balances, and only then calls CreateOutcomes. CreateOutcomes must come after
' ValidateBills because it reads tblBils. Errors at each stage are caught into Exc, logged with
' LogError and shown, instead of propagating.
Imports System.IO.File
Imports System.Collections.ArrayList
Imports VistaDB
Imports VistaDB.Provider
Imports stimulsoft.report
Public Class frmOutcomeMulti

    ''' <summary>
    ''' mSelectedRows keeps the caller's grid rows so paid bills can be flagged there afterwards.
    ''' tblBils and tblCodes are filled by ValidateBills and read by CreateOutcomes. TXT turns the
    ''' payable amount into words.
    ''' </summary>
    Private mSelectedRows As DataGridViewSelectedRowCollection, tblBils As DataTable, tblCodes As DataTable, TXT As New clsAmoutText

    ''' <summary>
    ''' These rows are the grid rows. Those whose bills are checked get marked isPaid and isLocked after a successful run.
    ''' </summary>
    Public Sub New(ByVal SelectedRows As DataGridViewSelectedRowCollection)

        ' This call is required by the Windows Form Designer.
        mSelectedRows = SelectedRows
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub frmOutcomeMulti_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Clears fOutcomeMulti, which would otherwise keep pointing at this closed form.
        fOutcomeMulti = Nothing

    End Sub

   
    Private Sub frmOutcomeMulti_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Μαζική εξόφληση παραστατικών"
        lstBils.CheckBoxes = True
        lstBils.View = View.Details
        lstBils.MultiSelect = False
        lstBils.GridLines = True
        lstBils.FullRowSelect = True
        lstBils.Columns.Add("Προμηθευτής", 230, HorizontalAlignment.Left)
        lstBils.Columns.Add("Παραστατικό", 140, HorizontalAlignment.Left)
        lstBils.Columns.Add("Είδος παρ/κού", 140, HorizontalAlignment.Left)
        lstBils.Columns.Add("Ημερ. παρ/κού", 120, HorizontalAlignment.Left)
        lstBils.Columns.Add("Ποσό", 120, HorizontalAlignment.Left)
        ' Outside the current year the date defaults to 31 December of the budget year, so it
        ' passes the year check in ValidateBills. CDate parses "31/12/..." by the current culture,
        ' so that culture needs a day-first date order.
        If Organization.Budget.BudgetYear <> Date.Now.Year Then
            DateOutcome.Value = CDate("31/12/" & Organization.Budget.BudgetYear)
        Else
            ' Today is formatted with FormatDateSimple and parsed back, so the picker holds only
            ' what that format keeps.
            DateOutcome.Value = CDate(Date.Now.ToString(FormatDateSimple))
        End If

        ShowSelectedBills()
    End Sub
    ''' <summary>
    ''' Adds one checked item per grid row and shows the count and total. The item Tag holds idBill,
    ''' which ValidateBills turns into the bill query. The Tag of the second column holds the raw
    ''' amount, which lstBils_ItemChecked sums instead of parsing the currency text.
    ''' </summary>
    Private Sub ShowSelectedBills()
        Dim R As DataGridViewRow = Nothing, Item As ListViewItem = Nothing, Total As Decimal = 0

        Exc = ""
        Try
            For Each R In mSelectedRows
                Item = lstBils.Items.Add(R.Cells("Supplier").Value)
                Item.SubItems.Add(R.Cells("Receipt").Value)
                Item.SubItems.Add(R.Cells("InvoiceType").Value)
                ' The date column is written with FormatDateSimple and read back with CDate in
                ' ValidateBills to compare with the outcome date, so both must agree on the
                ' format.
                Item.SubItems.Add(CDate(R.Cells("DateBill").Value).ToString(FormatDateSimple))
                Item.SubItems.Add(CDec(R.Cells("Amount").Value).ToString("C"))
                Item.Tag = R.Cells("idBill").Value
                Item.Checked = True
                Item.SubItems(1).Tag = R.Cells("Amount").Value
                ' The total is summed from the cell values, not from the formatted text.
                Total += R.Cells("Amount").Value
            Next
            lblHint.Text = lstBils.CheckedItems.Count & " παραστατικά προς εξόφληση συνολικού ποσού: " & Total.ToString("C")
        Catch ex As Exception
            Exc = ex.Message
        End Try

        ' On a conversion failure, such as an empty date cell, the items added so far stay in the
        ' list and the error is logged and shown.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Return
        End If

    End Sub
    
    Private Sub CreateOutcomes()
        ' Each parameter is created once. Budget, outcome date and user are set before the loop,
        ' and the rest are overwritten per bill, so one command serves every row.
        Dim Conn As VistaDBConnection = Nothing, _
            cmd As VistaDBCommand = Nothing, r As DataRow = Nothing, _
            p0 As New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1), _
            p1 As New VistaDBParameter("@idBill", VistaDBType.BigInt, 8, 1), _
            p2 As New VistaDBParameter("@idOutcomeType", VistaDBType.BigInt, 8, 1), _
            p21 As New VistaDBParameter("@idDrawingBudget", VistaDBType.Int, 4, 1), _
            p22 As New VistaDBParameter("@idSupplier", VistaDBType.Int, 4, 1), _
            p23 As New VistaDBParameter("@idInvoiceType", VistaDBType.Int, 4, 1), _
            p24 As New VistaDBParameter("@Receipt", VistaDBType.NVarChar, 20, 1), _
            p3 As New VistaDBParameter("@Amount", VistaDBType.Money), _
            p4 As New VistaDBParameter("@FPA", VistaDBType.Money), _
            p7 As New VistaDBParameter("@idUser", VistaDBType.Int, 4, 1), _
            p8 As New VistaDBParameter("@AmountText", VistaDBType.NVarChar, 150, 1), _
            p5 As New VistaDBParameter("@DateOutcome", VistaDBType.SmallDateTime), _
            p6 As New VistaDBParameter("@DateBill", VistaDBType.SmallDateTime), _
            p9 As New VistaDBParameter("@TaxPercent", VistaDBType.Decimal), _
            p91 As New VistaDBParameter("@TaxAmount", VistaDBType.Money), _
            p92 As New VistaDBParameter("@TaxComments", VistaDBType.NVarChar, 150, 1), _
            p11 As New VistaDBParameter("@TaxPurpose", VistaDBType.Int, 4, 1), _
            p10 As New VistaDBParameter("@MTPYPercent", VistaDBType.Decimal), _
            p13 As New VistaDBParameter("@MTPYStampPercent", VistaDBType.Decimal), _
            p12 As New VistaDBParameter("@MTPYOGAPercent", VistaDBType.Decimal), _
            p14 As New VistaDBParameter("@IKAEmployerPercent", VistaDBType.Decimal), _
            p15 As New VistaDBParameter("@IKAEmployeePercent", VistaDBType.Decimal), _
            p16 As New VistaDBParameter("@MTPYAmount", VistaDBType.Money), _
            p17 As New VistaDBParameter("@MTPYStampAmount", VistaDBType.Money), _
            p18 As New VistaDBParameter("@MTPYOGAAmount", VistaDBType.Money), _
            p19 As New VistaDBParameter("@IKAEmployerAmount", VistaDBType.Money), _
            p20 As New VistaDBParameter("@IKAEmployeeAmount", VistaDBType.Money), _
            p25 As New VistaDBParameter("@ToCustSup", VistaDBType.Bit, 1, 1), _
            TaxP As Decimal, TaxType As TaxTypes = TaxTypes.Regular, MTPY As Decimal, _
            IKAEmployer As Decimal, IKAEmployee As Decimal, TaxCalculator As clsTaxCalculator = Nothing

        Exc = ""
        Try
            ' One calculator is reused: SetValues replaces its inputs for each bill before
            ' CalculateTaxes.
            TaxCalculator = New clsTaxCalculator(0D, 0D, 0D, 0D, 0D, 0D)

            Conn = New VistaDBConnection
            cmd = New VistaDBCommand

            ' Builds its own connection from myMod.Conn's connection string rather than using the
            ' Conn that ValidateBills opens.
            Conn.ConnectionString = myMod.Conn.ConnectionString
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = Conn
            cmd.CommandText = "usp_CreateOutcomeFromBill"
            p0.Value = Organization.Budget.IdBudget
            p5.Value = DateOutcome.Value.ToString(FormatDateSimple)
            p7.Value = LoggedUser.IdUser
            cmd.Parameters.AddRange(New VistaDBParameter() {p0, p1, p2, p21, p22, p23, p24, p3, p4, p7, p8, p5, p6, p11, p9, p91, p92, p10, p13, p12, p14, p15, p16, p17, p18, p19, p20, p25})
            Conn.Open()
            ' One ExecuteNonQuery per row of tblBils, that is, per checked bill. The calls run one
            ' by one, so if the third bill throws, the first two have already executed, the loop
            ' stops and the grid is left unmarked.
            For Each r In tblBils.Rows
                TaxP = CType(r("TaxPercent"), Decimal)
                TaxType = TaxTypes.Regular

                ' Finds the first TaxPercents entry equal to the rate rounded to two places (20
                ' becomes 20.00) and takes the TaxPurposes entry at the same index. With no match,
                ' TaxType stays Regular.
                For i As Integer = 0 To TaxPercents.Length - 1
                    If TaxPercents(i) = CType(TaxP.ToString("0.00"), Decimal) Then
                        TaxType = TaxPurposes(i)
                        Exit For
                    End If
                Next
                MTPY = CType(r("MTPYPercent"), Decimal)
                IKAEmployer = CType(r("IKAEmployerPercent"), Decimal)
                IKAEmployee = CType(r("IKAEmployeePercent"), Decimal)
                p1.Value = r("idBill")
                p2.Value = r("idOutcomeType")
                p21.Value = r("idDrawingBudget")
                p22.Value = r("idSupplier")
                p23.Value = r("idInvoiceType")
                p24.Value = r("Receipt")
                p3.Value = r("Amount")
                p4.Value = r("FPA")
                p6.Value = r("DateBill")
                p25.Value = r("ToCustSup")
                p9.Value = TaxP
                TaxCalculator.SetValues(CType(r("Amount"), Decimal), CType(r("FPA"), Decimal), TaxP, _
                                        MTPY, _
                                        IKAEmployer, _
                                        IKAEmployee)
                TaxCalculator.CalculateTaxes()

                ' Each figure goes through ToString("0.00") and back to Decimal, which rounds it
                ' to two places (12.3449 becomes 12.34). Both steps use the current culture, so
                ' the decimal separator survives the round trip.
                p91.Value = CType(TaxCalculator.TaxAmount.ToString("0.00"), Decimal)
                p10.Value = CType(MTPY.ToString("0.00"), Decimal)
                p13.Value = CType(TaxCalculator.MTPYStampPercent.ToString("0.00"), Decimal)
                p12.Value = CType(TaxCalculator.MTPYOGAPercent.ToString("0.00"), Decimal)
                p14.Value = CType(IKAEmployer.ToString("0.00"), Decimal)
                p15.Value = CType(IKAEmployee.ToString("0.00"), Decimal)
                p16.Value = CType(TaxCalculator.MTPYAmount.ToString("0.00"), Decimal)
                p17.Value = CType(TaxCalculator.MTPYStampAmount.ToString("0.00"), Decimal)
                p18.Value = CType(TaxCalculator.MTPYOGAAmount.ToString("0.00"), Decimal)
                p19.Value = CType(TaxCalculator.IKAEmployerAmount.ToString("0.00"), Decimal)
                p20.Value = CType(TaxCalculator.IKAEmployeeAmount.ToString("0.00"), Decimal)
                ' The amount in words comes from the calculator's Payable, not from the bill's raw
                ' Amount.
                p8.Value = TXT.LongToEuroFullText(TaxCalculator.Payable, EuroTextFormats.FirstPerson)
                ' For example, TaxP 20 gives 0.2, which the "P" format shows as a percentage,
                ' followed by the withheld amount in currency format.
                p92.Value = "Παρακρατήθηκε φόρος " & (TaxP / 100).ToString("P") & " ποσό " & TaxCalculator.TaxAmount.ToString("C")
                cmd.ExecuteNonQuery()
            Next
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        ' On success the list is emptied, and only grid rows whose idBill is in tblBils (the
        ' checked ones) are flagged isPaid and isLocked; unchecked rows stay as they were.
        If Exc.Length <= 0 Then
            lstBils.Items.Clear()
            For Each gRow As DataGridViewRow In mSelectedRows
                If tblBils.Select("idBill=" & CLng(gRow.Cells("idBill").Value)).Length > 0 Then
                    gRow.Cells("isPaid").Value = True
                    gRow.Cells("isLocked").Value = True
                End If
            Next
            MsgBox("Η μαζική εξόφληση παραστατικών ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
        Else
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Runs blocking checks: date order via CompareDates, outcome date inside the budget year, and
    ''' no bill dated after the outcome date. It also runs one non-blocking check: per budget code,
    ''' the summed checked amounts against ForecastRest. Blocking failures are reported together and
    ''' cancel the run. Overspending only asks for confirmation, and CreateOutcomes runs when all
    ''' checks pass or the user accepts.
    ''' </summary>
    Private Sub ValidateBills()
        Dim idBudget As VistaDBParameter = New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1), OK As Boolean = True, DateError As Boolean = False, _
            MoreThanById As Boolean = False, LastOutcomeDate As Object = Nothing, tx As String = "", Item As ListViewItem = Nothing, R As DataRow = Nothing, _
            rsl As clsCompareResult = Nothing, hs As Hashtable = Nothing, sum As Decimal = 0, plafon As Decimal = 0, _
            rsltText As String = "", alerts As String = "", ALert As Boolean = False

        Exc = ""
        Try
            hs = New Hashtable
            ' Resets colours so only the bills failing this run end up maroon.
            For Each Item In lstBils.Items
                Item.ForeColor = Color.Black
            Next
            ' Builds the IN list. Each tag passes through CLng, so the text holds only integers:
            ' tags 5 and 9 give "5,9,", and the trailing comma is cut next.
            For Each Item In lstBils.CheckedItems
                tx &= CLng(Item.Tag) & ","
            Next
            ' Needs at least one checked item; lstBils_ItemChecked disables the button when none
            ' is checked.
            tx = tx.Substring(0, tx.LastIndexOf(","))
            tx = Trim(tx)
            ClearDataset()
            idBudget.Value = Organization.Budget.IdBudget
            ' The parameter goes on the reused cmdSP and is cleared in Finally, so repeated runs
            ' do not add it twice.
            cmdSP.Parameters.Add(idBudget)
            cmdSP.CommandText = "usp_GetOutcomeLookups"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen)
            ' The stored procedure's four result sets are named by position; of these, only
            ' "codes" is read in this form.
            dsGen.Tables(0).TableName = "codes"
            dsGen.Tables(1).TableName = "invoicetypes"
            dsGen.Tables(2).TableName = "outcometypes"
            dsGen.Tables(3).TableName = "cums"

            adGen.SelectCommand = cmdTXT
            cmdTXT.CommandText = "SELECT * FROM tblBills WHERE idBill IN (" & tx & ")"
            adGen.Fill(dsGen, "bills")
            tblBils = dsGen.Tables("bills")
            tblCodes = dsGen.Tables("codes")

            cmdTXT.CommandText = "SELECT MAX(DateOutcome) FROM tblOutcomes"
            ' The latest outcome date across all of tblOutcomes is what CompareDates weighs the
            ' new date against.
            LastOutcomeDate = cmdTXT.ExecuteScalar
            rsl = CompareDates(DateOutcome.Value, LastOutcomeDate, Nothing, FormStates.CreateNew, Purposes.OUTCOME, Nothing)
            ' OK starts from the CompareDates result. Later checks can only set it False, and each
            ' appends its reason to rsltText.
            OK = rsl.Result
            rsltText &= rsl.Message & vbNewLine

            If Organization.Budget.BudgetYear <> DateOutcome.Value.Year Then
                OK = False
                rsltText &= "Η ημερομηνία των ενταλμάτων που επιλέξατε είναι εκτός οικονομικής χρήσης (" & Organization.Budget.BudgetYear & ")." & vbNewLine
            End If

            For Each Item In lstBils.CheckedItems
                ' Compares each displayed bill date with the outcome date and marks later ones
                ' maroon.
                If CDate(Item.SubItems(3).Text) > DateOutcome.Value Then
                    DateError = True
                    Item.ForeColor = Color.Maroon
                End If
            Next

            If DateError Then
                OK = False
                rsltText &= "Ένα τουλάχιστον παραστατικό έχει ημερομηνία μεταγενέστερη από την ημερομηνία ενταλμάτων που επιλέξατε." & vbNewLine
            End If
            'ελεγχος παραστατικού ως προς το υπολοιπο του κεφαλαίου προϋπολογισμού
            For Each R In tblBils.Rows
                ' Sums the checked amounts per idDrawingBudget in hs, keyed by the id as text;
                ' bills of 100 and 50 on code 7 leave hs("7") = 150.
                If hs(CType(R("idDrawingBudget"), String)) Is Nothing Then
                    hs.Add(CStr(R("idDrawingBudget")), CType(R("Amount"), Decimal))
                Else
                    sum = CType(hs(CType(R("idDrawingBudget"), String)), Decimal)
                    sum += CType(R("Amount"), Decimal)
                    hs(CType(R("idDrawingBudget"), String)) = sum
                End If
            Next
            For Each tx In hs.Keys
                ' Takes the code row for that id. With ForecastRest 120, the example above yields
                ' an alert of 30 over. If no row matches, indexing (0) throws and the run ends in
                ' the error path.
                R = tblCodes.Select("idDrawingBudget=" & tx)(0)
                sum = CType(hs(tx), Decimal)
                plafon = CType(R("ForecastRest"), Decimal)
                If sum > plafon Then
                    alerts &= R("BudgetCode") & ": " & R("Title") & " κατά " & (sum - plafon).ToString("C") & vbNewLine
                    ALert = True
                End If
            Next

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        ' An exception, including one from loading the lookups, ends the run here before any check
        ' is reported.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Return
        End If

        If Not OK Then
            MsgBox("Η μαζική εξόφληση παραστατικών ακυρώθηκε επειδή" & vbNewLine & rsltText, MsgBoxStyle.Exclamation, MSGActCancel)
            Exit Sub
        End If

        ' Overspending is a warning: answering No stops the run, and Yes goes on to create the
        ' outcomes.
        If ALert Then
            If MsgBox("ΠΡΟΣΟΧΗ!" & vbNewLine & "Θα προκληθεί υπέρβαση του διαθέσιμου υπολοίπου στα πιο κάτω κεφ. προϋπολογισμού:" & vbNewLine & alerts & vbNewLine & _
                      "Θέλετε οποσδήποτε να πραγματοποιηθεί η μαζική εξόφληση των παραστατικών;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        End If

        ' CreateOutcomes works on the tblBils just loaded above.
        CreateOutcomes()
    End Sub
    Private Sub btnCreateOutcomes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateOutcomes.Click
        ' The count appears twice because each bill gets exactly one payment order.
        If MsgBox("Πρόκειται να καταχωρηθούν " & lstBils.CheckedItems.Count & " εντάλματα πληρωμής για την εξόφληση αντίστοιχα " & lstBils.CheckedItems.Count & " παραστατικών." & vbNewLine & MSGSure, _
                    MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        ValidateBills()
    End Sub

    ''' <summary>
    ''' Recomputes the total from the raw amounts kept in the second column's Tag. The button is
    ''' enabled only while at least one bill is checked.
    ''' </summary>
    Private Sub lstBils_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lstBils.ItemChecked
        Dim Total As Decimal = 0, Item As ListViewItem = Nothing
        For Each Item In lstBils.CheckedItems
            Total += CDec(Item.SubItems(1).Tag)
        Next
        lblHint.Text = lstBils.CheckedItems.Count & " παραστατικά προς εξόφληση συνολικού ποσού: " & Total.ToString("C")
        btnCreateOutcomes.Enabled = lstBils.CheckedItems.Count > 0
    End Sub

End Class
