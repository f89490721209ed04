' Shows a withholding certificate report for one certificate id, in one of two modes chosen by a
' boolean flag. On load, the form registers itself under a key for its mode and disables the main
' print and save buttons. It then runs a stored procedure into the shared dataset, renames and
' rescales the results, and renders the report into VW1. Print and Save act on the same Report
' field. Closing removes the registration and clears the matching global reference.
Imports Stimulsoft.Report

Public Class frmCertifReport
  Private mIdCertif As Integer
  Private mIsForMTPY As Boolean
  Private Report As StiReport = New StiReport()
  ''' <summary>
  ''' Set to True only after the compiled report has been shown without an exception.
  ''' </summary>
  Public ReportRendered As Boolean

  Public Sub New(ByVal IdCertif As Integer, ByVal IsForMTPY As Boolean)
    MyBase.New()

    mIdCertif = IdCertif
    mIsForMTPY = IsForMTPY

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
  End Sub

  Private Sub frmCertifReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    ActivatedForm = Me
    ButtonStates()
  End Sub

  Private Sub frmCertifReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' Must use the same key as Load, so the flag picks both the key to remove and the global to
    ' clear.
    If mIsForMTPY Then
      RemoveForm("fMTPYCertifReport") : Deactivating() : fMTPYCertifReport = Nothing
    Else
      RemoveForm("fIKACertifReport") : Deactivating() : fIKACertifReport = Nothing
    End If
  End Sub

  Private Sub frmCertifReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    MdiParent = fMain
    ' These buttons come back on only at the end of a successful LoadReport, so they stay off if
    ' either load step fails.
    fMain.btnPrint.Enabled = False
    fMain.btnSave.Enabled = False
    If mIsForMTPY Then
      Me.Text = "Προβολή βεβαίωσης παρακράτησης Μ.Τ.Π.Υ."
      LoadedForms.Add(Me, "fMTPYCertifReport")
    Else
      Me.Text = "Προβολή βεβαίωσης παρακράτησης Ι.Κ.Α. - Ε.Τ.Α.Μ."
      LoadedForms.Add(Me, "fIKACertifReport")
    End If

    LoadCertificate()
  End Sub

  Private Sub LoadCertificate()
    Dim par As New VistaDB.Provider.VistaDBParameter("@idCertif", VistaDB.VistaDBType.Int, 4, 1)
    Dim rw As DataRow = Nothing
    Exc = ""

    Try
      ' The dataset, command and connection are shared, so the parameters are cleared in Finally
      ' to leave an empty collection for the next caller.
      ClearDataset()
      par.Value = mIdCertif
      cmdSP.Parameters.Add(par)
      If mIsForMTPY Then cmdSP.CommandText = "usp_GetMTPYCertificate" Else cmdSP.CommandText = "usp_GetIKACertificate"
      adGen.SelectCommand = cmdSP
      Conn.Open()
      adGen.Fill(dsGen)
      ' Tables are renamed by position, so the procedure must return the supplier, certificate and
      ' item result sets in that order; fewer than three raises an error, which is caught below.
      dsGen.Tables(0).TableName = "Supplier" : dsGen.Tables(1).TableName = "Certificate" : dsGen.Tables(2).TableName = "CertifItems"

      Report = New StiReport()
      Report.RegData(dsGen)

      If mIsForMTPY Then
        For Each rw In dsGen.Tables("CertifItems").Rows
          ' Whole-number percentages become fractions, for example 20 becomes 0.2.
          rw("MTPYPercent") /= 100 : rw("MTPYStampPercent") /= 100 : rw("MTPYOGAPercent") /= 100
        Next
      Else
        For Each rw In dsGen.Tables("CertifItems").Rows
          rw("IKAEmployeePercent") /= 100
        Next
      End If
    Catch ex As Exception
      Exc = ex.Message
    Finally
      Conn.Close() : cmdSP.Parameters.Clear()
    End Try
    ' Any failure is logged and shown, and LoadReport is skipped.
    If Exc.Length > 0 Then
      LogError(New System.Diagnostics.StackTrace(), Me.Name, Exc, "")
      MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
    Else
      LoadReport()
    End If
  End Sub

  Private Sub LoadReport()
    Exc = ""
    Try
      If mIsForMTPY Then
        Report.Load(ReportRes.clsReports.MTPYCertificate)
      Else
        Report.Load(ReportRes.clsReports.IKACertificate)
      End If
      SetOrganizationHeader(Report)
      Report.Compile()
      ' The handler is attached before Show so the status text updates during rendering.
      AddHandler Report.CompiledReport.Rendering, AddressOf OnRendering
      Report.CompiledReport.ViewerControl = VW1
      Report.CompiledReport.Show()
      fMain.btnPrint.Enabled = True : fMain.btnSave.Enabled = True
      ReportRendered = True
    Catch ex As Exception
      Exc = ex.Message
    End Try
    If Exc.Length > 0 Then
      LogError(New System.Diagnostics.StackTrace(), Me.Name, Exc, "")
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
      LogError(New System.Diagnostics.StackTrace(), Me.Name, Exc, "")
      MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
    End If
  End Sub

  Public Sub Save()
    SaveReportAs(Report, SaveFile, "")
  End Sub

  Private Sub OnRendering(ByVal sender As Object, ByVal e As System.EventArgs)
    DirectCast(sender, StiReport).StatusString = "Προετοιμασία αναφοράς"
    ' Lets the UI repaint the status text while rendering runs.
    Application.DoEvents()
  End Sub

End Class
