' A child window of the main form that loads income or expense statistics for a date range, fills
' gaps in the returned tables, and shows the result as a report in the embedded viewer. The
' constructor runs LoadData, which fills the shared dsGen through the stored procedure and then
' calls Calculate. The Load event then calls FillOrgDetails, which binds dsGen to a new report and
' renders it. Each method resets the shared Exc string, stores any exception message in it, and
' logs and shows the message afterwards. The main form's Print and Save buttons stay disabled
' until rendering succeeds, and they also gate Ctrl+P and Ctrl+S.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Reflection
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components

Public Class frmAnalisysReport

	''' <summary>
	''' Replaced by a fresh instance in FillOrgDetails; Print and Save act on whatever instance this
	''' field holds.
	''' </summary>
	Private Report As New StiReport
	''' <summary>
	''' True selects expenses, False selects income, both in the stored procedure parameter and in
	''' the form and report titles.
	''' </summary>
	Private mIsForOutcomes As Boolean
	Private mDateFrom As DateTime
	Private mDateTo As DateTime

	''' <summary>
	''' Reset to False on Load and set to True only when the report was shown without an exception.
	''' </summary>
	Public ReportRendered As Boolean

	''' <summary>
	''' Data is loaded here, before the form is shown, so dsGen is complete when the Load event
	''' builds the report from it.
	''' </summary>
	Public Sub New(ByVal IsForOutcomes As Boolean, ByVal DateFrom As DateTime, ByVal DateTo As DateTime)
		mIsForOutcomes = IsForOutcomes
		mDateFrom = DateFrom
		mDateTo = DateTo

		LoadData()

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		AddHandler VW1.ClickSaveButton, AddressOf ViwerHandler
		AddHandler VW1.ClickPrintButton, AddressOf ViwerHandler
	End Sub

	Private Sub ViwerHandler(ByVal sender As Object, ByVal e As System.EventArgs)

	End Sub

	''' <summary>
	''' Registers this as the active form and refreshes the main form's button states.
	''' </summary>
	Private Sub frmAnalisysReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
		ActivatedForm = Me
		ButtonStates()
	End Sub

	''' <summary>
	''' Uses the same key that Load registered with LoadedForms, then clears the global reference to
	''' this form.
	''' </summary>
	Private Sub frmAnalisysReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		RemoveForm("fAnalisysReport")
		Deactivating()
		fAnalisysReport = Nothing
	End Sub

	Private Sub frmAnalisysReport_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
		' Both shortcuts act only when the matching main form button is enabled, which happens
		' only after a successful render.
		If e.Control = True And e.KeyCode = Keys.P Then
			If fMain.btnPrint.Enabled Then
				Print()
			End If
		ElseIf e.Control = True And e.KeyCode = Keys.S Then
			If fMain.btnSave.Enabled Then
				Save()
			End If
		End If
	End Sub

	Private Sub frmAnalisysReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		ReportRendered = False
		Me.MdiParent = fMain

		' Loads the viewer's localization from an embedded resource before the report is built.
		Using rs As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("ZenraLia.grk.xml")
			StiConfig.LoadLocalization(rs)
		End Using

		fMain.btnPrint.Enabled = False
		fMain.btnSave.Enabled = False

		LoadedForms.Add(Me, "fAnalisysReport")

		If mIsForOutcomes Then
			Me.Text = "Επισκόπηση στατιστικών στα έξοδα"
		Else
			Me.Text = "Επισκόπηση στατιστικών στα έσοδα"
		End If


		FillOrgDetails()

	End Sub

	Private Sub LoadData()

		' The budget id is sent as a 4-byte Int and the outcome flag as a 1-byte Bit.
		Dim pidBudget As New VistaDB.Provider.VistaDBParameter("@idBudget", VistaDB.VistaDBType.Int, 4, 1)
        Dim pDateFrom As New VistaDB.Provider.VistaDBParameter("@DateFrom", VistaDB.VistaDBType.DateTime)
        Dim pDateTo As New VistaDB.Provider.VistaDBParameter("@DateTo", VistaDB.VistaDBType.DateTime)
        Dim pIsOutcome As New VistaDB.Provider.VistaDBParameter("@IsOutcome", VistaDB.VistaDBType.Bit, 1, 1)

		Exc = ""

        Try
            'Prepare data
			ClearDataset()

			'Set Parameters Value
			pidBudget.Value = Organization.Budget.IdBudget
			' The dates are passed as strings in FormatDateSimple, not as DateTime values.
			pDateFrom.Value = mDateFrom.ToString(FormatDateSimple)
			pDateTo.Value = mDateTo.ToString(FormatDateSimple)
			' ToByte converts the flag for the Bit parameter.
			pIsOutcome.Value = ToByte(mIsForOutcomes)

			'Add Parameters To Command
			cmdSP.Parameters.Add(pidBudget)
			cmdSP.Parameters.Add(pDateFrom)
			cmdSP.Parameters.Add(pDateTo)
			cmdSP.Parameters.Add(pIsOutcome)

			'Load Procedure
			cmdSP.CommandText = "usp_GetInOutStatistics"
			'Assign Dataset Connection
			adGen.SelectCommand = cmdSP

			' The Finally block closes the connection and clears the parameters so the shared
			' cmdSP can be reused without leftover parameters.
			Conn.Open()

			'Fill Dataset
			adGen.Fill(dsGen)

			'Rename Tables
			dsGen.Tables(0).TableName = "Groups"
			' The procedure must return at least four result sets in this order; if fewer come
			' back, the indexing throws and the message ends up in Exc.
			dsGen.Tables(1).TableName = "InOutCodes"
			dsGen.Tables(2).TableName = "InOutGroups"
			dsGen.Tables(3).TableName = "InOutMonths"

		Catch ex As Exception
			Exc = ex.Message
		Finally
			Conn.Close()

			cmdSP.Parameters.Clear()
		End Try

		' Calculate runs only when loading succeeded.
		If Exc.Length > 0 Then
			LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
		Else
			Calculate()
		End If

	End Sub

	''' <summary>
	''' Makes sure every group from Groups has rows in InOutCodes, InOutGroups and InOutMonths, then
	''' rewrites the percentages and fills empty months with zero rows.
	''' </summary>
	Private Sub Calculate()
		'Declarations
		Dim aRow As DataRow = Nothing
		Dim oRow As DataRow = Nothing
		Dim GroupSum As Decimal = 0
		Dim GroupPercent As Decimal = 0
		Dim MaxMonth As Integer = 0
		Dim MinMonth As Integer = 0
		Dim mMonth As Integer = 0


		'Calculate Data
		Exc = ""

		Try
			' When no monthly rows came back, one row per group is built for each month number
			' from DateFrom.Month to DateTo.Month. For example, 15 Jan to 10 Mar gives months 1, 2
			' and 3. A range from November to February gives zero passes of the loop.
			If dsGen.Tables("InOutMonths").Rows.Count = 0 Then
				For mMonth = mDateFrom.Month To mDateTo.Month
					For Each aRow In dsGen.Tables("Groups").Rows
						' The filter skips a group and month pair that already has a row.
						If dsGen.Tables("InOutMonths").Select("idGroup=" & aRow("idGroup") & " AND GroupMonth=" & mMonth).Length = 0 Then
						oRow = dsGen.Tables("InOutMonths").NewRow
						oRow("GroupSum") = aRow("GroupSum")
						oRow("GroupPercent") = aRow("GroupPercent")
						oRow("GroupMonth") = mMonth
						oRow("idGroup") = aRow("idGroup")
						oRow("Title") = aRow("GroupTitle")
						oRow("MonthName") = MonthNames(mMonth)

						dsGen.Tables("InOutMonths").Rows.Add(oRow)
						End If
					Next
				Next

				' In this branch every Groups row is copied into InOutCodes without a duplicate
				' check.
				For Each aRow In dsGen.Tables("Groups").Rows
					oRow = dsGen.Tables("InOutCodes").NewRow
					oRow("GroupSum") = aRow("GroupSum")
					oRow("GroupPercent") = aRow("GroupPercent")
					oRow("idGroup") = aRow("idGroup")
					oRow("ItemOrder") = aRow("ItemOrder")
					oRow("GroupOrder") = aRow("GroupOrder")
					oRow("idDrawingBudget") = aRow("idDrawingBudget")
					oRow("GroupTitle") = aRow("GroupTitle")
					oRow("BudgetCode") = aRow("BudgetCode")
					oRow("Title") = aRow("Title")
					dsGen.Tables("InOutCodes").Rows.Add(oRow)
				Next

				For Each aRow In dsGen.Tables("Groups").Rows
					If dsGen.Tables("InOutGroups").Select("idGroup=" & aRow("idGroup")).Length = 0 Then
						oRow = dsGen.Tables("InOutGroups").NewRow
						oRow("GroupSum") = aRow("GroupSum")
						oRow("GroupPercent") = aRow("GroupPercent")
						oRow("idGroup") = aRow("idGroup")
						oRow("Title") = aRow("GroupTitle")
						dsGen.Tables("InOutGroups").Rows.Add(oRow)
					End If
				Next

				' Leaves the Try at once, so this branch keeps the percentages copied from Groups
				' and skips the month gap filling.
				Exit Try
			Else
				' Adds only the codes missing by idGroup and idDrawingBudget, and only the groups
				' missing by idGroup.
				For Each aRow In dsGen.Tables("Groups").Rows
					If dsGen.Tables("InOutCodes").Select("idGroup=" & aRow("idGroup") & " AND idDrawingBudget=" & aRow("idDrawingBudget")).Length = 0 Then
						oRow = dsGen.Tables("InOutCodes").NewRow
						oRow("GroupSum") = aRow("GroupSum")
						oRow("GroupPercent") = aRow("GroupPercent")
						oRow("idGroup") = aRow("idGroup")
						oRow("ItemOrder") = aRow("ItemOrder")
						oRow("GroupOrder") = aRow("GroupOrder")
						oRow("idDrawingBudget") = aRow("idDrawingBudget")
						oRow("GroupTitle") = aRow("GroupTitle")
						oRow("BudgetCode") = aRow("BudgetCode")
						oRow("Title") = aRow("Title")
						dsGen.Tables("InOutCodes").Rows.Add(oRow)
					End If

					If dsGen.Tables("InOutGroups").Select("idGroup=" & aRow("idGroup")).Length = 0 Then
						oRow = dsGen.Tables("InOutGroups").NewRow
						oRow("GroupSum") = aRow("GroupSum")
						oRow("GroupPercent") = aRow("GroupPercent")
						oRow("idGroup") = aRow("idGroup")
						oRow("Title") = aRow("GroupTitle")
						dsGen.Tables("InOutGroups").Rows.Add(oRow)
					End If
				Next
			End If

			' The total used below as the divisor for every code's share.
			GroupSum = dsGen.Tables("InOutCodes").Compute("SUM(GroupSum)", "")

			For Each aRow In dsGen.Tables("InOutCodes").Rows
				Dim mPercent As Decimal

				mPercent = aRow("GroupSum") / GroupSum

				' A code's percent is kept as a fraction rounded to six decimals through the
				' string format. For example, 250 / 1000 gives "0.250000", which is 0.25.
				GroupPercent = mPercent.ToString("0.000000")

				aRow("GroupPercent") = GroupPercent
			Next

			GroupSum = dsGen.Tables("InOutGroups").Compute("SUM(GroupSum)", "")

			For Each aRow In dsGen.Tables("InOutGroups").Rows
				Dim mPercent As Decimal

				mPercent = aRow("GroupSum") / GroupSum

				' A group's percent is scaled to 0–100 after rounding to four decimals. For
				' example, 250 / 1000 gives "0.2500", and 100 × 0.25 = 25.
				GroupPercent = 100 * mPercent.ToString("0.0000")

				aRow("GroupPercent") = GroupPercent
			Next

			' For example, if rows exist for months 1 and 3, month 2 gets one zero row for each
			' InOutGroups row.
			MinMonth = dsGen.Tables("InOutMonths").Compute("MIN(GroupMonth)", "")
			MaxMonth = dsGen.Tables("InOutMonths").Compute("MAX(GroupMonth)", "")

			For mMonth = MinMonth To MaxMonth
				If dsGen.Tables("InOutMonths").Select("GroupMonth=" & mMonth).Length = 0 Then
					For Each aRow In dsGen.Tables("InOutGroups").Rows
						oRow = dsGen.Tables("InOutMonths").NewRow
						oRow("GroupSum") = 0
						oRow("GroupPercent") = 0
						oRow("GroupMonth") = mMonth
						oRow("idGroup") = aRow("idGroup")
						oRow("Title") = aRow("Title")

						dsGen.Tables("InOutMonths").Rows.Add(oRow)
					Next
				End If
			Next

			' MonthName is set on every row, including the ones the procedure returned, by
			' indexing MonthNames with the month number.
			For Each aRow In dsGen.Tables("InOutMonths").Rows
				aRow("MonthName") = MonthNames(CInt(aRow("GroupMonth")))

			Next

		Catch ex As Exception
			Exc = ex.Message
		End Try

		If Exc.Length > 0 Then
			LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
		End If

	End Sub

	''' <summary>
	''' Builds a new report over dsGen, sets the organization header and the mode-specific header
	''' and footer texts, compiles it and renders it into VW1.
	''' </summary>
	Private Sub FillOrgDetails()
		'Declarations
		Dim lsIn As String = ""
		Dim lsOut As String = ""
		Dim aRow As DataRow = Nothing
		Dim sText As StiText

		Exc = ""

		Try
			Report = New StiReport
			' Register DataSource
			Report.RegData(dsGen)

			'Load Report related to Form
            Report.Load(ReportRes.clsReports.InOutStatistics)

			'We set the Organization Header
			SetOrganizationHeader(Report)

			' The default labels are used unless the translations table has exactly one row, whose
			' labels then replace them.
			lsIn = CType(DefaultNames.Item("LabelInStats"), String)
			lsOut = CType(DefaultNames.Item("LabelOutStats"), String)
			If Organization.tblTranslations IsNot Nothing Then
				If Organization.tblTranslations.Rows.Count = 1 Then
					aRow = Organization.tblTranslations.Rows(0)
					lsIn = CStr(aRow("LabelInStats"))
					lsOut = CStr(aRow("LabelOutStats"))
				End If
			End If
			' The report template must contain text components named txtHeader and txtFooter;
			' "<br>" splits each text into two lines.
			sText = CType(Report.GetComponents()("txtHeader"), StiText)
			If mIsForOutcomes = True Then
				sText.Text = lsOut & " ΟΙΚ. ΕΤΟΥΣ " & Organization.Budget.BudgetYear & "<br>ΑΠΟ " & mDateFrom.ToString(FormatDateSimple) & " ΕΩΣ " & mDateTo.ToString(FormatDateSimple)
			Else
				sText.Text = lsIn & " ΟΙΚ. ΕΤΟΥΣ " & Organization.Budget.BudgetYear & "<br>ΑΠΟ " & mDateFrom.ToString(FormatDateSimple) & " ΕΩΣ " & mDateTo.ToString(FormatDateSimple)
			End If

			sText = CType(Report.GetComponents()("txtFooter"), StiText)
			If mIsForOutcomes = True Then
				sText.Text = lsOut & " ΑΠΟ " & mDateFrom.ToString(FormatDateSimple) & " ΕΩΣ " & mDateTo.ToString(FormatDateSimple) & "<br>" & Organization.Title
			Else
				sText.Text = lsIn & " ΑΠΟ " & mDateFrom.ToString(FormatDateSimple) & " ΕΩΣ " & mDateTo.ToString(FormatDateSimple) & "<br>" & Organization.Title
			End If

			' Compiling creates CompiledReport, so the Rendering handler and the viewer can only
			' be attached after this call.
			Report.Compile()
			' Subscribes to Rendering Event
			AddHandler Report.CompiledReport.Rendering, AddressOf OnRendering


			Report.CompiledReport.ViewerControl = VW1
			Report.CompiledReport.Show()
			' These lines are reached only if nothing above threw an exception.
			fMain.btnPrint.Enabled = True
			fMain.btnSave.Enabled = True

			' Set Report Rendered Flag to True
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
	''' Prints the current Report instance; any failure is logged and shown rather than thrown.
	''' </summary>
	Public Sub Print()
		Exc = ""

		Try
			Report.Print()
		Catch ex As Exception
			Exc = ex.Message
		End Try

		If Exc.Length > 0 Then
			LogError(New StackTrace, Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
		End If

	End Sub

	''' <summary>
	''' Delegates to SaveReportAs with the shared SaveFile.
	''' </summary>
	Public Sub Save()
		SaveReportAs(Report, SaveFile, "")
	End Sub

	''' <summary>
	''' Shows a status text while rendering and processes queued messages so the window keeps
	''' responding.
	''' </summary>
	Private Sub OnRendering(ByVal sender As Object, ByVal e As EventArgs)
		DirectCast(sender, StiReport).StatusString = "Προετοιμασία αναφοράς"

		' Process events in the queue.
		Application.DoEvents()
	End Sub

End Class
