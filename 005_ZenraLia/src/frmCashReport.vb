' Builds a contributions report for either members or friends, chosen once by the constructor
' argument, and shows it in the embedded viewer. The run button calls LoadData, which sends the
' name filters and ordering to the stored procedure usp_GetContributions and names the five tables
' it returns. FillOrgDetails then reshapes those tables in memory: it adds placeholder rows for
' unpaid items, merges each member's payments into one line per budget line and income type, works
' out each member's amount due, and applies the checkbox filters before rendering. The form shares
' module-level state with the main window (fMain, LoadedForms, dsGen, cmdSP, Conn, Exc): Load
' registers the form and disables its menu item, and FormClosing undoes both. Print and Save act
' on the report built by the last successful run.
Imports VistaDB
Imports VistaDB.Provider

Public Class frmCashReport
    ''' <summary>
    ''' A new report is created on every run in FillOrgDetails, and Print and Save always use the
    ''' most recent one.
    ''' </summary>
    Private ReportToRender As Stimulsoft.Report.StiReport
    ''' <summary>
    ''' LoadData sets this to False at its start, and only a fully completed render sets it back to
    ''' True.
    ''' </summary>
    Public ReportRendered As Boolean
    Private mSQL As String
    ''' <summary>
    ''' These five references point into the shared dsGen once LoadData has renamed its tables, and
    ''' they are replaced on each run.
    ''' </summary>
    Private tblPriceList As DataTable
    Private tblIncomes As DataTable
    Private tblMembers As DataTable
    Private tblMemberPrices As DataTable
    Private tblCharges As DataTable
    Private mIndexPurpose As IndexPurposes
    Enum IndexPurposes
        Members
        Friends
    End Enum

    Public Sub New(ByVal IndexPurpose As frmCashReport.IndexPurposes)
        mIndexPurpose = IndexPurpose
        InitializeComponent()
        AddHandler Me.VW1.ClickSaveButton, AddressOf ViwerHandler
        AddHandler Me.VW1.ClickPrintButton, AddressOf ViwerHandler

    End Sub

    Private Sub ViwerHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub frmCashReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles MyBase.Activated
        ' Records this form as the active one before the button states are refreshed.
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmCashReport_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) _
    Handles MyBase.FormClosing
        ' Mirrors Load: it removes the same key, re-enables the same menu item and clears the same
        ' global reference, so the menu can open a fresh instance.
        If mIndexPurpose = IndexPurposes.Members Then
            RemoveForm("fCashReportMems")
            Deactivating()
            fMain.mnuCashMems.Enabled = True
            fCashReportMems = Nothing
        Else
            RemoveForm("fCashReportFriends")
            Deactivating()
            fMain.mnuCashFriends.Enabled = True
            fCashReportFriends = Nothing
        End If
    End Sub

    Private Sub frmCashReport_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles Me.KeyUp
        ' Ctrl+S and Ctrl+P only act while the main toolbar buttons are enabled, and
        ' FillOrgDetails enables them after a report has been shown.
        If e.Control AndAlso e.KeyCode = Keys.S AndAlso fMain.btnSave.Enabled Then
            Save()
        ElseIf e.Control AndAlso e.KeyCode = Keys.P AndAlso fMain.btnPrint.Enabled Then
            Print()
        End If
    End Sub

    Private Sub frmCashReport_Load(sender As System.Object, e As System.EventArgs) _
    Handles MyBase.Load
        MdiParent = fMain
        If mIndexPurpose = IndexPurposes.Members Then
            Me.Text = "Ευρετήριο εισφορών μελών"
            Me.chkMemsNotOK.Text = "Μόνο μέλη με ταμειακές εκκρεμότητες"
            Me.chkMemsWithContr.Text = "Μόνο μέλη με υποχρέωση εισφορών"
            LoadedForms.Add(Me, "fCashReportMems")
            fMain.mnuCashMems.Enabled = False
        Else
            Me.Text = "Ευρετήριο εισφορών φίλων"
            Me.chkMemsNotOK.Text = "Μόνο φίλοι με ταμειακές εκκρεμότητες"
            Me.chkMemsWithContr.Text = "Μόνο φίλοι με υποχρέωση εισφορών"
            LoadedForms.Add(Me, "fCashReportFriends")
            fMain.mnuCashFriends.Enabled = False
        End If
        ' Every new form starts with no checkbox filters, empty name boxes and ordering by ID.
        Clear()
    End Sub

    Private Sub Clear()
        Me.chkMemsNotOK.Checked = False
        Me.chkMemsWithContr.Checked = False
        Me.txtFirstName.Text = ""
        Me.txtLastName.Text = ""
        Me.rdoOrderByID.Checked = True
    End Sub

    Public Sub Print()
        ' Exc is a shared error string. It is reset here, filled by any exception, and then logged
        ' and shown; LoadData and FillOrgDetails follow the same pattern.
        Exc = ""
        Try
            ReportToRender.Print()
        Catch ex As Exception
            Exc = ex.Message()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Private Sub OnRendering(ByVal sender As Object, ByVal e As EventArgs)
        ' Sets the viewer's status text. DoEvents lets the window repaint while the compiled
        ' report renders.
        CType(sender, Stimulsoft.Report.StiReport).StatusString = "Προετοιμασία αναφοράς"
        Application.DoEvents()
    End Sub
    Public Sub Save()
        SaveReportAs(ReportToRender, SaveFile)
    End Sub

    Private Sub LoadData()
        ' The parameters are created fresh on every call and added to the shared cmdSP. The
        ' Finally block clears them, so the next run does not add a second set.
        Dim prmOrderByName As New VistaDBParameter("@OrderByName", VistaDBType.Bit, 1, True)
        Dim prmForMems As New VistaDBParameter("@forMems", VistaDBType.Bit, 1, True)
        Dim prmLastName As New VistaDBParameter("@LastName", VistaDBType.NVarChar, 30, True)
        Dim prmFirstName As New VistaDBParameter("@FirstName", VistaDBType.NVarChar, 30, True)
        Exc = ""
        Try
            ReportRendered = False
            Me.Focus()
            ClearDataset()
            ' An asterisk typed by the user becomes %, so "Pap*" is sent as "Pap%". An empty box
            ' sends a lone %.
            If Trim(txtLastName.Text).Length > 0 Then
                prmLastName.Value = Trim(txtLastName.Text).Replace("*", "%")
            Else
                prmLastName.Value = "%"
            End If
            If Trim(txtFirstName.Text).Length > 0 Then
                prmFirstName.Value = Trim(txtFirstName.Text).Replace("*", "%")
            Else
                prmFirstName.Value = "%"
            End If
            ' The two checkbox-style choices are sent as bit values: ordering by name, and whether
            ' the list is for members (1) or friends (0).
            prmOrderByName.Value = ToByte(rdoOrderByName.Checked)
            prmForMems.Value = ToByte(mIndexPurpose = IndexPurposes.Members)
            cmdSP.Parameters.AddRange(New VistaDBParameter() {prmOrderByName, prmForMems, prmLastName, prmFirstName})
            cmdSP.CommandText = "usp_GetContributions"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            ' The procedure must return five result sets in this fixed order. They are renamed by
            ' position, and all later code and the report template look them up by these names.
            adGen.Fill(dsGen)
            dsGen.Tables(0).TableName = "pricelist"
            dsGen.Tables(1).TableName = "incomes"
            dsGen.Tables(2).TableName = "members"
            dsGen.Tables(3).TableName = "memberprices"
            dsGen.Tables(4).TableName = "charges"

            tblPriceList = dsGen.Tables("pricelist")
            tblIncomes = dsGen.Tables("incomes")
            tblMembers = dsGen.Tables("members")
            tblMemberPrices = dsGen.Tables("memberprices")
            tblCharges = dsGen.Tables("charges")
        Catch ex As Exception
            Exc = ex.Message()
        Finally
            ' Runs even on failure, so the connection never stays open and the shared command is
            ' left without parameters.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        ' The report is only built when loading succeeded. Otherwise the message is logged and
        ' shown, and ReportRendered stays False.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            FillOrgDetails()
        End If
    End Sub

    Private Sub FillOrgDetails()
        Dim row As DataRow = Nothing
        Dim rowC As DataRow = Nothing
        Dim rowIn As DataRow = Nothing
        Dim NewRowInc As DataRow = Nothing
        Dim rowsInc() As DataRow = Nothing
        Dim rowsPrices() As DataRow = Nothing
        Dim myDate As DateTime, i As Integer
        Dim mCharge As Decimal = Nothing, NullVar = Nothing
        Dim mI As Integer = 1, mPeriods As Integer = Nothing
        Dim mAmount As Decimal
        Dim ExcInsertTransactions As Boolean = False

        Dim tblIncomePerMember As DataTable = Nothing
        Dim MyStr As String = ""
        Dim DateStart As Date, DateEnd As Date, dMemLimit As Date

        Try
            ReportToRender = New Stimulsoft.Report.StiReport

            ' A scratch table with the same columns as incomes. It is refilled for each member to
            ' collect that member's merged payment lines.
            tblIncomePerMember = New DataTable()
            tblIncomePerMember.Columns.Add("idIncome", Type.GetType("System.Int64"))
            tblIncomePerMember.Columns.Add("Receipt", Type.GetType("System.String"))
            tblIncomePerMember.Columns.Add("Amount", Type.GetType("System.Decimal"))
            tblIncomePerMember.Columns.Add("idMember", Type.GetType("System.Int32"))
            tblIncomePerMember.Columns.Add("idDrawingBudget", Type.GetType("System.Int32"))
            tblIncomePerMember.Columns.Add("idIncomeType", Type.GetType("System.Int32"))
            tblIncomePerMember.Columns.Add("IncomeType", Type.GetType("System.String"))
            tblIncomePerMember.Columns.Add("DateIncome", Type.GetType("System.DateTime"))

            ' Copies each price-list Title onto the matching income rows as IncomeType. This runs
            ' before titles get date ranges appended, so real payments keep the plain title.
            For Each row In tblPriceList.Rows
                rowsInc = tblIncomes.Select("idDrawingBudget=" & row("idDrawingBudget") & " AND " & _
                                            "idIncomeType=" & row("idIncomeType"))
                For Each rowIn In rowsInc
                    rowIn("IncomeType") = row("Title")
                Next rowIn
            Next row

            ' For every member and price-list entry that has no income yet, a placeholder income
            ' row is added, but only if the member is assigned that price in memberprices. This
            ' lets the report list unpaid items.
            For Each rowC In tblMembers.Rows
                For Each row In tblPriceList.Rows
                    If tblIncomes.Select("idMember=" & rowC("idMember") & " AND " & _
                                            "idDrawingBudget=" & row("idDrawingBudget") & " AND " & _
                                            "idIncomeType=" & row("idIncomeType")).Length = 0 Then
                        rowsPrices = tblMemberPrices.Select("idMember=" & rowC("idMember") & " AND " & _
                                                        "idPrice=" & row("idPrice"))
                        If rowsPrices.Length > 0 Then
                            NewRowInc = tblIncomes.NewRow
                            ' The zero ids mark a placeholder. The merge loop below ignores rows
                            ' whose budget line or income type is 0, and it keeps rows whose
                            ' idIncome is 0.
                            NewRowInc("idIncome") = 0
                            NewRowInc("Receipt") = ""
                            NewRowInc("Amount") = 0
                            NewRowInc("idMember") = rowC("idMember")
                            NewRowInc("idDrawingBudget") = 0
                            NewRowInc("idIncomeType") = 0
                            ' Fixed-date items get the member's own period in the label. For
                            ' example, a start of 01/02 and an end of 30/06 give " (από 01/02/..
                            ' έως 30/06/..)", and a start with no end gives " (από 01/02/..)".
                            If Not row("isUnpredict") Then
                                If rowsPrices(0)("DateStart") IsNot DBNull.Value Then
                                    MyStr = " (από "
                                    myDate = CType(rowsPrices(0)("DateStart"), Date)
                                    MyStr &= myDate.ToString(FormatDateSimple)
                                End If
                                If rowsPrices(0)("DateEnd") IsNot DBNull.Value Then
                                    MyStr &= " έως "
                                    myDate = CType(rowsPrices(0)("DateEnd"), Date)
                                    MyStr &= myDate.ToString(FormatDateSimple) & ")"
                                ElseIf MyStr.Length > 0 Then
                                    MyStr &= ")"
                                End If
                            End If
                            NewRowInc("IncomeType") = row("Title") & MyStr
                            ' Placeholders carry this fixed date instead of a real payment date.
                            NewRowInc("DateIncome") = "1/1/1900"
                            tblIncomes.Rows.Add(NewRowInc)
                            ' Resets the suffix so the next placeholder does not inherit this
                            ' one's period.
                            MyStr = ""
                        End If
                    End If
                Next row
            Next rowC

            ' Merges each member's real payments into one row per budget line and income type.
            ' Receipt joins one HTML line per payment, newest idIncome first, and Amount is their
            ' SUM. For example, payments of 20 and 30 on the same item become one row of 50 with
            ' two receipt lines.
            For Each rowC In tblMembers.Rows
                ' The scratch table is emptied for each member, so merged rows never mix between
                ' members.
                tblIncomePerMember.Rows.Clear()
                rowsInc = tblIncomes.Select("idMember=" & rowC("idMember"))
                For Each rowIn In rowsInc
                    If rowIn("idDrawingBudget") > 0 And rowIn("idIncomeType") > 0 Then
                        If tblIncomePerMember.Select("idDrawingBudget=" & rowIn("idDrawingBudget") & " AND " &
                                                        "idIncomeType=" & rowIn("idIncomeType")).Length = 0 Then
                            NewRowInc = tblIncomePerMember.NewRow()
                            NewRowInc("idIncome") = 0
                            NewRowInc("Receipt") = ""
                            For Each row In tblIncomes.Select("idMember=" & rowC("idMember") & " AND " &
                                                            "idDrawingBudget=" & rowIn("idDrawingBudget") & " AND " & _
                                                            "idIncomeType=" & rowIn("idIncomeType"), "idIncome DESC")
                                NewRowInc("Receipt") &= "N<sup>o</sup> " & row("idIncome") & ", " & _
                                                        CType(row("DateIncome"), Date).ToString(FormatDateSimple) & ", " & _
                                                        CType(row("Amount"), Decimal).ToString("C") & "<br>"
                            Next
                            NewRowInc("Amount") = tblIncomes.Compute("SUM(Amount)", "idMember=" & rowC("idMember") &
                                                                     " AND idDrawingBudget=" & rowIn("idDrawingBudget") &
                                                                     " AND idIncomeType=" & rowIn("idIncomeType"))
                            NewRowInc("idMember") = rowC("idMember")
                            NewRowInc("idDrawingBudget") = rowIn("idDrawingBudget")
                            NewRowInc("idIncomeType") = rowIn("idIncomeType")
                            NewRowInc("IncomeType") = rowIn("IncomeType")
                            NewRowInc("DateIncome") = "1/1/1900"
                            tblIncomePerMember.Rows.Add(NewRowInc)
                        End If
                    End If
                Next
                ' Runs only when the member had real payments. The original payment rows (idIncome
                ' > 0) are removed, placeholders stay, and the merged rows are added back with
                ' idIncome 0.
                If tblIncomePerMember.Rows.Count > 0 Then
                    rowsInc = tblIncomes.Select("idMember=" & rowC("idMember"))
                    ' The Select result is a separate array, so removing rows from the table
                    ' inside this loop does not skip entries.
                    For i = 0 To rowsInc.Length - 1
                        If rowsInc(i)("idIncome") > 0 Then
                            tblIncomes.Rows.Remove(rowsInc(i))
                        End If
                    Next
                    For Each rowIn In tblIncomePerMember.Rows
                        NewRowInc = tblIncomes.NewRow
                        NewRowInc("idIncome") = rowIn("idIncome")
                        NewRowInc("Receipt") = rowIn("Receipt")
                        NewRowInc("Amount") = rowIn("Amount")
                        NewRowInc("idMember") = rowIn("idMember")
                        NewRowInc("idDrawingBudget") = rowIn("idDrawingBudget")
                        NewRowInc("idIncomeType") = rowIn("idIncomeType")
                        NewRowInc("IncomeType") = rowIn("IncomeType")
                        NewRowInc("DateIncome") = rowIn("DateIncome")
                        tblIncomes.Rows.Add(NewRowInc)
                    Next
                End If
            Next rowC

            ' Adds each fixed-date price's own range to its Title, for example " (από 01/01/2024
            ' έως 31/12/2024)". This happens after the copy to IncomeType, so only
            ' price-list-level labels get it.
            For Each row In dsGen.Tables("pricelist").Rows
                If Not row("isUnpredict") Then
                    myDate = row("DateStart")
                    MyStr = myDate.ToString("dd/MM/yyyy")
                    If row("DateEnd") IsNot DBNull.Value Then
                        MyStr &= " έως "
                        myDate = row("DateEnd")
                        MyStr &= myDate.ToString("dd/MM/yyyy")
                    End If
                    MyStr = " (από " & MyStr & ")"
                    row("Title") &= MyStr
                End If
            Next

            ' Works out AmountDue for each member by summing three kinds of charge over the prices
            ' assigned to them. mCharge starts at 0 for every member.
            For Each rowC In dsGen.Tables("members").Rows
                mCharge = Nothing
                myDate = CType(rowC("DateInsert"), Date)
                ' Passing through the short date string drops the time part of the member's insert
                ' date, so comparisons are by day.
                DateStart = CType(myDate.ToShortDateString, Date)
                ExcInsertTransactions = False
                For Each row In dsGen.Tables("pricelist").Rows

                    rowsPrices = tblMemberPrices.Select("idMember=" & rowC("idMember") & " AND " & _
                                                    "idPrice=" & row("idPrice"))

                    If rowsPrices.Length > 0 Then
                        ' A one-off fixed charge is due in full when the member joined on or
                        ' before the limit. The limit is the price's DateEnd, or if there is none,
                        ' 31/12 of the budget year, or today when the budget year is the current
                        ' year.
                        If row("Period") = 0 And Not row("isUnpredict") Then
                            If row("DateStart") IsNot DBNull.Value Then DateEnd = CType(row("DateStart"), Date)
                            If row("DateEnd") Is DBNull.Value Then
                                If Organization.Budget.BudgetYear <> Date.Now.Year Then
                                    dMemLimit = "31/12/" & Organization.Budget.BudgetYear
                                Else
                                    dMemLimit = Date.Now

                                End If
                            Else
                                myDate = CType(row("DateEnd"), Date)
                                dMemLimit = CType(myDate.ToShortDateString, Date)
                            End If
                            If DateStart <= dMemLimit Then mCharge += row("Amount")
                        ElseIf row("Period") = 0 And row("isUnpredict") Then
                            mCharge += NullDecimal(tblCharges.Compute("SUM(Charge)", "idPrice=" & row("idPrice") & " AND " & _
                                                                "DateCharge<='31/12/" & Organization.Budget.BudgetYear & "' AND " & _
                                                                "idMember=" & rowC("idMember")))

                        ElseIf row("Period") > 0 Then
                            mAmount = 0
                            If rowsPrices(0)("DateStart") IsNot DBNull.Value Then
                                DateEnd = CType(rowsPrices(0)("DateStart"), Date)
                            Else
                                DateEnd = CType(row("DateStart"), Date)
                            End If
                            If rowsPrices(0)("DateEnd") IsNot DBNull.Value Then
                                If Organization.Budget.BudgetYear <> Date.Now.Year Then
                                    If CType(rowsPrices(0)("DateEnd"), Date) > CType("31/12/" & Organization.Budget.BudgetYear, Date) Then
                                        dMemLimit = "31/12/" & Organization.Budget.BudgetYear
                                    Else
                                        dMemLimit = CType(rowsPrices(0)("DateEnd"), Date)
                                    End If
                                Else
                                    If CType(rowsPrices(0)("DateEnd"), Date) > CType(Date.Now.ToString(FormatDateSimple), Date) Then
                                        dMemLimit = Date.Now.ToString(FormatDateSimple)
                                    Else
                                        dMemLimit = CType(rowsPrices(0)("DateEnd"), Date)
                                    End If
                                End If
                            ElseIf row("DateEnd") Is DBNull.Value Then
                                If Organization.Budget.BudgetYear = Date.Now.Year Then
                                    dMemLimit = Date.Now
                                Else
                                    dMemLimit = "31/12/" & Organization.Budget.BudgetYear
                                End If

                            Else
                                dMemLimit = CType(row("DateEnd"), Date).ToShortDateString
                            End If
                            ' DateEnd holds the price start here. The later of the price start and
                            ' the join date is where counting begins.
                            If DateEnd > DateStart Then
                                mI = DateDiff(DateInterval.Month, DateEnd, dMemLimit)
                            Else
                                mI = DateDiff(DateInterval.Month, DateStart, dMemLimit)
                            End If
                            ' Only whole periods are charged. For example, 15/01 to 20/06 gives a
                            ' DateDiff of 5 months, so with Period 3 and Amount 10 the charge is
                            ' Floor(6/3) × 10 = 20.
                            mAmount = Math.Floor((mI + 1) / row("Period")) * row("Amount")
                            mCharge += mAmount

                        End If

                    End If
                Next row
                ' AmountDue is written back into the members table, so the filters, the summary
                ' and the report all read it from there.
                rowC("AmountDue") = mCharge
                If rowC("isHonMember") Then
                    rowC("FirstName") &= " [Επίτιμο Μέλος]"
                End If
            Next rowC

            ' Keeps only members who still owe something. A member is dropped when their income
            ' SUM reaches AmountDue, or when they have no income rows at all, real or placeholder.
            ' For example, due 100 with 60 paid is kept, while due 100 with 100 paid is removed.
            If chkMemsNotOK.Checked = True Then
                ' Walks backwards so that removing a row does not shift the rows still to be
                ' visited.
                For i = tblMembers.Rows.Count - 1 To 0 Step -1
                    rowC = tblMembers.Rows(i)
                    If Not tblIncomes.Compute("SUM(Amount)", "idMember=" & rowC("idMember")) Is DBNull.Value And Not rowC("AmountDue") Is DBNull.Value Then
                        If tblIncomes.Compute("SUM(Amount)", "idMember=" & rowC("idMember")) >= rowC("AmountDue") Then
                            tblMembers.Rows.Remove(rowC)
                        End If
                    Else
                        tblMembers.Rows.Remove(rowC)
                    End If
                Next i
            End If

            ' Drops members who have no price assigned in memberprices. This also walks backwards
            ' for the same reason.
            If chkMemsWithContr.Checked = True Then
                For i = tblMembers.Rows.Count - 1 To 0 Step -1
                    rowC = tblMembers.Rows(i)
                    rowsPrices = tblMemberPrices.Select("idMember=" & rowC("idMember"))
                    If rowsPrices.Length = 0 Then
                        tblMembers.Rows.Remove(rowC)
                    End If
                Next i
            End If
            ' The summary is total due minus total paid. Example: due 150 and paid 90 show 60;
            ' with no incomes at all, it shows the full amount due. Only members still listed count.
            Dim mPaid As Decimal = 0
            For Each rowC In tblMembers.Rows
                mPaid += NullDecimal(tblIncomes.Compute("SUM(Amount)", "idMember=" & rowC("idMember")))
            Next rowC
            If tblMembers.Compute("SUM(AmountDue)", "") IsNot DBNull.Value Then
                mAmount = tblMembers.Compute("SUM(AmountDue)", "") - mPaid
            ElseIf Not tblMembers.Compute("SUM(AmountDue)", "") Is DBNull.Value Then
                mAmount = tblMembers.Compute("SUM(AmountDue)", "")
            Else
                mAmount = 0
            End If

            ' RegData registers the whole dsGen, so the template renders the renamed, reshaped
            ' members and incomes tables rather than the raw procedure output.
            ReportToRender.Load(ReportRes.clsReports.ContributionsReport)
            ReportToRender.RegData(dsGen)
            SetOrganizationHeader(ReportToRender)
            If mIndexPurpose = IndexPurposes.Members Then
                ' The components are looked up by name, so the template must contain txtTitle,
                ' txtFooter and txtSummary. If one is missing, the assignment fails and the error
                ' is reported through Exc.
                CType(ReportToRender.GetComponents.Item("txtTitle"), Stimulsoft.Report.Components.StiText).Text _
                = "ΕΙΣΦΟΡΕΣ ΜΕΛΩΝ<br>ΓΙΑ ΤΟ ΟΙΚ. ΕΤΟΣ " & Organization.Budget.BudgetYear
                CType(ReportToRender.GetComponents.Item("txtFooter"), Stimulsoft.Report.Components.StiText).Text _
                = "ΕΙΣΦΟΡΕΣ ΜΕΛΩΝ<br>" & Organization.Title
            Else
                CType(ReportToRender.GetComponents.Item("txtTitle"), Stimulsoft.Report.Components.StiText).Text _
                = "ΕΙΣΦΟΡΕΣ ΦΙΛΩΝ<br>ΓΙΑ ΤΟ ΟΙΚ. ΕΤΟΣ " & Organization.Budget.BudgetYear
                CType(ReportToRender.GetComponents.Item("txtFooter"), Stimulsoft.Report.Components.StiText).Text _
                = "ΕΙΣΦΟΡΕΣ ΦΙΛΩΝ<br>" & Organization.Title
            End If
            CType(ReportToRender.GetComponents.Item("txtSummary"), Stimulsoft.Report.Components.StiText).Text = mAmount.ToString("C")

            ' The report must be compiled before CompiledReport exists. The handler and viewer are
            ' attached to the compiled instance, and Show renders it into VW1.
            ReportToRender.Compile()
            AddHandler ReportToRender.CompiledReport.Rendering, AddressOf OnRendering
            ReportToRender.CompiledReport.ViewerControl = VW1
            ReportToRender.CompiledReport.Show()
            ' The toolbar buttons and ReportRendered are set only after every step above has
            ' succeeded.
            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True
            ReportRendered = True
        Catch excsys As Exception
            Exc = excsys.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Private Sub btnRunReport_Click(sender As System.Object, e As System.EventArgs) Handles btnRunReport.Click
        ' Starts a full run: LoadData, then FillOrgDetails if loading succeeded.
        LoadData()
    End Sub

    Private Sub rptReset_Click(sender As System.Object, e As System.EventArgs) Handles rptReset.Click
        ' Only resets the filter controls; the report already shown stays in the viewer.
        Clear()
    End Sub

End Class
