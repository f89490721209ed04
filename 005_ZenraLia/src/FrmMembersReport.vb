''' <summary>
''' Shows either the members register or the friends list as a report in the viewer VW1, chosen by
''' the IndexPurposes value given to the constructor. On load the form registers itself under a form
''' key, loads the viewer's localization and calls LoadData. LoadData runs the caller's SQL and a
''' field-label query into the shared dataset, loads the report template, adapts it through
''' FillOrgDetails, compiles it and shows it. Print and Save act on that report and are reached
''' through the main form's buttons or Ctrl+P and Ctrl+S. Those buttons are enabled only after a
''' successful render, and closing the form removes it under the same key used on load.
''' </summary>
Public Class frmMembersReport
    Dim Report As New Stimulsoft.Report.StiReport
    Public ReportRendered As Boolean
    Dim mSQL As String
    Dim tblMemberFields As DataTable
    Dim mIndexPurpose As IndexPurposes

    Enum IndexPurposes
        Members
        Friends
    End Enum

    Public Sub New(ByVal SQL As String, ByVal IndexPurpose As IndexPurposes)
        mSQL = SQL
        mIndexPurpose = IndexPurpose

        ' The position of each name is the column index in MembersTable, because FillOrgDetails
        ' deletes columns by this index. New String(46) gives 47 slots, numbered 0 to 46.
        MemberDataFields = New String(46) {"idMember", _
                                           "isActive", "isHonMember", "FirstName", "LastName", "FatherName", "MotherName", "DateInsert", "Phone", "Address", "Email", _
                                           "TXT001", "TXT002", "TXT003", "TXT004", "TXT005", "TXT006", "TXT007", "TXT008", "TXT009", "TXT010", _
                                           "TXT011", "TXT012", "TXT013", "TXT014", "TXT015", "TXT016", "TXT017", "TXT018", "TXT019", "TXT020", _
                                            "INT001", "INT002", "INT003", "DAT001", "DAT002", "DAT003", "BOL001", "BOL002", "BOL003", "BOL004", _
                                            "BOL005", "BOL006", "BOL007", "BOL008", "BOL009", "BOL010"}

        mIndexPurpose = IndexPurpose

        InitializeComponent()
        AddHandler VW1.ClickSaveButton, AddressOf Me.ViwerHandler
        AddHandler VW1.ClickPrintButton, AddressOf Me.ViwerHandler
    End Sub


    Private Sub ViwerHandler(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub frmMembersReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmMembersReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The key removed here must match the one added in Load for the same purpose.
        If mIndexPurpose = IndexPurposes.Members Then
            RemoveForm("fMembersReport")
            Deactivating()
            fMembersReport = Nothing
        Else
            RemoveForm("fFriendsReport")
            Deactivating()
            fFriendsReport = Nothing
        End If

    End Sub

    Private Sub frmMembersReport_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.Control AndAlso e.KeyCode = Keys.P Then
            ' The shortcuts follow the main form's button state, so they do nothing until LoadData
            ' has finished successfully.
            If fMain.btnPrint.Enabled = True Then
                Print()
            End If
        ElseIf e.Control AndAlso e.KeyCode = Keys.S Then
            If fMain.btnSave.Enabled = True Then
                Save()
            End If
        End If
    End Sub

    Private Sub frmMembersReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ReportRendered = False
        Me.MdiParent = fMain
        ' Localization is loaded from an embedded resource before any report is built.
        Using rs As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("ZenraLia.grk.xml")
            Stimulsoft.Report.StiConfig.LoadLocalization(rs)
        End Using
        ' Both buttons stay off until LoadData reaches its last steps without an exception.
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False
        If mIndexPurpose = IndexPurposes.Members Then
            LoadedForms.Add(Me, "fMembersReport")
            Me.Text = "Επισκόπηση μητρώου μελών"
        Else
            LoadedForms.Add(Me, "fFriendsReport")
            Me.Text = "Επισκόπηση καταλόγου φίλων"
        End If
        LoadData()
    End Sub


    Public Sub Print()
        Dim ex As Exception
        ' Exc is reset first because it is a shared variable and may still hold an earlier
        ' message.
        Exc = ""
        Try
            Report.Print()
        Catch ex
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Public Sub Save()
        SaveReportAs(Report, SaveFile, "")
    End Sub

    Private Sub LoadData()
        Dim nr As DataRow = Nothing
        Exc = ""

        Try
            ReportRendered = False
            Me.Focus()
            ClearDataset()
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            cmdTXT.CommandText = mSQL
            ' The caller's SQL fills the "members" table, and the chosen field-definition table is
            ' then filled as "memberfields", ordered by idOrder.
            adGen.Fill(dsGen, "members")
            If mIndexPurpose = IndexPurposes.Members Then
                cmdTXT.CommandText = "SELECT FieldName,Label,SourceTable,IDField,ValuesField FROM MemberFields ORDER BY idOrder"
            Else
                cmdTXT.CommandText = "SELECT FieldName,Label,SourceTable,IDField,ValuesField FROM FriendFields ORDER BY idOrder"
            End If
            adGen.Fill(dsGen, "memberfields")
            tblMemberFields = dsGen.Tables("memberfields")

            ' A fresh StiReport is built on every load, and the dataset is registered before the
            ' template is loaded.
            Report = New Stimulsoft.Report.StiReport
            Report.RegData(dsGen)
            Report.Load(ReportRes.clsReports.Members)
            FillOrgDetails()
            Report.Compile()

            ' The handler is attached after Compile because CompiledReport is only set up by
            ' compiling.
            AddHandler Report.CompiledReport.Rendering, AddressOf OnRendering

            Report.CompiledReport.ViewerControl = VW1
            Report.CompiledReport.Show()
            ' Any exception before this point jumps to Catch, so the buttons stay disabled and
            ' ReportRendered stays False.
            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True
            ReportRendered = True
        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' The connection is closed in Finally, so it is released even when a query or the
            ' report fails.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Private Sub OnRendering(ByVal sender As Object, ByVal e As EventArgs)
        Dim r As Stimulsoft.Report.StiReport = DirectCast(sender, Stimulsoft.Report.StiReport)
        r.StatusString = "Προετοιμασία αναφοράς"
        ' DoEvents lets the form process pending messages while rendering, so the status text can
        ' be shown.
        System.Windows.Forms.Application.DoEvents()
    End Sub


    Private Sub FillOrgDetails()
        Dim i As Integer
        Dim r As DataRow = Nothing
        Dim ar() As DataRow = Nothing
        Dim t As Stimulsoft.Report.Components.Table.StiTable
        Dim s As Stimulsoft.Report.Components.StiText

        i = 0

        ' Each FieldName in the label table is used as the name of a text component, and that
        ' component's text is replaced with the row's Label.
        For Each r In tblMemberFields.Rows
            s = DirectCast(Report.GetComponents()(CStr(r("FieldName"))), Stimulsoft.Report.Components.StiText)
            s.Text = CStr(r("Label"))
        Next

        t = DirectCast(Report.GetComponents()("MembersTable"), Stimulsoft.Report.Components.Table.StiTable)

        ' Columns are visited from last to first, so deleting column i never shifts a column that
        ' is still to be checked. For example, deleting column 40 leaves columns 0 to 39 at their
        ' original indices.
        For i = MemberDataFields.Length - 1 To 0 Step -1
            If mIndexPurpose = IndexPurposes.Members Then
                ar = MemberSettings.Tables("MemberFields").Select("AFM='" & Organization.AFM & "' AND FieldName='" & MemberDataFields(i) & "'")
            Else
                ar = FriendSettings.Tables("MemberFields").Select("AFM='" & Organization.AFM & "' AND FieldName='" & MemberDataFields(i) & "'")
            End If
            ' With no settings row for the field, the column is removed. With exactly one row, it
            ' is removed when isEnabled is false. With more than one row, it is kept.
            If ar.Length = 0 Then
                t.DeleteColumns(i, i)
            ElseIf ar.Length = 1 Then
                If Not ar(0).Item("isEnabled") Then
                    t.DeleteColumns(i, i)
                End If
            End If
        Next

        SetOrganizationHeader(Report)


        ' The header text depends on the purpose. The footer repeats that text and adds the
        ' organization title after an HTML line break.
        If mIndexPurpose = IndexPurposes.Members Then
            s = DirectCast(Report.GetComponents()("txtHeader"), Stimulsoft.Report.Components.StiText)
            s.Text = "ΜΗΤΡΩΟ ΜΕΛΩΝ"
            s = DirectCast(Report.GetComponents()("txtFooter"), Stimulsoft.Report.Components.StiText)
            s.Text = "ΜΗΤΡΩΟ ΜΕΛΩΝ" & "<br>" & Organization.Title
        Else
            s = DirectCast(Report.GetComponents()("txtHeader"), Stimulsoft.Report.Components.StiText)
            s.Text = "ΚΑΤΑΛΟΓΟΣ ΦΙΛΩΝ"
            s = DirectCast(Report.GetComponents()("txtFooter"), Stimulsoft.Report.Components.StiText)
            s.Text = "ΚΑΤΑΛΟΓΟΣ ΦΙΛΩΝ" & "<br>" & Organization.Title
        End If
    End Sub

End Class
