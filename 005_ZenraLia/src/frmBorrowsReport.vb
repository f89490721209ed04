' Collects name and date filters, runs the usp_GetBookBorrows stored procedure into the shared
' dataset, and shows the borrowing history as a Stimulsoft report in the VW1 viewer. The run
' button calls LoadData, which fills the "Borrows" table and registers it with a fresh report. On
' success LoadData hands off to LoadReport, which loads the layout, sets header and footer text,
' compiles and shows it. Print and Save both act on the same Report field. Load disables the main
' window's print and save buttons and LoadReport enables them once the report is shown.
Imports Stimulsoft.Report

Public Class frmBorrowsReport
    ''' <summary>
    ''' False from load until LoadReport shows a report; a later failed run does not set it back to
    ''' False.
    ''' </summary>
    Public ReportRendered As Boolean
    ''' <summary>
    ''' Replaced by LoadData on each successful fetch, so Print and Save always work on the most
    ''' recently fetched data.
    ''' </summary>
    Private Report As New Stimulsoft.Report.StiReport()

    Private Sub frmBorrowsReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmBorrowsReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveForm("fBorrowsReport")
        Deactivating()
        fBorrowsReport = Nothing
    End Sub

    Private Sub frmBorrowsReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ReportRendered = False

        Me.MdiParent = fMain
        ' Greek localization for the report engine comes from an embedded resource; the Using
        ' block disposes the stream after loading.
        Using rs As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("ZenraLia.grk.xml")
            Stimulsoft.Report.StiConfig.LoadLocalization(rs)
        End Using
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False
        ReportRendered = False
        LoadedForms.Add(Me, "fBorrowsReport")

        Me.Text = "Επισκόπηση ιστορικού δανεισμού βιβλίων"
        ClearFields()

    End Sub

    Private Sub LoadData()

        ' ======================================================
        ' Φέρνει τα στοιχεία του ιστορικού δανεισμού
        ' ======================================================

        Dim myFILastName As New VistaDB.Provider.VistaDBParameter("@FirstName", _
                                                    VistaDB.VistaDBType.NVarChar, 50, _
                                                    1)
        Dim myLALastName As New VistaDB.Provider.VistaDBParameter("@LastName", _
                                                    VistaDB.VistaDBType.NVarChar, 50, _
                                                    1)
        Dim myDFParameter As New VistaDB.Provider.VistaDBParameter("@DateFrom", _
                                                    VistaDB.VistaDBType.Date)
        Dim myDTParameter As New VistaDB.Provider.VistaDBParameter("@DateTo", _
                                                    VistaDB.VistaDBType.Date)
        Dim FirstNameFilter As String = ""
        Dim LastNameFilter As String = ""
        Dim fromDate As String = ""
        Dim toDate As String = ""

        Exc = ""
        Try
            ClearDataset()
            FirstNameFilter = Trim(txtFirstName.Text)
            LastNameFilter = Trim(txtLastName.Text)
            ' An empty box sends "%" so any name matches, and "*" typed by the user becomes "%",
            ' so "Pap*" is sent as "Pap%".
            If FirstNameFilter.Length = 0 Then
                FirstNameFilter = "%"
            Else
                FirstNameFilter = FirstNameFilter.Replace("*", "%")
            End If
            If LastNameFilter.Length = 0 Then
                LastNameFilter = "%"
            Else
                LastNameFilter = LastNameFilter.Replace("*", "%")
            End If
            ' An unchecked From picker sends 1/1/1900 and an unchecked To picker sends today, so
            ' with neither checked the whole history up to today is requested.
            If DateFrom.Checked Then
                fromDate = DateFrom.Value.ToString(FormatDateSimple)
            Else
                fromDate = "1/1/1900"
            End If
            If DateTo.Checked Then
                toDate = DateTo.Value.ToString(FormatDateSimple)
            Else
                toDate = Date.Now.ToString(FormatDateSimple)
            End If
            myFILastName.Value = FirstNameFilter
            myLALastName.Value = LastNameFilter
            myDFParameter.Value = fromDate
            myDTParameter.Value = toDate
            ' cmdSP is shared, so these parameters are cleared in Finally; otherwise the next run
            ' would add a second set with the same names.
            cmdSP.Parameters.Add(myFILastName)
            cmdSP.Parameters.Add(myLALastName)
            cmdSP.Parameters.Add(myDFParameter)
            cmdSP.Parameters.Add(myDTParameter)

            'Generate a stored procedure command.
            cmdSP.CommandText = "usp_GetBookBorrows"
            adGen.SelectCommand = cmdSP
            ' The connection is opened explicitly and closed in Finally, whether or not the fill
            ' succeeds.
            Conn.Open()
            adGen.Fill(dsGen, "Borrows")
            ' A new report instance is created so data registered by an earlier run does not stay
            ' attached.
            Report = New Stimulsoft.Report.StiReport()
            Report.RegData(dsGen.Tables("Borrows"))
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        ' Any failure is logged and shown to the user, and the report is only built when the fetch
        ' succeeded.
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace(), Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            LoadReport()
        End If

    End Sub

    ''' <summary>
    ''' Does not reset Exc itself; it relies on LoadData having cleared it before the fetch.
    ''' </summary>
    Private Sub LoadReport()

        Dim dr As DataRow = Nothing
        Dim drl() As DataRow = Nothing
        Dim j As Integer = 0


        Try

            ' κατασκευή αναφοράς
            Report.Load(ReportRes.clsReports.Borrowsreport)

            SetOrganizationHeader(Report)

            ' επικεφαλίδα
            Dim txtHeader As Stimulsoft.Report.Components.StiText = Report.GetComponents("txtHeader")
            txtHeader.Text = "ΙΣΤΟΡΙΚΟ ΔΑΝΕΙΣΜΟΥ ΒΙΒΛΙΩΝ"

            ' υποσέλιδο
            Dim txtFooter As Stimulsoft.Report.Components.StiText = Report.GetComponents("txtFooter")
            txtFooter.Text = "ΙΣΤΟΡΙΚΟ ΔΑΝΕΙΣΜΟΥ ΒΙΒΛΙΩΝ" & "<br>" & Organization.Title

            ' Compiling creates CompiledReport, so the handler, viewer and Show below must come
            ' after this call.
            Report.Compile()

            ' A new compiled report exists on each run, so the handler is attached again each
            ' time.
            AddHandler Report.CompiledReport.Rendering, AddressOf OnRendering

            Report.CompiledReport.ViewerControl = VW1
            Report.CompiledReport.Show()
            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True
            ReportRendered = True


        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace(), Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Prints whatever the Report field currently holds; errors are logged and shown like the other
    ''' actions.
    ''' </summary>
    Public Sub Print()

        Exc = ""
        Try
            Report.Print()
        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace(), Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    Private Sub ClearFields()

        ' καθαρισμός πεδίων
        txtFirstName.Text = ""
        txtLastName.Text = ""
        ' Both pickers are reset to today and unchecked, so LoadData falls back to its default
        ' date range.
        DateFrom.Value = Date.Now.ToString(FormatDateSimple)
        DateTo.Value = Date.Now.ToString(FormatDateSimple)

        DateFrom.Checked = False
        DateTo.Checked = False

    End Sub

    ''' <summary>
    ''' Exports the currently loaded report through the shared SaveReportAs helper.
    ''' </summary>
    Public Sub Save()
        SaveReportAs(Me.Report, Me.SaveFile, "")
    End Sub

    ''' <summary>
    ''' Shows a status text while the compiled report renders, and DoEvents lets the window repaint
    ''' during the work.
    ''' </summary>
    Private Sub OnRendering(ByVal sender As Object, ByVal e As EventArgs)

        CType(sender, StiReport).StatusString = "Προετοιμασία αναφοράς"
        Application.DoEvents()

    End Sub

    Private Sub btnClearInc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearInc.Click
        ClearFields()
    End Sub

    Private Sub btnRunReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunReport.Click
        LoadData()
    End Sub

    Private Sub DateFrom_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateFrom.ValueChanged
        ' Keeps From no later than To. For example, with To on 5 March, choosing 7 March for From
        ' sets it back to 5 March.
        If DateFrom.Value > DateTo.Value Then
            DateFrom.Value = DateTo.Value
        End If
    End Sub

    Private Sub DateTo_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTo.ValueChanged
        ' Caps To at today. The reset value comes from a date-only string, so the time of day is
        ' dropped.
        If DateTo.Value > Date.Now Then
            DateTo.Value = Date.Now.ToString(FormatDateSimple)
        End If
    End Sub
End Class
