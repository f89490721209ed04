''' <summary>
''' Loads one member's or friend's charges and credits for a date range, groups them by idPrice with
''' subtotals and a grand total, and shows them in a Stimulsoft report inside vwStatement. The
''' constructor stores the query arguments. Load then sets up localization and calls Calculate,
''' which fills the shared dsGen through cmdSP and cmdTXT. Only on success does Calculate call
''' LoadReports, which builds new Charges, Credits and member tables, binds them to the report and
''' shows it. Save and Print act on repMemberRecord and are only enabled on fMain after LoadReports
''' has shown the report.
''' </summary>
Public Class frmMemberRecordReport
    ''' <summary>
    ''' mISMember picks both the source table (tblMembers or tblFriends) and the member or friend
    ''' wording in the header, footer and saved file name.
    ''' </summary>
    Dim mIdMember, mIdPrice As Integer, mISMember As Boolean, mDateFrom, mDateTo As Date
    ''' <summary>
    ''' Replaced by a new instance in LoadReports; Save and Print act on whichever instance this
    ''' field holds at the time.
    ''' </summary>
    Dim repMemberRecord As New Stimulsoft.Report.StiReport
    Dim tblCharges, tblCredits, tblMembers As DataTable
    ''' <summary>
    ''' Set True only after the compiled report has been shown.
    ''' </summary>
    Public ReportRendered As Boolean

    ''' <summary>
    ''' The arguments are kept in fields because they are only read later, when Load runs Calculate.
    ''' </summary>
    Sub New(ByVal IdMember As Integer, ByVal IdPrice As Integer, ByVal ISMember As Boolean, ByVal DateFrom As Date, ByVal DateTo As Date)
        mIdMember = IdMember
        mIdPrice = IdPrice
        mISMember = ISMember
        mDateFrom = DateFrom
        mDateTo = DateTo
        InitializeComponent()
    End Sub

    Private Sub frmMemberRecordReport_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmMemberRecordReport_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The key must match the one registered in Load.
        RemoveForm("fMemberRecordReport")
        Deactivating()
        fMemberRecordReport = Nothing
    End Sub

    Private Sub frmMemberRecordReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "Επισκόπηση χρεώσεων - πιστώσεων"
        Me.MdiParent = fMain
        ' The Greek localization is loaded from an embedded resource before any report is built.
        Using rs As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("ZenraLia.grk.xml")
            Stimulsoft.Report.StiConfig.LoadLocalization(rs)
        End Using
        ' Print and Save stay disabled until LoadReports has shown a report.
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False
        LoadedForms.Add(Me, "fMemberRecordReport", Nothing, Nothing)
        Calculate()
    End Sub
    Private Sub Calculate()
        Dim prmIdBudget As New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)
        Dim prmIdMember As New VistaDB.Provider.VistaDBParameter("@idMember", VistaDB.VistaDBType.Int, 4, 1)
        Dim prmIdPrice As New VistaDB.Provider.VistaDBParameter("@idPrice", VistaDB.VistaDBType.Int, 4, 1)
        Dim prmIsMember As New VistaDB.Provider.VistaDBParameter("@isMember", VistaDB.VistaDBType.Bit, 1, 1)
        Dim prmDateFrom As New VistaDB.Provider.VistaDBParameter("@DateFrom", VistaDB.VistaDBType.DateTime)
        Dim prmDateTo As New VistaDB.Provider.VistaDBParameter("@DateTo", VistaDB.VistaDBType.DateTime)

        ' Exc is a shared error string; it is cleared so an earlier message does not trigger the
        ' error branch below.
        Exc = ""
        Try
            ClearDataset()

            prmIdBudget.Value = Organization.Budget.IdBudget
            prmIdMember.Value = mIdMember
            prmIdPrice.Value = mIdPrice
            If mISMember Then
                prmIsMember.Value = 1
                ' mIdMember is an Integer, so only digits and a sign can enter the concatenated
                ' SQL.
                cmdTXT.CommandText = "SELECT FirstName,LastName,FatherName,MotherName,Phone,Email FROM tblMembers WHERE idMember=" & mIdMember
            Else
                prmIsMember.Value = 0
                cmdTXT.CommandText = "SELECT FirstName,LastName,FatherName,MotherName,Phone,Email FROM tblFriends WHERE idMember=" & mIdMember
            End If
            ' The whole days are covered by giving the start a time of 00:00 and the end 23:59, so
            ' a one-day range runs from midnight to 23:59 of that day.
            prmDateFrom.Value = mDateFrom.ToString("dd/MM/yyyy 00:00")
            prmDateTo.Value = mDateTo.ToString("dd/MM/yyyy 23:59")

            cmdSP.CommandText = "usp_GetChargesCredits"
            ' Parameters are added on every call; the Clear in Finally keeps the shared cmdSP from
            ' collecting duplicates on the next call.
            cmdSP.Parameters.Add(prmIdBudget)
            cmdSP.Parameters.Add(prmIdMember)
            cmdSP.Parameters.Add(prmIdPrice)
            cmdSP.Parameters.Add(prmIsMember)
            cmdSP.Parameters.Add(prmDateFrom)
            cmdSP.Parameters.Add(prmDateTo)

            adGen.SelectCommand = cmdSP
            Conn.Open()
            ' The stored procedure returns two result sets; the first is named Charges and the
            ' second Credits, and LoadReports finds them by these names, so this order matters.
            adGen.Fill(dsGen)
            dsGen.Tables(0).TableName = "Charges"
            dsGen.Tables(1).TableName = "Credits"
            adGen.SelectCommand = cmdTXT
            ' The member or friend details go into a third table named member.
            adGen.Fill(dsGen, "member")
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' The connection is closed and the parameters are cleared whether or not a fill
            ' failed.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        ' LoadReports runs only when both fills succeeded; otherwise the error is logged and
        ' shown.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            LoadReports()
        End If
    End Sub

    Private Sub LoadReports()
        Dim vColumn As DataColumn
        Dim vRow, vNewRow As DataRow
        Dim tblReport As DataSet
        Dim title As String = ""
        vRow = Nothing
        vNewRow = Nothing
        Dim vList As List(Of Integer) = Nothing
        Dim vidPrice As Integer = Nothing
        vColumn = Nothing
        Dim vColumnReport As DataGridViewColumn = Nothing
        Dim vId As Integer = Nothing
        Dim vTitle As String = ""
        Dim vChargesSumPeriod, vCreditSumPeriod As Decimal
        vChargesSumPeriod = Nothing
        vCreditSumPeriod = Nothing
        tblReport = Nothing

        Exc = ""

        Try
            tblReport = New DataSet
            vList = New List(Of Integer)
            tblCharges = New DataTable
            tblCredits = New DataTable
            tblMembers = New DataTable
            tblCharges.TableName = "Charges"
            tblCredits.TableName = "Credits"
            tblMembers.TableName = "member"

            ' Only the first returned row is used; an empty result raises an exception, which ends
            ' up in the message box below.
            vRow = dsGen.Tables("member").Rows(0)
            title = vRow("FirstName") & " " & vRow("LastName")
            ' The parents' names are appended to the title only when they are non-empty.
            If CStr(vRow("FatherName")).Length > 0 Then title = title & ", Όνομα πατέρα: " & vRow("FatherName")
            If CStr(vRow("MotherName")).Length > 0 Then title = title & ", Όνομα μητέρας: " & vRow("MotherName")
            tblMembers.Columns.Add("FirstName", Type.GetType("System.String"))
            tblMembers.Columns.Add("LastName", Type.GetType("System.String"))
            tblMembers.Columns.Add("FatherName", Type.GetType("System.String"))
            tblMembers.Columns.Add("MotherName", Type.GetType("System.String"))
            tblMembers.Columns.Add("Phone", Type.GetType("System.String"))
            tblMembers.Columns.Add("Email", Type.GetType("System.String"))
            tblCharges.Columns.Add("idCharge", Type.GetType("System.Int32"))
            tblCharges.Columns.Add("idPrice", Type.GetType("System.Int32"))
            tblCharges.Columns.Add("Title", Type.GetType("System.String"))
            tblCharges.Columns.Add("DateCharge", Type.GetType("System.DateTime"))
            tblCharges.Columns.Add("Amount", Type.GetType("System.Decimal"))
            tblCredits.Columns.Add("idIncome", Type.GetType("System.Int32"))
            tblCredits.Columns.Add("idPrice", Type.GetType("System.Int32"))
            tblCredits.Columns.Add("Title", Type.GetType("System.String"))
            tblCredits.Columns.Add("DateIncome", Type.GetType("System.DateTime"))
            tblCredits.Columns.Add("Amount", Type.GetType("System.Decimal"))

            vNewRow = tblMembers.NewRow
            ' Values are copied by column name, so each column of the query result must exist in
            ' tblMembers.
            For Each vColumn In vRow.Table.Columns
                vNewRow(vColumn.ColumnName) = vRow(vColumn.ColumnName)
            Next
            tblMembers.Rows.Add(vNewRow)
            'Get a list of all idPrice of charges
            For Each vRow In dsGen.Tables("Charges").Rows
                ' The result is a distinct list of idPrice values in the order they first appear,
                ' which fixes the order of the categories in the report.
                If vList.IndexOf(vRow("idPrice")) = -1 Then vList.Add(vRow("idPrice"))
            Next

            'Categories
            For Each vidPrice In vList
                vTitle = dsGen.Tables("Charges").Select("idPrice=" & vidPrice)(0)("Title")
                'Charges
                For Each vRow In dsGen.Tables("Charges").Select("idPrice=" & vidPrice)
                    vNewRow = tblCharges.NewRow
                    For Each vColumn In vRow.Table.Columns
                        vNewRow(vColumn.ColumnName) = vRow(vColumn.ColumnName)
                    Next
                    tblCharges.Rows.Add(vNewRow)
                Next

                ' vId starts at 0 and drops by one per category, so subtotal rows get idCharge -1,
                ' -2, -3 for three categories, while the grand total row gets 0.
                vId = vId - 1
                vNewRow = tblCharges.NewRow
                vNewRow("idCharge") = vId
                ' Subtotal rows get idPrice 0, so they drop out of later "idPrice=" sums and the
                ' "idPrice>0" total. For example, category 5 with amounts 10 and 15 gets a 25
                ' subtotal that is not counted again in the total.
                vNewRow("idPrice") = 0
                vNewRow("Title") = "ΜΕΡΙΚΟ ΣΥΝΟΛΟ"
                vNewRow("DateCharge") = DBNull.Value
                ' The sum runs over the rows just copied into tblCharges for this idPrice.
                vNewRow("Amount") = tblCharges.Compute("SUM(Amount)", "idPrice=" & vidPrice)
                tblCharges.Rows.Add(vNewRow)
            Next

            'Charges Sum
            vNewRow = tblCharges.NewRow
            vNewRow("idCharge") = 0
            vNewRow("idPrice") = 0
            vNewRow("Title") = "ΣΥΝΟΛΟ"
            vNewRow("DateCharge") = DBNull.Value
            ' With no charges, SUM returns DBNull, which is why the result passes through
            ' NullDecimal.
            vChargesSumPeriod = NullDecimal(tblCharges.Compute("SUM(Amount)", "idPrice>0"))
            vNewRow("Amount") = vChargesSumPeriod
            tblCharges.Rows.Add(vNewRow)

            'Categories Credits
            vList = New List(Of Integer)
            ' The counter is reset so that credit subtotals also start at -1.
            vId = Nothing
            vTitle = ""
            For Each vRow In dsGen.Tables("Credits").Rows
                If vList.IndexOf(vRow("idPrice")) = -1 Then vList.Add(vRow("idPrice"))
            Next
            For Each vidPrice In vList
                vTitle = dsGen.Tables("Credits").Select("idPrice=" & vidPrice)(0)("Title")
                'Credits
                For Each vRow In dsGen.Tables("Credits").Select("idPrice=" & vidPrice)
                    vNewRow = tblCredits.NewRow
                    For Each vColumn In vRow.Table.Columns
                        vNewRow(vColumn.ColumnName) = vRow(vColumn.ColumnName)
                    Next
                    tblCredits.Rows.Add(vNewRow)
                Next

                vId = vId - 1
                vNewRow = tblCredits.NewRow
                vNewRow("idIncome") = vId
                vNewRow("idPrice") = 0
                vNewRow("Title") = "ΜΕΡΙΚΟ ΣΥΝΟΛΟ"
                vNewRow("DateIncome") = DBNull.Value
                ' The sum covers only the credit rows copied for this idPrice; the subtotal itself
                ' has idPrice 0.
                vNewRow("Amount") = tblCredits.Compute("SUM(Amount)", "idPrice=" & vidPrice)
                tblCredits.Rows.Add(vNewRow)
            Next

            'Sum Credit
            vNewRow = tblCredits.NewRow
            vNewRow("idIncome") = 0
            vNewRow("idPrice") = 0
            vNewRow("Title") = "ΣΥΝΟΛΟ"
            vNewRow("DateIncome") = DBNull.Value
            vCreditSumPeriod = NullDecimal(tblCredits.Compute("SUM(Amount)", "idPrice>0"))
            vNewRow("Amount") = vCreditSumPeriod
            tblCredits.Rows.Add(vNewRow)

            ' The balance is charges minus credits, formatted as currency in the current culture.
            ' For example, 120 in charges and 45 in credits give 75.
            title = title & "<br>Οφειλή: " & (vChargesSumPeriod - vCreditSumPeriod).ToString("C")

            ' Each table is registered with the report under its TableName: Charges, Credits or
            ' member.
            tblReport.Tables.Add(tblCharges)
            tblReport.Tables.Add(tblCredits)
            tblReport.Tables.Add(tblMembers)

            repMemberRecord = New Stimulsoft.Report.StiReport
            ' The data is registered first and the template is loaded after it.
            repMemberRecord.RegData(tblReport)

            repMemberRecord.Load(ReportRes.clsReports.MemberRecord)
            SetOrganizationHeader(repMemberRecord)
            'Set the values of the texts in the template
            Dim vText As Stimulsoft.Report.Components.StiText
            ' The header, member and footer texts are looked up by component name in the loaded
            ' template and overwritten here.
            vText = repMemberRecord.GetComponents("txtHeader")
            If mISMember Then
                vText.Text = "ΚΑΡΤΕΛΑ ΧΡΕΩΣΕΩΝ - ΠΙΣΤΩΣΕΩΝ ΜΕΛΟΥΣ<br> ΑΠΟ " & mDateFrom.ToString(FormatDateSimple) & " ΕΩΣ " & mDateTo.ToString(FormatDateSimple)
            Else
                vText.Text = "ΚΑΡΤΕΛΑ ΧΡΕΩΣΕΩΝ - ΠΙΣΤΩΣΕΩΝ ΦΙΛΟΥ<br> ΑΠΟ " & mDateFrom.ToString(FormatDateSimple) & " ΕΩΣ " & mDateTo.ToString(FormatDateSimple)
            End If
            vText = repMemberRecord.GetComponents("txtMember")
            If mISMember Then
                vText.Text = title
            Else
                vText.Text = title
            End If
            vText = repMemberRecord.GetComponents("txtFooter")
            If mISMember Then
                vText.Text = "ΚΑΡΤΕΛΑ ΧΡΕΩΣΕΩΝ - ΠΙΣΤΩΣΕΩΝ ΜΕΛΟΥΣ<br>" & Organization.Title
            Else
                vText.Text = "ΚΑΡΤΕΛΑ ΧΡΕΩΣΕΩΝ - ΠΙΣΤΩΣΕΩΝ ΦΙΛΟΥ<br>" & Organization.Title
            End If

            ' The rendering handler and the viewer are set on the compiled report, which exists
            ' only after Compile.
            repMemberRecord.Compile()
            AddHandler repMemberRecord.CompiledReport.Rendering, AddressOf OnRendering
            repMemberRecord.CompiledReport.ViewerControl = vwStatement

            repMemberRecord.CompiledReport.Show()
            ' These buttons are enabled only if every step above succeeded.
            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True
            ReportRendered = True

        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' The file name depends on the record type and id, for example Member_42_ChargesCredits for
    ''' member 42.
    ''' </summary>
    Public Sub Save()
        If mISMember Then
            SaveReportAs(repMemberRecord, SaveFile, "Member_" & mIdMember & "_ChargesCredits")
        Else
            SaveReportAs(repMemberRecord, SaveFile, "Friend_" & mIdMember & "_ChargesCredits")
        End If
    End Sub
    ''' <summary>
    ''' Printing errors are logged and shown the same way as the loading errors.
    ''' </summary>
    Public Sub Print()
        Exc = ""
        Try
            repMemberRecord.Print()
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
    Private Sub OnRendering(ByVal sender As Object, ByVal e As EventArgs)
        CType(sender, Stimulsoft.Report.StiReport).StatusString = "Προετοιμασία αναφοράς"
        ' DoEvents lets the window update while the report renders.
        Application.DoEvents()
    End Sub
End Class
