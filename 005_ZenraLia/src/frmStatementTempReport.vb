' Builds and shows a Stimulsoft report for one statement, chosen by the id passed to the
' constructor. On Load, LoadData runs a stored procedure through the shared command, adapter and
' dataset; on success it calls LoadReports. LoadReports reads the statement header (table 0) and
' its debt rows (table 1), works out gross amounts, taxes, stamp charges, late surcharges and
' totals, and writes them as text into a one-row DataTable. That table is bound to a report
' template shown in the form's viewer. Save and Print then act on that report, and the main
' window's Print and Save buttons stay disabled until it has been built.
Imports Stimulsoft.Report
Public Class frmStatementTempReport
    Private repStatement As New StiReport
    ''' <summary>
    ''' Set to True only as the last step of a successful LoadReports, so it stays False if loading
    ''' or building the report fails.
    ''' </summary>
    Public ReportRendered As Boolean
    Private mIdStatement As Integer
    ''' <summary>
    ''' Replaced with a new instance at the start of each LoadData; LoadReports uses it to turn the
    ''' final total into text.
    ''' </summary>
    Private TXTConv As New clsAmoutText

    ''' <summary>
    ''' Only stores the statement id; no data is read until the Load event runs LoadData.
    ''' </summary>
    Public Sub New(ByVal IdStatement As Integer)

        mIdStatement = IdStatement

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Records this form as the active one before ButtonStates runs, so the button refresh sees
    ''' this form.
    ''' </summary>
    Private Sub frmStatementTempReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' The key passed to RemoveForm must match the one used with LoadedForms.Add in Load; the
    ''' global reference is then cleared so the form is not reused after it closes.
    ''' </summary>
    Private Sub frmStatementTempReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveForm("fStatementTempReport")
        Deactivating()
        fStatementTempReport = Nothing
    End Sub

    Private Sub frmStatementTempReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "Επισκόπηση προσωρινής δήλωσης απόδοσης φόρου και και τελών χαρτοσήμου"
        MdiParent = fMain
        ' The localization comes from an embedded resource and is loaded before any report is
        ' built, so the viewer built later in LoadReports uses it.
        Using rs As IO.Stream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("ZenraLia.grk.xml")
            StiConfig.LoadLocalization(rs)
        End Using
        ' Print and Save stay disabled until LoadReports has built the report; a failed load
        ' leaves them off.
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False
        LoadedForms.Add(Me, "fStatementTempReport", Nothing, Nothing)
        LoadData()
    End Sub
    ''' <summary>
    ''' Fills the shared dataset with the result sets of one procedure call. Errors are collected in
    ''' the global Exc instead of being thrown, so the connection and command are always cleaned up
    ''' before the error is logged and shown. LoadReports runs only when Exc is still empty.
    ''' </summary>
    Private Sub LoadData()
        ' The value is set inside the Try from the id given to the constructor.
        Dim prmStatement As New VistaDB.Provider.VistaDBParameter("@idStatement", VistaDB.VistaDBType.Int, 4, 1)
        Dim Memo As DataRow = Nothing
        Exc = ""
        Try
            TXTConv = New clsAmoutText
            ' Runs before the fill so dsGen holds only this statement's tables. LoadReports reads
            ' them by position as Tables(0) and Tables(1).
            ClearDataset()
            adGen.SelectCommand = cmdSP
            prmStatement.Value = mIdStatement
            cmdSP.Parameters.Add(prmStatement)
            cmdSP.CommandText = "usp_GetTaxTempStatement"
            Conn.Open()
            adGen.Fill(dsGen)
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Runs even when Open fails, so the shared connection is never left open.
            Conn.Close()
            ' cmdSP is shared, so its parameters are cleared here; otherwise the next call on it
            ' would still carry @idStatement.
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            LoadReports()
        End If

    End Sub
    ''' <summary>
    ''' Returns an empty string for zero or negative values, so a report cell is blank rather than
    ''' showing a zero. A money value is first rounded to two decimals, then printed in the current
    ''' culture's currency format; for example, 12.344 becomes 12.34 with the currency sign. A rate
    ''' such as 23 comes out as 23 with two decimals followed by a percent sign.
    ''' </summary>
    Private Function NumToString(ByVal Number As Decimal, ByVal IsMoney As Boolean) As String
        NumToString = ""
        If Number > 0 Then
            If IsMoney Then
                NumToString = CDec(Number.ToString("0.00")).ToString("C")
            Else
                NumToString = Number.ToString("0.00") & "%"
            End If
        End If
    End Function
    ''' <summary>
    ''' DataTable.Compute("SUM(...)") returns DBNull when no row matches the filter, and this turns
    ''' that case into 0.
    ''' </summary>
    Private Function NullNumber(ByVal Number As Object) As Decimal
        NullNumber = 0
        If Not Number Is DBNull.Value Then
            NullNumber = CDec(Number)
        End If
    End Function
    ''' <summary>
    ''' Works in a fixed order. It first fills the header columns. It then splits the debts into the
    ''' group with StampPercent equal to 0 and the group above 0, and sums the base taxes. Next it
    ''' works out late surcharges on those bases and only then raises the running variables to base
    ''' plus surcharge. Several statements below depend on reading a variable before or after that
    ''' change.
    ''' </summary>
    Private Sub LoadReports()
        Dim dt As DataTable = Nothing
        Dim nrow As DataRow = Nothing
        Dim Memo As DataRow = Nothing
        Dim TblStatement As DataTable = Nothing
        Dim TblDebts As DataTable = Nothing
        Dim CommMemo As String = ""
        Exc = ""
        Dim TAXComp As Decimal
        Dim TAXFree As Decimal
        Dim TAX As Decimal
        Dim StampTax As Decimal
        Dim StampOga As Decimal
        Dim StampTaxLow As Decimal
        Dim StampOgaLow As Decimal
        Dim AMNT As Decimal
        Dim TotCompTax As Decimal
        Dim TotCompLTax As Decimal
        Dim TotTax As Decimal
        Dim TotLTax As Decimal
        Dim drStps() As DataRow

        ' Any exception here, including a missing header row (Rows(0)) or a value that cannot be
        ' cast, is caught at the end and reported through Exc.
        Try
            TblStatement = dsGen.Tables(0)
            TblDebts = dsGen.Tables(1)
            Memo = TblStatement.Rows(0)
            ' Every column is a string because each figure is formatted here. The report template
            ' only places the text.
            dt = New DataTable("Statement")
            dt.Columns.Add("DateStatement", Type.GetType("System.String"))
            dt.Columns.Add("DOY", Type.GetType("System.String"))
            dt.Columns.Add("AFM", Type.GetType("System.String"))
            dt.Columns.Add("TimeFrame", Type.GetType("System.String"))
            dt.Columns.Add("BiMonth", Type.GetType("System.String"))
            dt.Columns.Add("OrgTitle", Type.GetType("System.String"))
            dt.Columns.Add("Objective", Type.GetType("System.String"))
            dt.Columns.Add("RepName", Type.GetType("System.String"))
            dt.Columns.Add("RepFName", Type.GetType("System.String"))
            dt.Columns.Add("RepAddress", Type.GetType("System.String"))
            dt.Columns.Add("RepPhone", Type.GetType("System.String"))
            dt.Columns.Add("GrossCommerce", Type.GetType("System.String"))
            dt.Columns.Add("GrossSalaries", Type.GetType("System.String"))
            dt.Columns.Add("GrossFreeLance", Type.GetType("System.String"))
            dt.Columns.Add("GrossCompensation", Type.GetType("System.String"))
            dt.Columns.Add("GrossSumary", Type.GetType("System.String"))
            dt.Columns.Add("TaxCommerce", Type.GetType("System.String"))
            dt.Columns.Add("TaxSalaries", Type.GetType("System.String"))
            dt.Columns.Add("TaxFreeLance", Type.GetType("System.String"))
            dt.Columns.Add("TaxCompensation", Type.GetType("System.String"))
            dt.Columns.Add("TaxStamp", Type.GetType("System.String"))
            dt.Columns.Add("TaxOGA", Type.GetType("System.String"))
            dt.Columns.Add("TaxStampLow", Type.GetType("System.String"))
            dt.Columns.Add("TaxOGALow", Type.GetType("System.String"))
            dt.Columns.Add("TaxSumary", Type.GetType("System.String"))
            dt.Columns.Add("TaxPercFreeLance", Type.GetType("System.String"))
            dt.Columns.Add("TaxPercCompensation", Type.GetType("System.String"))
            dt.Columns.Add("TaxPercStamp", Type.GetType("System.String"))
            dt.Columns.Add("TaxPercOGA", Type.GetType("System.String"))
            dt.Columns.Add("TaxPercStampLow", Type.GetType("System.String"))
            dt.Columns.Add("TaxPercOGALow", Type.GetType("System.String"))
            dt.Columns.Add("PercLateCommerce", Type.GetType("System.String"))
            dt.Columns.Add("PercLateSalaries", Type.GetType("System.String"))
            dt.Columns.Add("PercLateFreeLance", Type.GetType("System.String"))
            dt.Columns.Add("PercLateCompensation", Type.GetType("System.String"))
            dt.Columns.Add("PercLateStamp", Type.GetType("System.String"))
            dt.Columns.Add("PercLateOGA", Type.GetType("System.String"))
            dt.Columns.Add("PercLateStampLow", Type.GetType("System.String"))
            dt.Columns.Add("PercLateOGALow", Type.GetType("System.String"))
            dt.Columns.Add("AmountLateCommerce", Type.GetType("System.String"))
            dt.Columns.Add("AmountLateSalaries", Type.GetType("System.String"))
            dt.Columns.Add("AmountLateFreeLance", Type.GetType("System.String"))
            dt.Columns.Add("AmountLateCompensation", Type.GetType("System.String"))
            dt.Columns.Add("AmountLateStamp", Type.GetType("System.String"))
            dt.Columns.Add("AmountLateOGA", Type.GetType("System.String"))
            dt.Columns.Add("AmountLateStampLow", Type.GetType("System.String"))
            dt.Columns.Add("AmountLateOGALow", Type.GetType("System.String"))
            dt.Columns.Add("SumaryCommerce", Type.GetType("System.String"))
            dt.Columns.Add("SumarySalaries", Type.GetType("System.String"))
            dt.Columns.Add("SumaryFreeLance", Type.GetType("System.String"))
            dt.Columns.Add("SumaryCompensation", Type.GetType("System.String"))
            dt.Columns.Add("SumaryStamp", Type.GetType("System.String"))
            dt.Columns.Add("SumaryOGA", Type.GetType("System.String"))
            dt.Columns.Add("SumaryStampLow", Type.GetType("System.String"))
            dt.Columns.Add("SumaryOGALow", Type.GetType("System.String"))
            dt.Columns.Add("SumaryAllCompensation", Type.GetType("System.String"))
            dt.Columns.Add("TotCompensationTaxes", Type.GetType("System.String"))
            dt.Columns.Add("TotLateCompTaxes", Type.GetType("System.String"))
            dt.Columns.Add("TotalTaxes", Type.GetType("System.String"))
            dt.Columns.Add("TotalLateTaxes", Type.GetType("System.String"))
            dt.Columns.Add("Total", Type.GetType("System.String"))
            dt.Columns.Add("TotalText", Type.GetType("System.String"))

            dt.Columns.Add("AccName", Type.GetType("System.String"))
            dt.Columns.Add("AccAddress", Type.GetType("System.String"))
            dt.Columns.Add("AccAFM", Type.GetType("System.String"))
            dt.Columns.Add("AccDOY", Type.GetType("System.String"))
            dt.Columns.Add("AccLicense", Type.GetType("System.String"))
            dt.Columns.Add("AccLicType", Type.GetType("System.String"))

            nrow = dt.NewRow
            ' Carriage return and line feed pairs are replaced first, then any lone carriage
            ' returns. In the other order, each pair would leave a stray line feed after the <br>
            ' tag.
            CommMemo = CStr(Memo.Item("OrgTitle"))
            CommMemo = CommMemo.Replace(Chr(13) & Chr(10), "<br>")
            CommMemo = CommMemo.Replace(Chr(13), "<br>")
            nrow.Item("DateStatement") = CDate(Memo.Item("DateStatement")).ToString(FormatDateSimple)
            nrow.Item("OrgTitle") = CommMemo
            nrow.Item("DOY") = Organization.DOY
            nrow.Item("AFM") = Organization.AFM
            nrow.Item("BiMonth") = Memo.Item("BiMonth") & ". Δίμηνο " & Organization.Budget.BudgetYear
            nrow.Item("TimeFrame") = CDate(Memo.Item("DateFrom")).ToString(FormatDateSimple) & " - " & CDate(Memo.Item("DateTo")).ToString(FormatDateSimple)
            nrow.Item("Objective") = Memo.Item("Objective")
            nrow.Item("RepName") = Memo.Item("RepName")
            nrow.Item("RepFName") = Memo.Item("RepFName")
            nrow.Item("RepAddress") = Memo.Item("RepAddress")
            nrow.Item("RepPhone") = Memo.Item("RepPhone")

            ' The Acc values go through CStr, so a DBNull in these header columns raises an
            ' exception that the outer Catch reports. An empty value gives the label padded with
            ' dots to 40 characters, which leaves a dotted blank on the report.
            If CStr(Memo.Item("AccName")).Length > 0 Then
                nrow.Item("AccName") = "Ονομ/μο: " & CStr(Memo.Item("AccName"))
            Else
                nrow.Item("AccName") = "Ονομ/μο: ".PadRight(40, "."c)
            End If

            If CStr(Memo.Item("AccAddress")).Length > 0 Then
                nrow.Item("AccAddress") = "Δ/νση: " & CStr(Memo.Item("AccAddress"))
            Else
                nrow.Item("AccAddress") = "Δ/νση: ".PadRight(40, "."c)
            End If

            If CStr(Memo.Item("AccAFM")).Length > 0 Then
                nrow.Item("AccAFM") = "Α.Φ.Μ.: " & CStr(Memo.Item("AccAFM"))
            Else
                nrow.Item("AccAFM") = "Α.Φ.Μ.: ".PadRight(40, "."c)
            End If

            If CStr(Memo.Item("AccDOY")).Length > 0 Then
                nrow.Item("AccDOY") = "Δ.Ο.Υ.: " & CStr(Memo.Item("AccDOY"))
            Else
                nrow.Item("AccDOY") = "Δ.Ο.Υ.: ".PadRight(40, "."c)
            End If

            If CStr(Memo.Item("AccLicense")).Length > 0 Then
                nrow.Item("AccLicense") = "Α.Μ. αδείας: " & CStr(Memo.Item("AccLicense"))
            Else
                nrow.Item("AccLicense") = "Α.Μ. αδείας: ".PadRight(40, "."c)
            End If

            If CStr(Memo.Item("AccLicType")).Length > 0 Then
                nrow.Item("AccLicType") = "Κατηγ. αδείας.: " & CStr(Memo.Item("AccLicType"))
            Else
                nrow.Item("AccLicType") = "Κατηγ. αδείας.: ".PadRight(40, "."c)
            End If

            TAXFree = 0
            TAXComp = 0
            TAX = 0
            StampTax = 0
            StampOga = 0
            StampTaxLow = 0
            StampOgaLow = 0
            AMNT = 0
            TotCompTax = 0
            TotCompLTax = 0
            TotTax = 0
            TotLTax = 0
            drStps = Nothing

            ' Sum of Tax over debts whose StampPercent is 0. It stays 0 when there are none, and
            ' it is reused below for the late amounts and the total.
            TAXFree = NullNumber(TblDebts.Compute("SUM(Tax)", "StampPercent=0"))

            If TblDebts.Select("StampPercent=0").Length > 0 Then
                ' Only the first matching row's TaxPercent is shown, even if the other rows in
                ' this group have a different rate.
                nrow.Item("TaxPercFreeLance") = NumToString(CDec(TblDebts.Select("StampPercent=0")(0).Item("TaxPercent")), False)
                nrow.Item("TaxFreeLance") = TblDebts.Compute("SUM(Tax)", "StampPercent=0")
            Else
                nrow.Item("TaxPercFreeLance") = ""
                nrow.Item("TaxFreeLance") = ""
            End If

            ' The branch fills the group of debts with StampPercent above 0. StampsForTax(0)
            ' supplies the rate for the columns ending in Low, and StampsForTax(1) the rate for
            ' the plain stamp and OGA columns.
            If TblDebts.Select("StampPercent>0").Length > 0 Then
                nrow.Item("TaxPercCompensation") = NumToString(CDec(TblDebts.Select("StampPercent>0")(0).Item("TaxPercent")), False)


                drStps = TblDebts.Select("StampPercentTax = " & StampsForTax(0))

                ' At least one debt row at this rate is required to fill the rate columns. With
                ' none they stay blank; otherwise the sums include every matching row.
                If drStps.Length > 0 Then

                    nrow.Item("TaxPercStampLow") = NumToString(CDec(drStps(0).Item("StampPercentTax")), False)
                    nrow.Item("TaxPercOGALow") = NumToString(CDec(drStps(0).Item("StampPercentOGA")), False)
                    nrow.Item("TaxStampLow") = NumToString(NullNumber(TblDebts.Compute("SUM(StampTax)", "StampPercentTax = " & StampsForTax(0))), True)
                    nrow.Item("TaxOGALow") = NumToString(NullNumber(TblDebts.Compute("SUM(StampOGA)", "StampPercentTax = " & StampsForTax(0))), True)
                Else
                    nrow.Item("TaxPercStampLow") = ""
                    nrow.Item("TaxPercOGALow") = ""
                    nrow.Item("TaxStampLow") = ""
                    nrow.Item("TaxOGALow") = ""
                End If

                drStps = TblDebts.Select("StampPercentTax = " & StampsForTax(1))

                If drStps.Length > 0 Then
                    nrow.Item("TaxPercStamp") = NumToString(CDec(drStps(0).Item("StampPercentTax")), False)
                    nrow.Item("TaxPercOGA") = NumToString(CDec(drStps(0).Item("StampPercentOGA")), False)
                    nrow.Item("TaxStamp") = NumToString(NullNumber(TblDebts.Compute("SUM(StampTax)", "StampPercentTax = " & StampsForTax(1))), True)
                    nrow.Item("TaxOGA") = NumToString(NullNumber(TblDebts.Compute("SUM(StampOGA)", "StampPercentTax = " & StampsForTax(1))), True)
                Else
                    nrow.Item("TaxPercStamp") = ""
                    nrow.Item("TaxPercOGA") = ""
                    nrow.Item("TaxStamp") = ""
                    nrow.Item("TaxOGA") = ""
                End If

                ' CDec is used directly because this branch runs only when matching rows exist.
                ' TAXComp is later raised to include its surcharge, while TAX keeps the base for
                ' the late total.
                TAXComp = CDec(TblDebts.Compute("SUM(Tax)", "StampPercent>0"))
                TAX = CDec(TblDebts.Compute("SUM(Tax)", "StampPercent>0"))

                nrow.Item("TaxCompensation") = NumToString(TAXComp, True)
                StampTaxLow = NullNumber(TblDebts.Compute("SUM(StampTax)", "StampPercentTax = " & StampsForTax(0)))
                StampOgaLow = NullNumber(TblDebts.Compute("SUM(StampOGA)", "StampPercentTax = " & StampsForTax(0)))
                StampTax = NullNumber(TblDebts.Compute("SUM(StampTax)", "StampPercentTax = " & StampsForTax(1)))
                StampOga = NullNumber(TblDebts.Compute("SUM(StampOGA)", "StampPercentTax = " & StampsForTax(1)))

                ' Built from the base amounts before any surcharge is added, so
                ' TotCompensationTaxes shows charges without late amounts.
                TotCompTax = TAXComp + StampTax + StampOga + StampTaxLow + StampOgaLow
            Else
                nrow.Item("TaxPercCompensation") = ""
                nrow.Item("TaxPercStamp") = ""
                nrow.Item("TaxPercOGA") = ""
                nrow.Item("TaxPercStampLow") = ""
                nrow.Item("TaxPercOGALow") = ""

                nrow.Item("TaxCompensation") = ""
                nrow.Item("TaxStampLow") = ""
                nrow.Item("TaxOGALow") = ""
                nrow.Item("TaxStamp") = ""
                nrow.Item("TaxOGA") = ""

            End If



            nrow.Item("GrossCommerce") = NumToString(CDec(Memo.Item("AmountCommerce")), True)
            nrow.Item("GrossSalaries") = NumToString(CDec(Memo.Item("AmountSalaries")), True)
            nrow.Item("GrossFreeLance") = NumToString(NullNumber(TblDebts.Compute("SUM(Gross)", "StampPercent=0")), True)
            nrow.Item("GrossCompensation") = NumToString(NullNumber(TblDebts.Compute("SUM(Gross)", "StampPercent>0")), True)

            ' Sums the raw values and formats once. The group sums go through NullNumber, so an
            ' empty group adds 0.
            nrow.Item("GrossSumary") = NumToString(CDec(Memo.Item("AmountCommerce") + Memo.Item("AmountSalaries") + _
                                                         NullNumber(TblDebts.Compute("SUM(Gross)", "StampPercent=0")) + _
                                                         NullNumber(TblDebts.Compute("SUM(Gross)", "StampPercent>0")) _
                                                         ), True)

            nrow.Item("TaxCommerce") = NumToString(CDec(Memo.Item("TaxCommerce")), True)
            nrow.Item("TaxSalaries") = NumToString(CDec(Memo.Item("TaxSalaries")), True)
            ' Overwrites the unformatted sum written to this column earlier with currency text, or
            ' blank when the sum is 0.
            nrow.Item("TaxFreeLance") = NumToString(TAXFree, True)


            nrow.Item("PercLateCommerce") = NumToString(CDec(Memo.Item("PercentLateCommerce")), False)
            nrow.Item("PercLateSalaries") = NumToString(CDec(Memo.Item("PercentLateSalaries")), False)
            nrow.Item("PercLateFreeLance") = NumToString(CDec(Memo.Item("PercentLateFlnc")), False)
            nrow.Item("PercLateCompensation") = NumToString(CDec(Memo.Item("PercentLateComp")), False)
            nrow.Item("PercLateStamp") = NumToString(CDec(Memo.Item("PercentLateStampTax")), False)
            nrow.Item("PercLateOGA") = NumToString(CDec(Memo.Item("PercentLateStampOGA")), False)
            nrow.Item("PercLateStampLow") = NumToString(CDec(Memo.Item("PercentLateStampTaxLow")), False)
            nrow.Item("PercLateOGALow") = NumToString(CDec(Memo.Item("PercentLateStampOGALow")), False)


            ' Each late amount is base × rate ÷ 100. For example, TaxCommerce 200 at 10 gives
            ' 20.00. These use the base variables, before they are raised to include the surcharge
            ' further down.
            nrow.Item("AmountLateCommerce") = NumToString(CDec(Memo.Item("TaxCommerce") * Memo.Item("PercentLateCommerce") / 100), True)
            nrow.Item("AmountLateSalaries") = NumToString(CDec(Memo.Item("TaxSalaries") * Memo.Item("PercentLateSalaries") / 100), True)
            nrow.Item("AmountLateFreeLance") = NumToString(CDec(TAXFree * Memo.Item("PercentLateFlnc") / 100), True)
            nrow.Item("AmountLateCompensation") = NumToString(CDec(TAXComp * Memo.Item("PercentLateComp") / 100), True)
            nrow.Item("AmountLateStamp") = NumToString(CDec(StampTax * Memo.Item("PercentLateStampTax") / 100), True)
            nrow.Item("AmountLateOGA") = NumToString(CDec(StampOga * Memo.Item("PercentLateStampOGA") / 100), True)
            nrow.Item("AmountLateStampLow") = NumToString(CDec(StampTaxLow * Memo.Item("PercentLateStampTaxLow") / 100), True)
            nrow.Item("AmountLateOGALow") = NumToString(CDec(StampOgaLow * Memo.Item("PercentLateStampOGALow") / 100), True)

            ' Each late amount is rounded to two decimals before it is added, so the total equals
            ' the sum of the rounded amounts shown. For example, 1.004 + 1.004 totals 2.00, not
            ' the 2.01 you would get by rounding 2.008.
            TotCompLTax = CDec(CDec(TAXComp * Memo.Item("PercentLateComp") / 100).ToString("0.00"))
            TotCompLTax += CDec(CDec(StampTax * Memo.Item("PercentLateStampTax") / 100).ToString("0.00"))
            TotCompLTax += CDec(CDec(StampOga * Memo.Item("PercentLateStampOGA") / 100).ToString("0.00"))
            TotCompLTax += CDec(CDec(StampTaxLow * Memo.Item("PercentLateStampTaxLow") / 100).ToString("0.00"))
            TotCompLTax += CDec(CDec(StampOgaLow * Memo.Item("PercentLateStampOGALow") / 100).ToString("0.00"))

            nrow.Item("TotCompensationTaxes") = NumToString(TotCompTax, True)
            nrow.Item("TotLateCompTaxes") = NumToString(TotCompLTax, True)

            ' Each summary is base plus late amount. For example, 200 at 10 gives 220.00. The
            ' variables are left unchanged here.
            nrow.Item("SumaryCommerce") = NumToString(CDec(Memo.Item("TaxCommerce") + _
                                                           (Memo.Item("TaxCommerce") * Memo.Item("PercentLateCommerce") / 100)), True)
            nrow.Item("SumarySalaries") = NumToString(CDec(Memo.Item("TaxSalaries") + _
                                                           (Memo.Item("TaxSalaries") * Memo.Item("PercentLateSalaries") / 100)), True)
            nrow.Item("SumaryFreeLance") = NumToString(CDec(TAXFree + _
                                                           (TAXFree * Memo.Item("PercentLateFlnc") / 100)), True)
            nrow.Item("SumaryCompensation") = NumToString(CDec(TAXComp + _
                                                           (TAXComp * Memo.Item("PercentLateComp") / 100)), True)
            nrow.Item("SumaryStamp") = NumToString(CDec(StampTax + _
                                                           (StampTax * Memo.Item("PercentLateStampTax") / 100)), True)
            nrow.Item("SumaryOGA") = NumToString(CDec(StampOga + _
                                                           (StampOga * Memo.Item("PercentLateStampOGA") / 100)), True)
            nrow.Item("SumaryStampLow") = NumToString(CDec(StampTaxLow + _
                                                           (StampTaxLow * Memo.Item("PercentLateStampTaxLow") / 100)), True)
            nrow.Item("SumaryOGALow") = NumToString(CDec(StampOgaLow + _
                                                           (StampOgaLow * Memo.Item("PercentLateStampOGALow") / 100)), True)

            ' From this point TAXFree and TAXComp hold base plus surcharge, rounded to two
            ' decimals. Every later use of them expects that combined value.
            TAXFree = CDec(CDec(TAXFree + _
                                (TAXFree * Memo.Item("PercentLateFlnc") / 100)).ToString("0.00"))
            TAXComp = CDec(CDec(TAXComp + _
                               (TAXComp * Memo.Item("PercentLateComp") / 100)).ToString("0.00"))


            ' Sums Tax, StampTax and StampOGA over all debt rows (the empty filter), not only the
            ' two stamp rates, and adds the commerce and salary taxes from the header.
            TotTax = CDec(NullNumber(TblDebts.Compute("SUM(StampTax)", "")) + _
                     NullNumber(TblDebts.Compute("SUM(StampOGA)", "")) + _
                     NullNumber(TblDebts.Compute("SUM(Tax)", "")) + _
                     Memo.Item("TaxCommerce") + _
                     Memo.Item("TaxSalaries"))

            TotLTax = CDec(CDec(Memo.Item("TaxCommerce") * Memo.Item("PercentLateCommerce") / 100).ToString("0.00"))
            TotLTax = CDec(TotLTax + _
                          CDec(CDec(Memo.Item("TaxSalaries") * Memo.Item("PercentLateSalaries") / 100).ToString("0.00")))
            ' The free-lance base is summed again here because TAXFree already includes its
            ' surcharge. TAX is used on the next step for the same reason, instead of TAXComp.
            TotLTax = CDec(TotLTax + _
                          CDec(CDec(NullNumber(TblDebts.Compute("SUM(Tax)", "StampPercent=0")) * Memo.Item("PercentLateFlnc") / 100).ToString("0.00")))
            TotLTax = CDec(TotLTax + _
                          CDec(CDec(TAX * Memo.Item("PercentLateComp") / 100).ToString("0.00")))
            ' The stamp variables must still hold their base values at this point. Moving the
            ' updates below above these lines would compute surcharges on surcharged amounts.
            TotLTax = CDec(TotLTax + _
                          CDec(CDec(StampTax * Memo.Item("PercentLateStampTax") / 100).ToString("0.00")))
            TotLTax = CDec(TotLTax + _
                          CDec(CDec(StampOga * Memo.Item("PercentLateStampOGA") / 100).ToString("0.00")))

            TotLTax = CDec(TotLTax + _
                          CDec(CDec(StampTaxLow * Memo.Item("PercentLateStampTaxLow") / 100).ToString("0.00")))
            TotLTax = CDec(TotLTax + _
                          CDec(CDec(StampOgaLow * Memo.Item("PercentLateStampOGALow") / 100).ToString("0.00")))

            ' Raises each stamp variable to base plus surcharge, rounded to two decimals, for the
            ' combined summary and the grand total.
            StampTax = CDec(CDec(StampTax + _
                                 (StampTax * Memo.Item("PercentLateStampTax") / 100)).ToString("0.00"))

            StampOga = CDec(CDec(StampOga + _
                                (StampOga * Memo.Item("PercentLateStampOGA") / 100)).ToString("0.00"))

            StampTaxLow = CDec(CDec(StampTaxLow + _
                                (StampTaxLow * Memo.Item("PercentLateStampTaxLow") / 100)).ToString("0.00"))

            StampOgaLow = CDec(CDec(StampOgaLow + _
                                (StampOgaLow * Memo.Item("PercentLateStampOGALow") / 100)).ToString("0.00"))

            ' Uses the surcharged, rounded values computed just above.
            nrow.Item("SumaryAllCompensation") = NumToString(TAXComp + StampTax + StampOga + StampTaxLow + StampOgaLow, True)

            nrow.Item("TotalTaxes") = NumToString(TotTax, True)
            nrow.Item("TotalLateTaxes") = NumToString(TotLTax, True)

            ' Commerce plus its surcharge is rounded first. Salaries plus its surcharge are then
            ' added and the running sum rounded again. The group and stamp values added last are
            ' already rounded. For example, commerce 200 at 10 and salaries 100 at 5 give 220.00 +
            ' 105.00 = 325.00 before the debt amounts.
            AMNT = CDec(CDec(Memo.Item("TaxCommerce") + _
                             (Memo.Item("TaxCommerce") * Memo.Item("PercentLateCommerce") / 100)).ToString("0.00"))
            AMNT = CDec(CDec(AMNT + _
                             Memo.Item("TaxSalaries") + _
                             (Memo.Item("TaxSalaries") * Memo.Item("PercentLateSalaries") / 100)).ToString("0.00"))
            AMNT = AMNT + TAXFree + TAXComp + StampTax + StampOga + StampTaxLow + StampOgaLow

            nrow.Item("Total") = NumToString(AMNT, True)

            ' Turns the same AMNT shown in Total into text, so the figure and its text agree.
            nrow.Item("TotalText") = TXTConv.LongToEuroFullText(AMNT, EuroTextFormats.FirstPerson)
            dt.Rows.Add(nrow)

            ' A fresh report replaces the one from the field initializer, and dt is registered as
            ' its data before the template is loaded and compiled.
            repStatement = New StiReport()
            repStatement.RegData(dt)
            repStatement.Load(ReportRes.clsReports.rptTaxTempStatement)
            repStatement.Compile()
            ' CompiledReport is used only after Compile, so the rendering handler and the viewer
            ' are attached after that step.
            AddHandler repStatement.CompiledReport.Rendering, AddressOf OnRendering
            repStatement.CompiledReport.ViewerControl = vwStatement
            repStatement.CompiledReport.Show()
            ' Enabled only after Show succeeds; an exception earlier leaves both buttons off and
            ' ReportRendered False.
            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True
            ReportRendered = True

        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
    ''' <summary>
    ''' Passes the current report to SaveReportAs. Before LoadReports succeeds, this is still the
    ''' empty report created with the field.
    ''' </summary>
    Public Sub Save()
        SaveReportAs(repStatement, SaveFile, "")
    End Sub
    ''' <summary>
    ''' Follows the same Exc pattern as LoadData: the error is caught, logged with a stack trace,
    ''' then shown to the user.
    ''' </summary>
    Public Sub Print()
        Exc = ""
        Try
            repStatement.Print()
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
    ''' <summary>
    ''' Sets the status text and pumps the message queue, so the window keeps repainting while the
    ''' report renders.
    ''' </summary>
    Private Sub OnRendering(ByVal sender As Object, ByVal e As EventArgs)
        CType(sender, StiReport).StatusString = "Προετοιμασία αναφοράς"
        System.Windows.Forms.Application.DoEvents()
    End Sub

End Class
