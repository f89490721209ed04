' Shows one statement, chosen by the id given to the constructor, as a report in an MDI child
' window. On load, LoadCertificate runs a stored procedure into the shared dataset, names its two
' result tables and fills derived columns on each item row. It then calls LoadReport, which loads
' the report template, compiles it and shows it in the viewer. The main window's print and save
' buttons stay disabled until that succeeds, and Print and Save then act on the same Report.
Imports System.Windows.Forms
Imports VistaDB.Provider
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components

Public Class frmMTPYStatementReport
    ''' <summary>
    ''' Statement id, sent to the stored procedure as its only parameter.
    ''' </summary>
    Dim mIdSatement As Integer
    ''' <summary>
    ''' Replaced by a fresh report each time LoadCertificate succeeds in filling the dataset.
    ''' </summary>
    Dim Report As New StiReport

    Public Sub New(ByVal IdSatement As Integer)
        MyBase.New()
        mIdSatement = IdSatement
        InitializeComponent()
    End Sub

    Private Sub frmMTPYStatementReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmMTPYStatementReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Removes the entry under the same key that Load adds to LoadedForms.
        RemoveForm("fMTPYStatementReport")
        Deactivating()
        fMTPYStatementReport = Nothing
    End Sub

    Private Sub frmMTPYStatementReport_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Me.MdiParent = fMain
        fMain.btnPrint.Enabled = False
        fMain.btnSave.Enabled = False
        Me.Text = "Προβολή κατάστασης απόδοσης κρατήσεων υπέρ Μ.Τ.Π.Υ."

        LoadedForms.Add(Me, "fMTPYStatementReport")

        LoadCertificate()
    End Sub

    Private Sub LoadCertificate()
        Dim ParIdSatetement As VistaDBParameter
        Dim r As DataRow = Nothing
        Dim RowCount As Integer = 0

        ParIdSatetement = New VistaDBParameter("@idSatetement", VistaDBType.Int, 4, 1)

        Exc = ""

        Try
            ClearDataset()
            ParIdSatetement.Value = mIdSatement
            ' The shared command's parameters are cleared in Finally, so the next caller of cmdSP
            ' starts empty.
            cmdSP.Parameters.Add(ParIdSatetement)

            cmdSP.CommandText = "usp_GetMTPYStatement"
            adGen.SelectCommand = cmdSP

            Conn.Open()
            adGen.Fill(dsGen)
            ' The procedure's first result set becomes Statement and its second becomes Items; the
            ' loop below finds the items by that name.
            dsGen.Tables(0).TableName = "Statement"
            dsGen.Tables(1).TableName = "Items"

            Report = New StiReport

            Report.RegData(dsGen)

            For Each r In dsGen.Tables("Items").Rows
                RowCount += 1
                ' For example, Amount 124 and FPA 24 give PureAmount 100. ID numbers the rows 1,
                ' 2, 3 in table order.
                r.Item("PureAmount") = r.Item("Amount") - r.Item("FPA")
                r.Item("MTPYSum") = r.Item("MTPYAmount") + r.Item("MTPYStampAmount") + r.Item("MTPYOGAAmount")
                r.Item("ID") = RowCount
            Next
            
        Catch ex As Exception
            Exc = ex.Message()
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        ' The error is reported only after Finally, so the connection is already closed when the
        ' message box appears.
        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            LoadReport()
        End If
    End Sub

    Private Sub LoadReport()

        Exc = ""

        Try
            Report.Load(ReportRes.clsReports.MTPYStatement)

            SetOrganizationHeader(Report)

            Dim Header = CType(Report.GetComponents()("txtHeader"), StiText)

            Header.Text = "ΚΑΤΑΣΤΑΣΗ ΑΠΟΔΟΣΗΣ ΚΡΑΤΗΣΕΩΝ ΥΠΕΡ Μ.Τ.Π.Υ."

            ' Compile must come first, because CompiledReport is used just below.
            Report.Compile()

            AddHandler Report.CompiledReport.Rendering, AddressOf OnRendering

            Report.CompiledReport.ViewerControl = VW1
            Report.CompiledReport.Show()

            ' These buttons were disabled in Load and are enabled only after the report shows
            ' without error.
            fMain.btnPrint.Enabled = True
            fMain.btnSave.Enabled = True


            ReportRendered = True

        Catch ex As Exception
            Exc = ex.Message
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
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
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    Public Sub Save()
        SaveReportAs(Report, SaveFile, "")
    End Sub

    Private Sub OnRendering(ByVal sender As Object, ByVal e As EventArgs)
        Dim renderingReport As StiReport = CType(sender, StiReport)
        renderingReport.StatusString = "Προετοιμασία αναφοράς"
        ' Lets the window process pending messages while the report renders.
        Application.DoEvents()
    End Sub

    Public ReportRendered As Boolean
End Class
