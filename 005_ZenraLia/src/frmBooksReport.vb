' Shows a book catalogue report inside an MDI child form. LoadData runs the caller's query into
' the dsGen table "Books" and loads the author and tag lookups plus the link rows for those books.
' It writes each book's comma-joined author and tag labels and a month-year publication string
' into its row, then registers the table with a new StiReport. LoadReport applies the report
' layout, sets the header and footer, compiles, shows the result in VW1 and enables the main
' form's Print and Save buttons. Print and Save work on that same Report field, and every step
' reports errors through the shared Exc string, LogError and a message box.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components

Public Class frmBooksReport
    Public ReportRendered As Boolean
    ''' <summary>
    ''' LoadData replaces this instance, so Print or Save before a load act on an empty report.
    ''' </summary>
    Private Report As New StiReport

    Private Sub frmBooksReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Tells the shared ButtonStates code which form is active.
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmBooksReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Uses the same key Load registered in LoadedForms, then clears the global fBooksReport
        ' reference.
        RemoveForm("fBooksReport")

        Deactivating()
        fBooksReport = Nothing
    End Sub

    Private Sub frmBooksReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ReportRendered = False

        Me.MdiParent = fMain

        ' The localization is loaded from an embedded resource before any report is built, and
        ' Using disposes the stream.
        Using rs As IO.Stream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("ZenraLia.grk.xml")
            StiConfig.LoadLocalization(rs)
        End Using

        ' These stay disabled until LoadReport succeeds.
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False

        ReportRendered = False

        LoadedForms.Add(Me, "fBooksReport")

        Me.Text = "Επισκόπηση βιβλίων της δανειστικής βιβλιοθήκης"
    End Sub

    Public Sub LoadData(ByVal SQL As String)
        Dim rwD As DataRow = Nothing
        Dim rwA As DataRow = Nothing
        Dim rwsA() As DataRow = Nothing
        Dim Authors As String
        Dim Tags As String
        Dim IDs As String

        IDs = ""
        Authors = ""
        Tags = ""

        ' Exc is reset here, and LoadReport, which does not reset it, relies on this.
        Exc = ""
        Try
            Call ClearDataset()

            cmdTXT.CommandText = SQL
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "Books")

            ' The query must already return a StrPub column, because the loop below writes StrPub
            ' without adding it.
            dsGen.Tables("Books").Columns.Add("Authors", System.Type.GetType("System.String"))
            dsGen.Tables("Books").Columns.Add("Tags", System.Type.GetType("System.String"))

            cmdTXT.CommandText = "SELECT * FROM LookupAuthors ORDER BY Label"
            adGen.Fill(dsGen, "Authors")

            cmdTXT.CommandText = "SELECT * FROM LookupBookTags ORDER BY Label"
            adGen.Fill(dsGen, "Tags")

            For Each rwD In dsGen.Tables("Books").Rows
                IDs = IDs & rwD("idBook") & ","
            Next

            ' The list ends in a comma. Books 3 and 7 give "3,7," then " (3,7) ". No books gives "
            ' (0) ", which keeps the IN clause valid.
            IDs = Trim(IDs)
            If IDs.Length > 0 Then
                IDs = IDs.Substring(0, IDs.LastIndexOf(","))
                IDs = " (" & IDs & ") "
            Else
                IDs = " (0) "
            End If

            cmdTXT.CommandText = "SELECT * FROM BookAuthors WHERE idBook IN " & IDs
            adGen.Fill(dsGen, "BookAuthors")

            cmdTXT.CommandText = "SELECT * FROM BookTags WHERE idBook IN " & IDs
            adGen.Fill(dsGen, "BookTags")

            For Each rwD In dsGen.Tables("Books").Rows
                Authors = ""
                Tags = ""

                rwD("Authors") = ""
                rwD("Tags") = ""
                ' A March 2010 date gives MonthNames(3) & " 2010". A null date makes CDate throw,
                ' and the Catch below takes it.
                rwD("StrPub") = MonthNames(CDate(rwD("DatePublished")).Month) & " " & CDate(rwD("DatePublished")).Year

                ' A label is added only when exactly one lookup row matches the linked ID.
                For Each rwA In dsGen.Tables("BookAuthors").Select("idBook=" & rwD("idBook"))
                    rwsA = dsGen.Tables("Authors").Select("ID=" & rwA("idAuthor"))

                    If rwsA.Length = 1 Then
                        Authors = Authors & rwsA(0)("Label") & ", "
                    End If
                Next

                For Each rwA In dsGen.Tables("BookTags").Select("idBook=" & rwD("idBook"))
                    rwsA = dsGen.Tables("Tags").Select("ID=" & rwA("idTag"))

                    If rwsA.Length = 1 Then
                        Tags = Tags & rwsA(0)("Label") & ", "
                    End If
                Next

                ' "A, B, " trims to "A, B,", and cutting at the last comma leaves "A, B".
                Authors = Trim(Authors)
                Tags = Trim(Tags)

                If Authors.Length > 0 Then Authors = Authors.Substring(0, Authors.LastIndexOf(","))
                If Tags.Length > 0 Then Tags = Tags.Substring(0, Tags.LastIndexOf(","))

                rwD("Authors") = Authors
                rwD("Tags") = Tags
            Next

            Report = New StiReport
            Report.RegData(dsGen.Tables("Books"))
        Catch exp As Exception
            Exc = exp.Message
        Finally
            ' The connection is closed on success or failure.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        ' On error the method returns before LoadReport, so no report is shown.
        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

        Call LoadReport()
    End Sub

    Private Sub LoadReport()
        Dim rwL As DataRow = Nothing
        Dim rwsL() As DataRow = Nothing
        Dim nL As Integer = 0

        Try
            Report.Load(ReportRes.clsReports.BooksReport)

            SetOrganizationHeader(Report)

            Dim txtHeader As StiText = Report.GetComponents("txtHeader")
            txtHeader.Text = "ΚΑΤΑΛΟΓΟΣ ΒΙΒΛΙΩΝ"
            Dim txtFooter As StiText = Report.GetComponents("txtFooter")
            txtFooter.Text = "ΚΑΤΑΛΟΓΟΣ ΒΙΒΛΙΩΝ<br>" & Organization.Title

            ' CompiledReport exists only after Compile, so the handler and viewer are attached to
            ' the compiled instance.
            Report.Compile()
            AddHandler Report.CompiledReport.Rendering, AddressOf OnRendering

            Report.CompiledReport.ViewerControl = VW1
            Report.CompiledReport.Show()

            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True

            ' This is set only after Show returns without an exception.
            ReportRendered = True

        Catch exp As Exception
            Exc = exp.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If
    End Sub

    Public Sub Print()
        Exc = ""

        Try
            Report.Print()

        Catch exp As Exception
            Exc = exp.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New System.Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If
    End Sub

    Public Sub Save()
        ' Saves the current Report through the shared SaveReportAs helper, using SaveFile.
        Call SaveReportAs(Report, SaveFile, "")
    End Sub

    Private Sub OnRendering(ByVal sender As Object, ByVal e As System.EventArgs)
        DirectCast(sender, StiReport).StatusString = "Προετοιμασία αναφοράς"
        ' Lets the UI repaint the status text while rendering runs.
        Application.DoEvents()
    End Sub
End Class
