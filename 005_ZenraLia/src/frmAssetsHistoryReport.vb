' Runs a caller-supplied query for asset rows, then fetches their change history joined with state
' and category labels, and registers both tables with a Stimulsoft report. When loading succeeds,
' LoadData passes control to LoadReport. LoadReport drops assets that have no history, fills the
' header, footer and criteria texts, compiles the report and shows it in the viewer. Print and
' Save both act on the Report field that LoadData builds. Every step records failures in the
' shared Exc string, logs them and shows them in a message box.
Imports System.ComponentModel
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Print
Imports Stimulsoft.Report.Components
Imports System.Reflection
Imports ReportRes

Public Class frmAssetsHistoryReport

    ''' <summary>
    ''' Set True only after the compiled report is shown; Load resets it to False.
    ''' </summary>
    Public ReportRendered As Boolean
    ''' <summary>
    ''' Replaced with a fresh instance in LoadData, so Print and Save used before that act on an
    ''' empty report.
    ''' </summary>
    Private Report As New StiReport
    ''' <summary>
    ''' Holds the caller's criteria text until LoadReport copies it into txtCriteria.
    ''' </summary>
    Private mCriteria As String

    Private Sub frmAssetsHistoryReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Unregisters under the same key that Load used and clears the global reference to this form.
    ''' </summary>
    Private Sub frmAssetsHistoryReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveForm("fAssetsHistoryReport")
        Deactivating()
        fAssetsHistoryReport = Nothing
    End Sub

    Private Sub frmAssetsHistoryReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Asm As System.Reflection.Assembly

        ReportRendered = False

        MdiParent = fMain
        Asm = System.Reflection.Assembly.GetExecutingAssembly
        Using rs As IO.Stream = Asm.GetManifestResourceStream("ZenraLia.grk.xml")
            StiConfig.LoadLocalization(rs)
        End Using
        ' Print and Save stay disabled until LoadReport has shown a report.
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False

        ReportRendered = False

        LoadedForms.Add(Me,"fAssetsHistoryReport")

        Me.Text = "Προβολή ιστορικού μεταβολών στο μητρώο παγίων"
    End Sub

    Public Sub LoadData(SQL As String,Criteria As String )
        Dim Criteria1 As String
        Dim row As DataRow = Nothing
        Dim AssetCodes As String = ""

        Exc = ""
        Try
            mCriteria = Criteria
            ClearDataset()

            cmdTXT.CommandText = SQL
            adGen.SelectCommand = cmdTXT

            Conn.Open()
            adGen.Fill(dsGen, "assets")

            ' Builds a comma list of ids; for ids 3 and 7 the text is "3,7,", which the Substring
            ' trims to "3,7", giving " IN (3,7) ".
            For Each row In dsGen.Tables("assets").Rows
                AssetCodes += row("idAsset") & ","
            Next
            AssetCodes = Trim(AssetCodes)
            If AssetCodes.Length > 0 Then
                AssetCodes = AssetCodes.Substring(0, AssetCodes.LastIndexOf(","))
                Criteria1 = " IN (" & AssetCodes & ") "
            Else
                ' With no asset rows, this keeps the IN clause syntactically valid.
                Criteria1 = " IN (0) "
            End If

            ' adGen still uses cmdTXT as its SelectCommand, so changing the CommandText is enough
            ' for the second fill; rows come newest idHistory first.
            cmdTXT.CommandText = "SELECT idHistory,idAsset,DateChange,Comments,ST.Label AS State,CAT.Label AS Category " _
                               & "FROM tblAssetHistory AS AH JOIN " _
                               & "LookupAssetStates AS ST ON AH.idAssetState=ST.ID JOIN " _
                               & "LookupAssetCategory AS CAT ON AH.idAssetCategory=CAT.ID " _
                               & "WHERE idAsset " & Criteria1 & "" _
                               & "ORDER BY idHistory DESC"
            adGen.Fill(dsGen,"history")

            Report = New StiReport
            Report.RegData(dsGen)
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        ' Exc is set only in the Catch, so LoadReport runs only when both fills succeeded.
        If Exc.Length > 0 Then
            LogError(New StackTrace(),Name,Exc,"")
            MsgBox(Exc,MsgBoxStyle.Critical,MSGError)
        Else
            LoadReport()
        End If
    End Sub

    Private Sub LoadReport()
        Dim Row As DataRow = Nothing
        Dim Rows() As DataRow = Nothing
        Dim Deleted As Integer
        Dim i As Integer
        Dim t As StiText

        Deleted = 0
        Try
            ' Runs backwards because removing a row shifts later indexes; assets without any
            ' history row are dropped from the report.
            For i = dsGen.Tables("assets").Rows.Count - 1 To 0 Step -1
                Row = dsGen.Tables("assets").Rows(i)
                Rows = dsGen.Tables("history").Select("idAsset=" & Row("idAsset"))
                If Rows.Length = 0 Then
                    dsGen.Tables("assets").Rows.Remove(Row)
                End If
            Next

            Report.Load(clsReports.AssetHistoryReport)

            SetOrganizationHeader(Report)

            ' The template must contain components with these names, or the assignment throws and
            ' the Catch reports it.
            t = CType(Report.GetComponents("txtHeader"),StiText)
            t.Text = "ΙΣΤΟΡΙΚΟ ΜΕΤΑΒΟΛΩΝ ΣΤΟ ΜΗΤΡΩΟ ΠΑΓΙΩΝ"

            t = CType(Report.GetComponents("txtFooter"),StiText)
            t.Text = "ΙΣΤΟΡΙΚΟ ΜΕΤΑΒΟΛΩΝ ΣΤΟ ΜΗΤΡΩΟ ΠΑΓΙΩΝ" & "<br>" & Organization.Title

            t = CType(Report.GetComponents("txtCriteria"),StiText)
            t.Text = mCriteria

            ' The Rendering handler and viewer are attached to the compiled report, which is the
            ' instance that actually renders.
            Report.Compile()
            AddHandler Report.CompiledReport.Rendering, AddressOf OnRendering
            Report.CompiledReport.ViewerControl = VW1
            Report.CompiledReport.Show()

            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True
            ReportRendered = True
        Catch ex As Exception
            Exc = ex.Message
        End Try
        ' Exc is not reset here, so this check relies on LoadData having cleared it first.
        If Exc.Length > 0 Then
            LogError(New StackTrace(),Name,Exc,"")
            MsgBox(Exc,MsgBoxStyle.Critical,MSGError)
        End If
    End Sub

    Public Sub Print()
        Exc = ""
        Try
            Report.Print()
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace(),Name,Exc,"")
            MsgBox(Exc,MsgBoxStyle.Critical,MSGError)
        End If
    End Sub

    Public Sub Save()
        ' Delegates to SaveReportAs using the shared SaveFile.
        SaveReportAs(Report,SaveFile,"")
    End Sub

    Private Sub OnRendering(sender As Object, e As EventArgs)
        CType(sender,StiReport).StatusString = "Προετοιμασία αναφοράς"
        ' Lets the UI process messages so the status text can repaint while rendering.
        Application.DoEvents()
    End Sub

End Class
