' Turns the rows of a query supplied by the caller into mailing labels and shows them in an
' embedded report viewer, as a child window of the main form. The constructor stores the query and
' the label source, which changes only the window title, and prepares a one-column table. Load
' disables the main print and save buttons, registers the form and calls LoadData. LoadData runs
' the query, builds one formatted label per row, registers the table with the report and shows it.
#Region "Imports"
Imports System.IO
Imports VistaDB.Provider
Imports VistaDB.DDA
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dialogs
Imports Stimulsoft.Report.Design
Imports Stimulsoft.Base.Localization
Imports Stimulsoft.Report.Viewer
Imports Stimulsoft.Report.Export
#End Region

Public Class frmLabels
  Private Report As New StiReport
  Public ReportRendered As Boolean = False
  Private mSQL As String
  Private tblLabels As DataTable
  ''' <summary>
  ''' This selects only which title Load gives the window.
  ''' </summary>
  Private mIndexPurpose As IndexPurposes

  Enum IndexPurposes
    Members = 0
    Friends = 1
  End Enum

  Public Sub New(ByVal SQL As String, ByVal IndexPurpose As IndexPurposes)
    mSQL = SQL
    mIndexPurpose = IndexPurpose

    ' LoadData adds the labels to this table and registers it as the report's data.
    tblLabels = New DataTable("labels")
    tblLabels.Columns.Add("label", Type.GetType("System.String"))

    InitializeComponent()

    AddHandler VW1.ClickSaveButton, AddressOf ViwerHandler
    AddHandler VW1.ClickPrintButton, AddressOf ViwerHandler
  End Sub

#Region "Viwer Event Handlers"
  Private Sub ViwerHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    'Save and Pring button handlers in order to avoid 'not implemented' exceptions caused when those are pressed
  End Sub
#End Region

#Region "Form Event Handlers"
  Private Sub frmLabels_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    ActivatedForm = Me
    ButtonStates()
  End Sub

  Private Sub frmLabels_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    RemoveForm("fLabels")
    Deactivating()
    ' Clearing the global reference lets the form be created again later.
    fLabels = Nothing
  End Sub

  Private Sub frmLabels_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
    If e.Control AndAlso e.KeyCode = Keys.P Then If fMain.btnPrint.Enabled = True Then Print()
    If e.Control AndAlso e.KeyCode = Keys.S Then If fMain.btnSave.Enabled = True Then Save()
  End Sub

  Private Sub frmLabels_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ReportRendered = False

    'Form controls settings
    MdiParent = fMain

    'Stimulsoft library settings
    Using rs As IO.Stream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("ZenraLia.grk.xml")
        StiConfig.LoadLocalization(rs)
    End Using
    fMain.btnPrint.Enabled = False
    fMain.btnSave.Enabled = False
    LoadedForms.Add(Me, "fLabels", Nothing, Nothing)
    If mIndexPurpose = IndexPurposes.Members Then
      Text = "Ετικέτες από το μητρώο μελών"
    Else
      Text = "Ετικέτες από τον κατάλογο φίλων"
    End If
    'Fill Report with data
    LoadData()
  End Sub
#End Region

#Region "File methods"
  Public Sub Print()
    Exc = ""
    Try
      Report.Print()
    Catch ex As Exception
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
#End Region

#Region "Report Building methods"
  Private Sub LoadData()
    Dim rowM As DataRow = Nothing
    Dim rowL As DataRow = Nothing
    Dim Label As String = ""

    Exc = ""
    Try
      ReportRendered = False
      Focus()
      ClearDataset()
      adGen.SelectCommand = cmdTXT
      Conn.Open()
      ' The command text is set after the connection opens and before Fill, which loads the rows
      ' into dsGen as a table named members.
      cmdTXT.CommandText = mSQL
      adGen.Fill(dsGen, "members")
      For Each rowM In dsGen.Tables("members").Rows
        ' Each query row must supply LastName, FirstName and Address columns.
        rowL = tblLabels.NewRow
        Label = ""
        ' The name is in bold, then the address follows with each comma turned into a line break.
        ' "Main St 5, Athens" becomes "Main St 5<br> Athens", keeping the space. A DBNull Address
        ' gives an empty address.
        Label = "<b>" & rowM("LastName") & " " & rowM("FirstName") & "</b><br>"
        Label += rowM("Address").ToString.Replace(",", "<br>")
        rowL("label") = Label
        tblLabels.Rows.Add(rowL)
      Next

      'Create report object
      Report = New StiReport
      ' The data is registered before the layout is loaded and compiled, so the compiled report
      ' renders from tblLabels.
      Report.RegData(tblLabels)
      Report.Load(ReportRes.clsReports.Labels)

      'Show report
      Report.Compile()
      AddHandler Report.CompiledReport.Rendering, AddressOf OnRendering
      Report.CompiledReport.ViewerControl = VW1
      Report.CompiledReport.Show()
      fMain.btnPrint.Enabled = True
      fMain.btnSave.Enabled = True
      ReportRendered = True
    Catch ex As Exception
      Exc = ex.Message
    Finally
      ' The query and the report steps share one Try, so this Finally closes the connection after
      ' a failure in either of them.
      Conn.Close()
    End Try
    If Exc.Length > 0 Then
      LogError(New StackTrace, Me.Name, Exc, "")
      MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
    End If
  End Sub

  Private Sub OnRendering(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Sets the viewer status text and lets pending window messages run while pages render.
    DirectCast(sender, StiReport).StatusString = "Προετοιμασία αναφοράς"
    Application.DoEvents()
  End Sub
#End Region

End Class
