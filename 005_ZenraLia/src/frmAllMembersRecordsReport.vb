' Builds and shows a charges and credits ledger report for every row of a supplied members table,
' for one of two groups chosen by a constructor flag. The constructor copies the members table,
' and the Load handler localizes the report engine, registers the form and calls LoadData.
' LoadData runs a stored procedure into the shared dsGen and, only when nothing failed, hands over
' to LoadReports. LoadReports regroups the fetched rows per member and price item with subtotal
' and total rows, adds each member's balance to the name shown, then compiles the report and shows
' it in vwStatement. Save and Print act on that report, and the main window's print and save
' buttons stay off until it renders.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components

Public Class frmAllMembersRecordsReport

    Private mIsForMembers As Boolean

    ''' <summary>
    ''' Starts as an empty report, so Save and Print have an object to work on before LoadReports
    ''' replaces it.
    ''' </summary>
    Private repMemberRecord As New StiReport
    ''' <summary>
    ''' tblCharges and tblCredits are rebuilt by LoadReports from the fetched rows, and tblMembers
    ''' is this form's own copy of the members passed in.
    ''' </summary>
    Private tblCharges, tblCredits, tblMembers As DataTable

    ''' <summary>
    ''' Set to True only after the report has been compiled and shown without an exception.
    ''' </summary>
    Public ReportRendered As Boolean

    Public Sub New(ByVal Members As DataTable, ByVal IsForMembers As Boolean)

        mIsForMembers = IsForMembers

        ' Clone copies only the schema, so the rows are copied one by one below. Because this is a
        ' separate copy, the name rewriting in LoadReports leaves the caller's table as it was.
        tblMembers = Members.Clone
        tblMembers.TableName = "Members"

        Dim row, newRow As DataRow
        Dim col As DataColumn
        For Each row In Members.Rows
            newRow = tblMembers.NewRow
            For Each col In Members.Columns
                newRow(col.ColumnName) = row(col.ColumnName)
            Next
            tblMembers.Rows.Add(newRow)
        Next

        InitializeComponent()

    End Sub

    Private Sub frmAllMembersRecordsReport_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated

        ' Marks this form as the active child, so that ButtonStates can set the main window's
        ' buttons for it.
        ActivatedForm = Me
        ButtonStates()

    End Sub

    Private Sub frmAllMembersRecordsReport_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Undoes the registration made in Load and clears the global reference, so the next open
        ' creates a new form.
        RemoveForm("fAllMembersRecordsReport")
        Deactivating()
        fAllMembersRecordsReport = Nothing

    End Sub

    Private Sub frmAllMembersRecordsReport_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        Text = "Επισκόπηση καθολικού χρεώσεων - πιστώσεων"
        MdiParent = fMain
        ' The report engine's localization is read from an embedded resource stream, which is
        ' disposed once it has been loaded.
        Using rs As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("ZenraLia.grk.xml")
            StiConfig.LoadLocalization(rs)
        End Using
        ' Print and save stay disabled until LoadReports has shown the report and enables them
        ' again.
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False
        LoadedForms.Add(Me, "fAllMembersRecordsReport")
        LoadData()

    End Sub

    Private Sub LoadData()

        Dim idBudget As New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)
        Dim forMembers As New VistaDB.Provider.VistaDBParameter("@forMembers", VistaDB.VistaDBType.Bit, 1, 1)

        ' Exc is a shared error string. It is cleared first so that the check after the Try
        ' reports only errors from this call.
        Exc = ""
        Try
            ClearDataset()
            idBudget.Value = Organization.Budget.IdBudget
            ' ToByte converts the Boolean flag for the bit parameter.
            forMembers.Value = ToByte(mIsForMembers)
            cmdSP.CommandText = "usp_GetAllMemsRecords"
            cmdSP.Parameters.Add(idBudget)
            cmdSP.Parameters.Add(forMembers)
            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen)
            ' The procedure returns two result sets. They are renamed by position, the first to
            ' Charges and the second to Credits, and LoadReports looks them up by these names.
            dsGen.Tables(0).TableName = "Charges"
            dsGen.Tables(1).TableName = "Credits"
        Catch Ex As Exception
            Exc = Ex.Message
        Finally
            ' Finally closes the connection and empties the shared command's parameters, even when
            ' Fill throws, so the next use of cmdSP does not carry these two.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        ' LoadReports runs only when nothing was caught, so the report is built only from a fill
        ' that completed.
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            LoadReports()
        End If

    End Sub

    ''' <summary>
    ''' For each member and each price item, in first-seen order, adds the item's rows and then a
    ''' subtotal row with idPrice 0 and a negative id, and ends each member with a total row whose
    ''' id is 0. Every added row has idPrice 0, so a sum filtered on idPrice&gt;0 counts only
    ''' fetched rows and placeholders.
    ''' </summary>
    Private Sub LoadReports()

        Dim col As DataColumn
        Dim memberRow, chargeRow, incomeRow, newRow As DataRow
        Dim rowNum, idPrice As Integer
        Dim masterData As New DataSet
        Dim emptyRows As Integer = 0
        Dim price As New List(Of Integer)
        Dim title As String = ""
        Dim i, chargeCount As Integer
        Dim amount, credit As Decimal
        Exc = ""
        Try
            ' The columns are fixed here. The copy loops below assign each fetched column by name,
            ' so a fetched column with no match in these tables makes the assignment throw.
            tblCharges = New DataTable
            tblCredits = New DataTable
            tblCharges.TableName = "Charges"
            tblCredits.TableName = "Credits"
            tblCharges.Columns.Add("idMember", Type.GetType("System.Int32"))
            tblCharges.Columns.Add("idCharge", Type.GetType("System.Int32"))
            tblCharges.Columns.Add("idPrice", Type.GetType("System.Int32"))
            tblCharges.Columns.Add("Title", Type.GetType("System.String"))
            tblCharges.Columns.Add("DateCharge", Type.GetType("System.DateTime"))
            tblCharges.Columns.Add("Amount", Type.GetType("System.Decimal"))
            tblCredits.Columns.Add("idMember", Type.GetType("System.Int32"))
            tblCredits.Columns.Add("idIncome", Type.GetType("System.Int32"))
            tblCredits.Columns.Add("idPrice", Type.GetType("System.Int32"))
            tblCredits.Columns.Add("Title", Type.GetType("System.String"))
            tblCredits.Columns.Add("DateIncome", Type.GetType("System.DateTime"))
            tblCredits.Columns.Add("Amount", Type.GetType("System.Decimal"))

            ' Gathers the distinct idPrice values in the order they first appear. This order sets
            ' the order of the price groups for every member.
            For Each chargeRow In dsGen.Tables("Charges").Rows
                If price.IndexOf(chargeRow("idPrice")) = -1 Then
                    price.Add(chargeRow("idPrice"))
                End If
            Next
            For Each memberRow In tblMembers.Rows
                ' A member with no charge row at all still gets one placeholder line per price
                ' item, so every member shows the same groups.
                If dsGen.Tables("Charges").Select("idMember=" & memberRow("idMember")).Length = 0 Then
                    For Each idPrice In price
                        ' The first charge row of the price item serves as a template for Title
                        ' and the other columns. It always exists, because the price list came
                        ' from this same table.
                        title = dsGen.Tables("Charges").Select("idPrice=" & idPrice)(0)("Title")
                        chargeRow = dsGen.Tables("Charges").Select("idPrice=" & idPrice)(0)
                        newRow = tblCharges.NewRow
                        For Each col In chargeRow.Table.Columns
                            newRow(col.ColumnName) = chargeRow(col.ColumnName)
                        Next
                        ' The placeholder keeps the template's idPrice and Title but gets id -1,
                        ' no date, this member's id and Amount 0, so it adds nothing to any sum.
                        newRow("idCharge") = -1
                        newRow("DateCharge") = DBNull.Value
                        newRow("idMember") = memberRow("idMember")
                        newRow("Amount") = 0
                        tblCharges.Rows.Add(newRow)
                        ' chargeCount is not reset between members, so subtotal ids keep falling
                        ' across the whole table. With 2 members and 3 price items they run from
                        ' -1 to -3 for the first member and from -4 to -6 for the second.
                        chargeCount -= 1
                        newRow = tblCharges.NewRow
                        newRow("idMember") = memberRow("idMember")
                        newRow("idCharge") = chargeCount
                        newRow("idPrice") = 0
                        newRow("Title") = "ΜΕΡΙΚΟ ΣΥΝΟΛΟ"
                        newRow("DateCharge") = DBNull.Value
                        newRow("Amount") = 0
                        tblCharges.Rows.Add(newRow)
                    Next
                    newRow = tblCharges.NewRow
                    newRow("idMember") = memberRow("idMember")
                    newRow("idCharge") = 0
                    newRow("idPrice") = 0
                    newRow("Title") = "ΣΥΝΟΛΟ"
                    newRow("DateCharge") = DBNull.Value
                    newRow("Amount") = 0
                    tblCharges.Rows.Add(newRow)
                Else
                    For Each idPrice In price
                        title = dsGen.Tables("Charges").Select("idPrice=" & idPrice)(0)("Title")
                        ' This can be empty when the member's charges all fall under other price
                        ' items. In that case only the subtotal row below is added.
                        Dim rows() As DataRow = dsGen.Tables("Charges").Select("idPrice=" & idPrice & " AND idMember=" & memberRow("idMember"))
                        For rowNum = 0 To rows.Length - 1
                            chargeRow = rows(rowNum)
                            newRow = tblCharges.NewRow
                            For Each col In chargeRow.Table.Columns
                                newRow(col.ColumnName) = chargeRow(col.ColumnName)
                            Next
                            tblCharges.Rows.Add(newRow)
                        Next
                        chargeCount -= 1
                        newRow = tblCharges.NewRow
                        newRow("idMember") = memberRow("idMember")
                        newRow("idCharge") = chargeCount
                        newRow("idPrice") = 0
                        newRow("Title") = "ΜΕΡΙΚΟ ΣΥΝΟΛΟ"
                        newRow("DateCharge") = DBNull.Value
                        ' Matching on this idPrice leaves out subtotal rows, which have idPrice 0.
                        ' When the member has no rows for the item, SUM gives DBNull and the
                        ' subtotal's Amount is left null.
                        newRow("Amount") = tblCharges.Compute("SUM(Amount)", "idPrice=" & idPrice & " AND idMember=" & memberRow("idMember"))
                        tblCharges.Rows.Add(newRow)
                    Next
                    newRow = tblCharges.NewRow
                    newRow("idMember") = memberRow("idMember")
                    newRow("idCharge") = 0
                    newRow("idPrice") = 0
                    newRow("Title") = "ΣΥΝΟΛΟ"
                    newRow("DateCharge") = DBNull.Value
                    ' The idPrice>0 filter skips subtotals, so nothing is counted twice. For
                    ' example, charges of 10 and 15 under one item and 5 under another give
                    ' subtotals of 25 and 5 and a total of 30.
                    amount = NullDecimal(tblCharges.Compute("SUM(Amount)", "idPrice>0 AND idMember=" & memberRow("idMember")))
                    newRow("Amount") = amount
                    tblCharges.Rows.Add(newRow)
                End If
            Next
            ' Credits are grouped the same way, with their own price list and a fresh chargeCount,
            ' so credit subtotal ids start again at -1.
            price = New List(Of Integer)
            chargeCount = 0
            title = ""
            For Each incomeRow In dsGen.Tables("Credits").Rows
                If price.IndexOf(incomeRow("idPrice")) = -1 Then
                    price.Add(incomeRow("idPrice"))
                End If
            Next
            For Each memberRow In tblMembers.Rows
                ' As with charges, a member with no credit row gets one zero placeholder per
                ' credit price item.
                If dsGen.Tables("Credits").Select("idMember=" & memberRow("idMember")).Length = 0 Then
                    For Each idPrice In price
                        title = dsGen.Tables("Credits").Select("idPrice=" & idPrice)(0)("Title")
                        incomeRow = dsGen.Tables("Credits").Select("idPrice=" & idPrice)(0)
                        newRow = tblCredits.NewRow
                        For Each col In incomeRow.Table.Columns
                            newRow(col.ColumnName) = incomeRow(col.ColumnName)
                        Next
                        newRow("idIncome") = -1
                        newRow("DateIncome") = DBNull.Value
                        newRow("idMember") = memberRow("idMember")
                        newRow("Amount") = 0
                        tblCredits.Rows.Add(newRow)
                        chargeCount -= 1
                        newRow = tblCredits.NewRow
                        newRow("idMember") = memberRow("idMember")
                        newRow("idIncome") = chargeCount
                        newRow("idPrice") = 0
                        newRow("Title") = "ΜΕΡΙΚΟ ΣΥΝΟΛΟ"
                        newRow("DateIncome") = DBNull.Value
                        newRow("Amount") = 0
                        tblCredits.Rows.Add(newRow)
                    Next
                    newRow = tblCredits.NewRow
                    newRow("idMember") = memberRow("idMember")
                    newRow("idIncome") = 0
                    newRow("idPrice") = 0
                    newRow("Title") = "ΣΥΝΟΛΟ"
                    newRow("DateIncome") = DBNull.Value
                    newRow("Amount") = 0
                    tblCredits.Rows.Add(newRow)
                Else
                    For Each idPrice In price
                        title = dsGen.Tables("Credits").Select("idPrice=" & idPrice)(0)("Title")
                        Dim rows() As DataRow = dsGen.Tables("Credits").Select("idPrice=" & idPrice & " AND idMember=" & memberRow("idMember"))
                        For rowNum = 0 To rows.Length - 1
                            incomeRow = rows(rowNum)
                            newRow = tblCredits.NewRow
                            For Each col In incomeRow.Table.Columns
                                newRow(col.ColumnName) = incomeRow(col.ColumnName)
                            Next
                            tblCredits.Rows.Add(newRow)
                        Next
                        ' Adds blank credit rows, as many as the member's charge rows for this
                        ' price item exceed the credit rows. For example, 3 charges and 1 credit give 2 blanks, 3 rows in
                        ' all. The blanks have idPrice 0, so no sum counts them.
                        emptyRows = tblCharges.Select("idPrice=" & idPrice & " AND idMember=" & memberRow("idMember")).Length - rows.Length
                        If emptyRows > 0 Then
                            For i = 0 To emptyRows - 1
                                newRow = tblCredits.NewRow
                                newRow("idMember") = memberRow("idMember")
                                newRow("idIncome") = -1
                                newRow("idPrice") = 0
                                newRow("Title") = ""
                                newRow("DateIncome") = DBNull.Value
                                newRow("Amount") = 0
                                tblCredits.Rows.Add(newRow)
                            Next
                        End If
                        chargeCount -= 1
                        newRow = tblCredits.NewRow
                        newRow("idMember") = memberRow("idMember")
                        newRow("idIncome") = chargeCount
                        newRow("idPrice") = 0
                        newRow("Title") = "ΜΕΡΙΚΟ ΣΥΝΟΛΟ"
                        newRow("DateIncome") = DBNull.Value
                        newRow("Amount") = tblCredits.Compute("SUM(Amount)", "idPrice=" & idPrice & " AND idMember=" & memberRow("idMember"))
                        tblCredits.Rows.Add(newRow)
                    Next
                    newRow = tblCredits.NewRow
                    newRow("idMember") = memberRow("idMember")
                    newRow("idIncome") = 0
                    newRow("idPrice") = 0
                    newRow("Title") = "ΣΥΝΟΛΟ"
                    newRow("DateIncome") = DBNull.Value
                    amount = NullDecimal(tblCredits.Compute("SUM(Amount)", "idPrice>0 AND idMember=" & memberRow("idMember")))
                    newRow("Amount") = amount
                    tblCredits.Rows.Add(newRow)
                End If
            Next
            ' Note: Υλοποίηση GroupBy
            For Each memberRow In tblMembers.Rows
                ' LastName is overwritten in this copy so that one field carries the id, the
                ' names, an optional father's name and the balance. For example, id 7 starts as
                ' "7: " followed by the last and first names.
                memberRow("LastName") = memberRow("idMember") & ": " & memberRow("LastName") & " " & memberRow("FirstName")
                ' A DBNull FatherName is skipped in the same way as an empty one.
                If Not IsDBNull(memberRow("FatherName")) AndAlso CStr(memberRow("FatherName")).Length > 0 Then
                    memberRow("LastName") = memberRow("LastName") & ", Όνομα πατέρα: " & CStr(memberRow("FatherName"))
                End If
                ' The balance is charges minus credits over fetched rows only. For example,
                ' charges of 30 and credits of 12 give 18, formatted as currency for the current
                ' culture.
                amount = NullDecimal(tblCharges.Compute("SUM(Amount)", "idPrice>0 AND idMember=" & memberRow("idMember")))
                credit = NullDecimal(tblCredits.Compute("SUM(Amount)", "idPrice>0 AND idMember=" & memberRow("idMember")))
                memberRow("LastName") = memberRow("LastName") & ", Οφειλή: " & (amount - credit).ToString("C")
            Next

            ' All three tables go into one DataSet before RegData registers it, and the template
            ' is loaded after that.
            masterData.Tables.Add(tblCharges)
            masterData.Tables.Add(tblCredits)
            masterData.Tables.Add(tblMembers)

            repMemberRecord = New StiReport
            repMemberRecord.RegData(masterData)
            repMemberRecord.Load(ReportRes.clsReports.AllMembersRecords)

            ' Grand totals across all members. The idPrice>0 filter again leaves out subtotal and
            ' total rows.
            amount = NullDecimal(tblCharges.Compute("SUM(Amount)", "idPrice>0"))
            credit = NullDecimal(tblCredits.Compute("SUM(Amount)", "idPrice>0"))
            SetOrganizationHeader(repMemberRecord)
            ' txtHeader, txtHint and txtFooter are looked up by name among the loaded template's
            ' components and cast to StiText.
            Dim txtCtrl As StiText = repMemberRecord.GetComponents.Item("txtHeader")
            If mIsForMembers Then
                txtCtrl.Text = "ΚΑΘΟΛΙΚΟ ΧΡΕΩΣΕΩΝ - ΠΙΣΤΩΣΕΩΝ ΜΕΛΩΝ"
            Else
                txtCtrl.Text = "ΚΑΘΟΛΙΚΟ ΧΡΕΩΣΕΩΝ - ΠΙΣΤΩΣΕΩΝ ΦΙΛΩΝ"
            End If
            txtCtrl = repMemberRecord.GetComponents.Item("txtHint")
            txtCtrl.Text = "ΧΡΕΩΣΕΙΣ: " & amount.ToString("C") & " - ΠΙΣΤΩΣΕΙΣ: " & credit.ToString("C") & " = " & (amount - credit).ToString("C")
            txtCtrl = repMemberRecord.GetComponents.Item("txtFooter")
            If mIsForMembers Then
                txtCtrl.Text = "ΚΑΘΟΛΙΚΟ ΧΡΕΩΣΕΩΝ - ΠΙΣΤΩΣΕΩΝ ΜΕΛΩΝ<br>" & Organization.Title
            Else
                txtCtrl.Text = "ΚΑΘΟΛΙΚΟ ΧΡΕΩΣΕΩΝ - ΠΙΣΤΩΣΕΩΝ ΦΙΛΩΝ<br>" & Organization.Title
            End If

            ' The rendering handler and the viewer are attached to CompiledReport, the instance
            ' that Compile produces, because Show runs on that instance.
            repMemberRecord.Compile()
            AddHandler repMemberRecord.CompiledReport.Rendering, AddressOf OnRendering
            repMemberRecord.CompiledReport.ViewerControl = vwStatement
            repMemberRecord.CompiledReport.Show()
            ' These lines are reached only after Show. If an exception is thrown earlier, the
            ' buttons stay disabled from Load and ReportRendered stays False.
            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True
            ReportRendered = True
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    Public Sub Save()
        ' Saves whatever repMemberRecord holds. Before a successful load, that is the empty report
        ' created with the field.
        SaveReportAs(repMemberRecord, SaveFile, "")
    End Sub

    Public Sub Print()
        Exc = ""
        Try
            ' Errors are logged and shown in the same way as in LoadData.
            repMemberRecord.Print()
        Catch Ex As Exception
            Exc = Ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Private Sub OnRendering(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Runs while the report renders. It sets the status text, and DoEvents processes pending
        ' window messages so that the interface can update.
        CType(sender, StiReport).StatusString = "Προετοιμασία αναφοράς"
        Application.DoEvents()
    End Sub


End Class
