#Region " Imports "

Imports System.Data.SqlTypes
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.IO
Imports ZenraLia.Globals.clsGlobals
Imports System.Web
Imports VistaDB
Imports VistaDB.Provider

#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Main Menu - Εμφανίσεις "

#Region " Κίνηση - Ταμείο "

#Region " Φόρμα/Έγγραφα "

    ''' <summary>
    ''' Κλήση στην εκτύπωση της ενεργής φόρμας
    ''' </summary>
    ''' <remarks>Κάθε φόρμα που στέλνεται για εκτύπωση πρέπει να συμπεριλαμβάνεται σ΄αυτή την επιλογή και να στέλνεται το αποτέλεσμα στον εκτυπωτή.</remarks>
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click

        If myMod.ActivatedForm Is Nothing Then

            Exit Sub

        End If

        ' The form is picked by its Name. A form whose name is not listed here prints nothing, so
        ' every new printable form needs its own Case. Some names are shared by two instances, and
        ' those Cases compare references to pick the one to print.
        Select Case ActivatedForm.Name

            Case "frmIKAStatementReport"

                myMod.fIKAStatementReport.Print()

            Case "frmMTPYStatementReport"

                myMod.fMTPYStatementReport.Print()

            Case "frmLaborOutcomes"

                myMod.fLaborOutcomes.Print()

            Case "frmChargesReport"

                myMod.fChargesReport.Print()

            Case "frmAssetsReport"

                myMod.fAssetsReport.Print()

            Case "frmAssetsHistoryReport"

                myMod.fAssetsHistoryReport.Print()

            Case "frmAllMembersRecordsReport"

                myMod.fAllMembersRecordsReport.Print()

            Case "frmBooksReport"

                myMod.fBooksReport.Print()

            Case "frmBorrowsReport"

                myMod.fBorrowsReport.Print()

            Case "frmAnalisysReport"

                myMod.fAnalisysReport.Print()

            Case "frmMemberRecordReport"

                myMod.fMemberRecordReport.Print()

            Case "frmMovements"

                myMod.fMovements.Print()

            ' The member record and the friend record are both frmMemberRecord instances. If the
            ' active form matches neither reference, nothing is printed.
            Case "frmMemberRecord"

                If ActivatedForm Is myMod.fMemberRecord Then

                    myMod.fMemberRecord.Print()

                ElseIf ActivatedForm Is myMod.fFriendRecord Then

                    myMod.fFriendRecord.Print()

                End If

            ' Both the MTPY and the IKA certificate forms are frmCertifReport instances, so the
            ' instance decides which one prints.
            Case "frmCertifReport"

                If ActivatedForm Is myMod.fMTPYCertifReport Then

                    myMod.fMTPYCertifReport.Print()

                ElseIf ActivatedForm Is myMod.fIKACertifReport Then

                    myMod.fIKACertifReport.Print()

                End If

            Case "frmStatementTempReport"

                myMod.fStatementTempReport.Print()

            Case "frmTaxCertifReport"

                myMod.fTaxCertifReport.Print()

            Case "frmStatementReport"

                myMod.fStatementReport.Print()

            Case "frmBillHistReport"

                myMod.fBillHistReport.Print()

            Case "frmDepositsReport"

                myMod.fDepositsReport.Print()

            Case "frmPriceListReport"

                myMod.fPriceListReport.Print()

            Case "frmReportView"

                myMod.fReportView.Print()

            Case "frmBudgetModifs"

                myMod.fBudgetModifs.Print()

            Case "frmLogReport"

                myMod.fLogReport.Print()

            Case "frmLabels"

                myMod.fLabels.Print()

            Case "frmBudgetDraftReport"

                myMod.fBudgetDraftReport.Print()

            Case "frmBudgetImage"

                myMod.fBudgetImage.Print()

            Case "frmAssessment"

                myMod.fAssessment.Print()

            Case "frmInOutReport"

                myMod.fInOutReport.Print()

            Case "frmCashBook"

                myMod.fCashBook.Print()

            Case "frmSupCustReport"

                myMod.fSupCustReport.Print()

            Case "frmBudgetReport"

                myMod.fBudgetReport.Print()

            Case "frmMovesByReason"

                myMod.fMovesByReason.Print()

            Case "frmBillsReport"

                myMod.fBillsReport.Print()

            ' Any frmMembersReport instance other than fMembersReport goes to the Else branch,
            ' which prints fFriendsReport.
            Case "frmMembersReport"

                If ActivatedForm Is myMod.fMembersReport Then

                    myMod.fMembersReport.Print()

                Else

                    myMod.fFriendsReport.Print()

                End If

            ' Any frmCashReport instance other than fCashReportMems goes to the Else branch, which
            ' prints fCashReportFriends.
            Case "frmCashReport"

                If ActivatedForm Is myMod.fCashReportMems Then

                    myMod.fCashReportMems.Print()

                Else

                    myMod.fCashReportFriends.Print()

                End If

            Case "frmReceiptsReport"

                myMod.fReceiptsReport.Print()

        End Select

    End Sub

    ''' <summary>
    ''' Άνοιγμα της φόρμας για την εμφάνιση πρόχειρου απολογισμού
    ''' </summary>
    Private Sub mnuBudgetImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBudgetImage.Click

        ' The image form gets the current budget id when it is created. It does not follow a later
        ' change of year.
        fBudgetImage = New frmBudgetImage(myMod.Organization.Budget.IdBudget)
        fBudgetImage.StartPosition = FormStartPosition.CenterScreen
        fBudgetImage.MdiParent = fMain
        fBudgetImage.Show()

    End Sub

    ''' <summary>
    ''' Άνοιγμα της φόρμας για την δημιουργία νέου ΑΠΔ
    ''' </summary>
    Private Sub mnuAPD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAPD.Click

        ' A new APD form opens in CreateNew state with id 0 and no related record.
        fAPD = New frmAPD(FormStates.CreateNew, 0, Nothing)
        fAPD.StartPosition = FormStartPosition.CenterScreen
        fAPD.MdiParent = fMain
        fAPD.Show()

    End Sub

    ''' <summary>
    ''' Άνοιγμα της φόρμας για την εμφάνιση ΑΠΔ
    ''' </summary>
    Private Sub mnuAPDs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAPDs.Click

        fPDAs = New frmPDAs()
        fPDAs.StartPosition = FormStartPosition.CenterScreen
        fPDAs.MdiParent = fMain
        fPDAs.Show()

    End Sub

    ''' <summary>
    '''  Άνοιγμα της φόρμας για την εμφάνιση της ανάλυσης λογαριασμών για την επόμενη ή την τρέχουσα χρήση
    ''' </summary>
    Private Sub mnuRestAnalysis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRestAnalysis.Click

        ' Modal here, so the main form waits until the analysis is closed.
        fRestAnalysis = New frmRestAnalysis(Organization.Budget)
        fRestAnalysis.StartPosition = FormStartPosition.CenterScreen
        fRestAnalysis.ShowDialog()

    End Sub

    ''' <summary>
    ''' Άνοιγμα της φόρμας για την δημιουργία νέου προϋπολογισμού
    ''' </summary>
    Private Sub mnuBudgets_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBudgets.Click

        fBudget = New frmBudget(FormStates.CreateNew)
        fBudget.StartPosition = FormStartPosition.CenterScreen
        fBudget.MdiParent = fMain
        fBudget.Show()

    End Sub

    ''' <summary>
    ''' Άνοιγμα της φόρμας για την τροποποίηση προϋπολογισμού
    ''' </summary>
    Private Sub mnuModifyBudget_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuModifyBudget.Click

        ' The modify form receives the current budget object. It opens on every click, and
        ' mnuModifyBudget is enabled only while the year is active.
        fModifyBudget = New frmModifyBudget(myMod.Organization.Budget)
        fModifyBudget.StartPosition = FormStartPosition.CenterScreen
        fModifyBudget.MdiParent = fMain
        fModifyBudget.Show()

    End Sub

    ''' <summary>
    ''' Το κουμπί για την ενεργοποίηση του προϋπολογισμού
    ''' </summary>
    Private Sub mnuActivateBudget_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuActivateBudget.Click

        ActivateBudget()

    End Sub

    ''' <summary>
    ''' Διαδικασία για την ενεργοποίηση του προϋπολογισμού
    ''' </summary>
    ''' <remarks>Ενεργοποιεί την τρέχουσα χρήση, ενημερώνει το μενού και, εφόσον υπάρχει αρχείο προβλέψεων της επόμενης χρήσης, το κλειδώνει.</remarks>
    Private Sub ActivateBudget()

        Dim msg As String
        Dim res As MsgBoxResult

        msg = "Πρόκειται να ενεργοποιήσετε την τρέχουσα οικονομική χρήση." & vbCrLf & _
        "Μετά την ενεργοποίηση δεν θα είναι δυνατή η κατάρτιση προϋπολογισμού για την τρέχουσα χρήση." & vbCrLf & _
        MSGSure
        res = MsgBox(msg, MsgBoxStyle.YesNo, MSGActConfirm)

        ' Answering No leaves before any change to the database, the menus or files.
        If res = MsgBoxResult.No Then Exit Sub

        Dim pthFC As String
        Dim dspFC As dsForecasts = Nothing
        Dim bdg As cBudget = Nothing
        Dim tbl As DataTable = Nothing

        ' ClientsPath is joined directly with no separator, so it must end with one. For example,
        ' BudgetYear 2015 gives ClientsPath & "FC" & AFM & "_2016.xsd", the forecasts file of the
        ' next year.
        pthFC = myMod.ClientsPath & "FC" & Organization.AFM & "_" & CStr(Organization.Budget.BudgetYear + 1) & ".xsd"

        ' Exc carries the error out of the Try block. It must be empty here, or the check after
        ' Finally would report a stale message.
        Exc = ""

        Try

            cmdTXT.CommandText = "UPDATE tblBudgets SET isActive=1 WHERE idBudget=" & Organization.Budget.IdBudget

            Conn.Open()

            cmdTXT.ExecuteNonQuery()

            ' These menu states mark the year as active: the cash desk, draft and modify are
            ' enabled, and rest analysis, close and activate are disabled.
            Organization.Budget.IsActive = True
            fMain.mnuCashDesk.Enabled = True
            fMain.mnuBudgetImage.Text = "Πρόχειρος απολογισμός"
            fMain.mnuBudgetImage.Enabled = True
            fMain.mnuBudgetDraft.Visible = True
            fMain.mnuRestAnalysis.Enabled = False
            fMain.mnuModifyBudget.Enabled = True
            fMain.mnuCloseBudget.Enabled = False
            fMain.mnuActivateBudget.Enabled = False
            fMain.mnuIndexes.Enabled = True

            fMain.stBudgetYear.Text = "Οικονομική χρήση: " & CStr(Organization.Budget.BudgetYear) & " (Ενεργό)"

            ' The budget list is updated only if its form has been created. ImageIndex 0 marks an
            ' active budget in the list, and CloseBudgetYear uses 1 for a closed one.
            If fBudget IsNot Nothing Then

                For Each bdg In fBudget.lstBudgets.Items

                    If bdg.IdBudget = Organization.Budget.IdBudget Then

                        bdg.ImageIndex = 0
                        bdg.IsActive = True

                    End If

                Next

            End If

            If IO.File.Exists(pthFC) Then

                dspFC = New dsForecasts()

                ' The schema is read from the file and written back with it, so later ReadXml
                ' calls with ReadSchema see the same table layout.
                dspFC.ReadXml(pthFC, XmlReadMode.ReadSchema)

                tbl = dspFC.Tables("params")

                ' Only the first row of "params" is marked Locked. If the table is empty, the file
                ' is not rewritten.
                If tbl.Rows.Count > 0 Then

                    tbl.Rows(0)("Locked") = True
                    dspFC.WriteXml(pthFC, XmlWriteMode.WriteSchema)

                End If

            End If

        Catch ex As Exception

            Exc = ex.Message

        Finally

            Conn.Close()

        End Try

        If Exc.Length > 0 Then

            LogError(New StackTrace(), Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)

        Else

            mnuBudget.Text = "Εκτέλεση προϋπολογισμού"
            MsgBox("Η ενεργοποίηση ολοκληρώθηκε επιτυχώς.", MsgBoxStyle.Information, "Επιτυχία")

        End If

    End Sub

    ''' <summary>
    ''' Το κουμπί για το κλείσιμο του οικονομικού έτους
    ''' </summary>
    Private Sub mnuCloseBudget_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCloseBudget.Click

        CloseBudgetYear()

    End Sub

    ''' <summary>
    ''' Διαδικασία για το κλείσιμο του οικονομικού έτους
    ''' </summary>
    ''' <remarks>Εφόσον η χρήση είναι ενεργή, εμφανίζει την ανάλυση λογαριασμών, καταχωρεί τα υπόλοιπα ανά πηγή χρηματοδότησης με στηρατωμένο ερώτημα
    ''' και κλείνει την τρέχουσα χρήση καταγράφοντας την ημερομηνία κλεισίματος.</remarks>
    Private Sub CloseBudgetYear()

        Exc = ""

        ' Only an active year can be closed. For any other state this returns with no message.
        If Not Organization.Budget.IsActive Then Exit Sub

        Dim bdg As cBudget
        Dim prmAmount, prmidBudget, prmidFundSource As VistaDBParameter
        ' The parameter objects are created once and reused for every fund-source row. Only their
        ' Values change inside the loop.
        Dim prmidUser As VistaDBParameter = New VistaDBParameter("@idUser", VistaDBType.Int, 4, 1)

        prmidBudget = New VistaDBParameter("@idBudget", VistaDBType.Int, 4, 1)
        prmidFundSource = New VistaDBParameter("@idFundSource", VistaDBType.Int, 4, 1)
        prmAmount = New VistaDBParameter("@Amount", VistaDBType.Decimal)

        bdg = Nothing

        Dim res As MsgBoxResult
        Dim dt As DataTable = Nothing

        Exc = ""

        Try

            ' The analysis form is modal. Its Result and tblFundSources are read before the
            ' reference is dropped. Answering No exits inside the Try, so Finally still runs. At
            ' that point the connection is not open and no parameters have been added yet.
            fRestAnalysis = New frmRestAnalysis(myMod.Organization.Budget)
            fRestAnalysis.StartPosition = FormStartPosition.CenterScreen
            fRestAnalysis.ShowDialog()
            res = fRestAnalysis.Result
            dt = fRestAnalysis.tblFundSources
            fRestAnalysis = Nothing
            If res = MsgBoxResult.No Then Exit Sub

            ' The culture is switched before the amounts are converted with CDec, which uses the
            ' current culture. GreekCulture switches it back at the end of the Try, or in Catch
            ' when an error occurs.
            USCulture()

            ' cmdSP is a shared command. The four parameters added here are removed in Finally, so
            ' the next caller does not inherit them.
            cmdSP.CommandText = "usp_CreateRestAnalysis"

            cmdSP.Parameters.Add(prmidUser)
            cmdSP.Parameters.Add(prmidBudget)
            cmdSP.Parameters.Add(prmidFundSource)
            cmdSP.Parameters.Add(prmAmount)

            prmidUser.Value = LoggedUser.IdUser

            Conn.Open()

            ' The stored procedure runs once per fund-source row. Each call is a separate
            ' statement. An exception on any row stops the loop before the UPDATE below, so rows
            ' already written stay and the year is not marked closed. An empty table writes no
            ' rows but still closes the year.
            For Each row As DataRow In dt.Rows

                prmidBudget.Value = Organization.Budget.IdBudget
                prmidFundSource.Value = row.Item("idFundSource")
                prmAmount.Value = CDec(row.Item("Amount"))

                cmdSP.ExecuteNonQuery()

            Next

            ' The close date comes from the database server's getDate(), not the client clock. The
            ' row becomes closed and inactive in a single statement.
            cmdTXT.CommandText = "UPDATE tblBudgets SET isActive=0,isClosed=1,CloseDate=getDate() WHERE idBudget=" & Organization.Budget.IdBudget

            cmdTXT.ExecuteNonQuery()

            ' These menu states mark the year as closed: the cash desk, modify and close are
            ' disabled, and rest analysis and assessment are enabled.
            Organization.Budget.IsClosed = True
            Organization.Budget.IsActive = False
            fMain.mnuCashDesk.Enabled = False
            fMain.mnuRestAnalysis.Enabled = True
            fMain.mnuModifyBudget.Enabled = False
            fMain.mnuCloseBudget.Enabled = False
            fMain.mnuAssessment.Enabled = True

            fMain.stBudgetYear.Text = "Οικονομική χρήση: " & CStr(Organization.Budget.BudgetYear) & " (Κλειστό)"

            ' The budget list is updated only if its form exists. ImageIndex 1 is the closed icon.
            If fBudget IsNot Nothing Then

                For Each bdg In fBudget.lstBudgets.Items

                    If bdg.IdBudget = Organization.Budget.IdBudget Then

                        bdg.ImageIndex = 1
                        bdg.IsActive = False
                        bdg.IsClosed = True
                        bdg.ForeColor = Color.Black

                    End If

                Next

            End If

            ' The user action is logged only after the database update and the menu changes
            ' succeed.
            LogUserAction(UserActions.CloseBudget, "ΧΡΗΣΗ " & CStr(Organization.Budget.BudgetYear), False)

            GreekCulture()

        Catch ex As Exception

            GreekCulture()
            Exc = ex.Message

        Finally

            ' The state is checked because the dialog can return No before Conn.Open is reached.
            If Conn.State = ConnectionState.Open Then

                Conn.Close()

            End If

            ' Clearing the parameters in Finally runs on success, on failure and on the early No
            ' exit. Without it, the next use of cmdSP would carry duplicate parameters.
            cmdSP.Parameters.Clear()

        End Try

        If Exc.Length > 0 Then

            LogError(New StackTrace(), Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)

        Else

            MsgBox("Το κλείσιμο του οικονομικού έτους ολοκληρώθηκε επιτυχώς.", MsgBoxStyle.Information, "Επιτυχία")

        End If

    End Sub

    ''' <summary>
    ''' Άνοιγμα της φόρμας για την εμφάνιση ενεργής δεδουλευμένης περιόδου
    ''' </summary>
    Private Sub mnuAssessment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAssessment.Click

        ' Assessment is enabled when a year is closed, and the form gets that year's budget id.
        fAssessment = New frmAssessment(myMod.Organization.Budget.IdBudget)
        fAssessment.StartPosition = FormStartPosition.CenterScreen
        fAssessment.MdiParent = fMain
        fAssessment.Show()

    End Sub

#End Region

#End Region

#End Region

#Region " Εργαλεία "

#Region " Εμφανίσεις "

    ''' <summary>
    ''' Άνοιγμα της φόρμας για την εμφάνιση των σφαλμάτων εφαρμογής
    ''' </summary>
    Private Sub mnuErrorLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuErrorLog.Click

        ' This form opens only while fErrorLog is Nothing. While the field holds a form, clicking
        ' does nothing and does not bring that form to the front.
        If fErrorLog Is Nothing Then

            fErrorLog = New frmErrorLog()
            fErrorLog.StartPosition = FormStartPosition.CenterScreen
            fErrorLog.MdiParent = fMain
            fErrorLog.Show()

        End If

    End Sub

    ''' <summary>
    ''' Άνοιγμα της φόρμας του about
    ''' </summary>
    Private Sub mnuAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAbout.Click

        If fInfo Is Nothing Then

            fInfo = New frmInfo()
            fInfo.StartPosition = FormStartPosition.CenterScreen
            fInfo.Show()

        End If

    End Sub

    ''' <summary>
    ''' Άνοιγμα της φόρμας για την αντικατάσταση της προκαθορισμένης αιτιολογίας
    ''' </summary>
    Private Sub mnuDefaultReason_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDefaultReason.Click

        If fDefaultReason Is Nothing Then

            fDefaultReason = New frmDefaultReason()
            fDefaultReason.StartPosition = FormStartPosition.CenterScreen
            fDefaultReason.MdiParent = fMain
            fDefaultReason.Show()

        End If

    End Sub

#End Region

#Region " Βοήθεια "

    ''' <summary>
    ''' Άνοιγμα του εγχειριδίου χρηστών για την εφαρμογή της οικονομικής διαχείρισης του συλλόγου.
    ''' </summary>
    Private Sub mnuManual_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuManual.Click

        ' The help address is passed to Process.Start, which opens it with the default handler for
        ' that address.
        Process.Start(Globals.clsSettings.HelpURL)

    End Sub

    ''' <summary>
    ''' Άνοιγμα της φόρμας για τον έλεγχο ύπαρξης αναβάθμισης της εφαρμογής
    ''' </summary>
    Private Sub mnuCheckForUpdates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCheckForUpdates.Click

        If fUpdates Is Nothing Then

            fUpdates = New frmUpdates()
            fUpdates.StartPosition = FormStartPosition.CenterScreen
            fUpdates.MdiParent = fMain
            fUpdates.Show()

        End If

    End Sub

#End Region

#Region " SQL "

    ''' <summary>
    ''' Άνοιγμα της φόρμας για εκτέλεση εντολής SQL απ΄ευθείας στη βάση δεδομένων της εφαρμογής
    ''' </summary>
    Private Sub mnuExecSQL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExecSQL.Click

        If fSQLScript Is Nothing Then

            fSQLScript = New frmSQLScript()
            fSQLScript.StartPosition = FormStartPosition.CenterScreen
            fSQLScript.MdiParent = fMain
            fSQLScript.Show()

        End If

    End Sub

#End Region

#End Region

#Region " Καταχωρήσεις "

#Region " Προϋπολογισμός "

#Region " Πρόχειρα "

    ''' <summary>
    ''' Άνοιγμα της φόρμας για την κατανομή του υπολοίπου κασσών που πρόκειται να γίνει η νέα υπόλοιπη κίνηση και να μεταφερθεί στο προσχέδιο του προϋπολογισμού της επόμενης χρήσης
    ''' </summary>
    Private Sub mnuBudgetDraft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBudgetDraft.Click

        ' The draft form receives the current budget. mnuBudgetDraft becomes visible when the year
        ' is activated.
        fBudgetDraft = New frmBudgetDraft(myMod.Organization.Budget)
        fBudgetDraft.StartPosition = FormStartPosition.CenterScreen
        fBudgetDraft.MdiParent = fMain
        fBudgetDraft.Show()

    End Sub

#End Region

#Region " Άδεια Χρήσης "

    ''' <summary>
    ''' Άνοιγμα της φόρμας για την εμφάνιση των πληροφοριών έκδοσης, εγκατάστασης και άδειας χρήσης της εφαρμογής.
    ''' </summary>
    Private Sub mnuLicense_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLicense.Click

        If fRegistrationInfo Is Nothing Then

            fRegistrationInfo = New frmRegistrationInfo()
            fRegistrationInfo.StartPosition = FormStartPosition.CenterScreen
            fRegistrationInfo.MdiParent = fMain
            fRegistrationInfo.Show()

        End If

    End Sub

#End Region

#Region " Έξοδα - Έσοδα "

    ''' <summary>
    ''' Άνοιγμα της φόρμας για την καταχώρηση οδηγιών συσχετισμού οικονομικών κωδικών με χρηματικούς κωδικούς, ώστε να εμφανίζονται οι αντίστοιχες ομαδοποιήσεις στην Κατάσταση Εσόδων-Εξόδων
    ''' </summary>
    Private Sub mnuGroupInOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGroupInOut.Click

        If fGroupInOut Is Nothing Then

            fGroupInOut = New frmGroupInOut()
            fGroupInOut.StartPosition = FormStartPosition.CenterScreen
            fGroupInOut.MdiParent = fMain
            fGroupInOut.Show()

        End If

    End Sub

#End Region

#End Region

#Region " Αναφορές "

#Region " Κατάσταση Εσόδων-Εξόδων "

    ''' <summary>
    ''' Άνοιγμα της φόρμας για την εμφάνιση της μηνιαίας κατάστασης εσόδων εξόδων
    ''' </summary>
    Private Sub mnuInOutReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuInOutReport.Click

        ' The report still opens for a year that is not closed. The warning only tells the user
        ' the figures are not final.
        If Not Organization.Budget.IsClosed Then

            Notify("Προσοχή!" & vbCrLf & "Η οικονομική χρήση δεν έχει κλείσει και η κατάσταση εσόδων - εξόδων δεν είναι η οριστικοποιημένη.", "Προειδοποίηση", InfoTypes.Warning)

        End If

        If fInOutReport Is Nothing Then

            fInOutReport = New frmInOutReport()
            fInOutReport.StartPosition = FormStartPosition.CenterScreen
            fInOutReport.MdiParent = fMain
            fInOutReport.Show()

        End If

    End Sub

#End Region

#Region " Ταμείο "

    ''' <summary>
    ''' Άνοιγμα φόρμας για την εμφάνιση της κίνησης του ταμείου ανά ημέρα
    ''' </summary>
    Private Sub mnuCashBook_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCashBook.Click

        If fCashBook Is Nothing Then

            fCashBook = New frmCashBook()
            fCashBook.StartPosition = FormStartPosition.CenterScreen
            fCashBook.MdiParent = fMain
            fCashBook.Show()

        End If

    End Sub

#End Region

#Region " Ανά προμηθευτή - φορέα "

    ''' <summary>
    ''' Άνοιγμα της φόρμας που προβάλει ανά πωλητή των τιμολογίων αγοράς του που υπάρχουν στην επιλεγμένη οικονομική χρήση
    ''' </summary>
    Private Sub mnuSumCustSup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSumCustSup.Click

        If fSupCustReport Is Nothing Then

            fSupCustReport = New frmSupCustReport()
            fSupCustReport.StartPosition = FormStartPosition.CenterScreen
            fSupCustReport.MdiParent = fMain
            fSupCustReport.Show()

        End If

    End Sub

#End Region

#Region " Ανά λογαριασμό "

    ''' <summary>
    ''' Άνοιγμα της φόρμας που προβάλει τα σύνολα ανά λογαριασμό
    ''' </summary>
    Private Sub mnuSumCustSupCodes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSumCustSupCodes.Click

        If fSumCodes Is Nothing Then

            fSumCodes = New frmSumCodes()
            fSumCodes.StartPosition = FormStartPosition.CenterScreen
            fSumCodes.MdiParent = fMain
            fSumCodes.Show()

        End If

    End Sub

#End Region

#End Region

#Region " Πελάτες "

#Region " Δίαυλος επικοινωνίας Εταιρείας - Συλλόγου "

    ''' <summary>
    ''' Άνοιγμα της φόρμας για τη διαδρομή που αποθηκεύονται τα εξωτερικά αρχεία των πελατών
    ''' </summary>
    Private Sub mnuClientsPath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClientsPath.Click

        fClientsPath = New frmClientsPath(False)
        fClientsPath.StartPosition = FormStartPosition.CenterScreen
        ' Modal, so the clients path is set before the main form is used again.
        fClientsPath.ShowDialog()

    End Sub

#End Region

#Region " Λογαριασμοί "

    ''' <summary>
    ''' Άνοιγμα της φόρμας για την καταχώρηση νέου λογαριασμού
    ''' </summary>
    Private Sub mnuBill_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBill.Click

        ' A new bill form opens in CreateNew state with id 0 and no related record.
        fBill = New frmBill(FormStates.CreateNew, 0, Nothing)
        fBill.StartPosition = FormStartPosition.CenterScreen
        fBill.MdiParent = fMain
        fBill.Show()

    End Sub

    ''' <summary>
    ''' Άνοιγμα της φόρμας που διαχειρίζεται (καταχωρεί ή μεταβάλλει) τους λογαριασμούς των μελών
    ''' </summary>
    Private Sub mnuBills_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBills.Click

        fBills = New frmBills()
        fBills.StartPosition = FormStartPosition.CenterScreen
        fBills.MdiParent = fMain
        fBills.Show()

    End Sub

#End Region

#Region " Αποδείξεις - Εγγραφές "

    ''' <summary>
    ''' Άνοιγμα της φόρμας που παρουσιάζονται τα πρότυπα αποδείξεων
    ''' </summary>
    Private Sub mnuReceiptTemplates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReceiptTemplates.Click

        fReceipTemplates = New frmReceipTemplates()
        fReceipTemplates.StartPosition = FormStartPosition.CenterScreen
        fReceipTemplates.MdiParent = fMain
        fReceipTemplates.Show()

    End Sub

    ''' <summary>
    ''' Άνοιγμα της φόρμας που παρουσιάζονται οι αποδείξεις που έχουν εισπραχθεί ανά λογαριασμό
    ''' </summary>
    Private Sub mnuReceipts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReceipts.Click

        fReceiptIndex = New frmReceiptIndex()
        fReceiptIndex.StartPosition = FormStartPosition.CenterScreen
        fReceiptIndex.MdiParent = fMain
        fReceiptIndex.Show()

    End Sub

    ''' <summary>
    ''' Άνοιγμα της φόρμας που παρουσιάζονται οι ακυρώσεις λογαριασμών
    ''' </summary>
    Private Sub mnuCancellations_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCancellations.Click

        fCancellationIndex = New frmCancellationIndex()
        fCancellationIndex.StartPosition = FormStartPosition.CenterScreen
        fCancellationIndex.MdiParent = fMain
        fCancellationIndex.Show()

    End Sub

    ''' <summary>
    ''' Άνοιγμα της φόρμας που καταχωρούνται οι αποδείξεις είσπραξης των υποχρεώσεων
    ''' </summary>
    Private Sub mnuReceipt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReceipt.Click

        ' A new receipt form opens in CreateNew state with id 0.
        fReceipt = New frmReceipt(FormStates.CreateNew, 0)
        fReceipt.StartPosition = FormStartPosition.CenterScreen
        fReceipt.MdiParent = fMain
        fReceipt.Show()
        ' Top is set after Show, so it overrides the vertical part of CenterScreen. The 20 pixels
        ' scale with DPIFactor, so a factor of 1.5 gives 30.
        fReceipt.Top = CInt(20 * DPIFactor)

    End Sub

#End Region

#Region " Τιμοκατάλογος "

    ''' <summary>
    ''' Άνοιγμα φόρμας για την καταχώρηση ενέργειών που έχουν συσχετισθεί με χρηματικό κωδικό
    ''' </summary>
    Private Sub mnuPriceList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPriceList.Click

        fPriceList = New frmPriceList()
        fPriceList.StartPosition = FormStartPosition.CenterScreen
        fPriceList.MdiParent = fMain
        fPriceList.Show()

    End Sub

#End Region

#Region " ΜΥΟ "

    ''' <summary>
    ''' Άνοιγμα της φόρμας που παρουσιάζονται οι φίλοι του μουσείου 
    ''' </summary>
    Private Sub mnuFriends_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFriends.Click

        fFriendsIndex = New frmMembersIndex(frmMembersIndex.IndexPurposes.Friends, Nothing)
        fFriendsIndex.StartPosition = FormStartPosition.CenterScreen
        fFriendsIndex.MdiParent = fMain
        fFriendsIndex.Show()

    End Sub

    ''' <summary>
    ''' Άνοιγμα της φόρμας της ταμειακής κατάστασης των μελών
    ''' </summary>
    Private Sub mnuCashMems_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCashMems.Click

        fCashReportMems = New frmCashReport(frmCashReport.IndexPurposes.Members)
        fCashReportMems.StartPosition = FormStartPosition.CenterScreen
        fCashReportMems.MdiParent = fMain
        fCashReportMems.Show()

    End Sub

    ''' <summary>
    ''' Άνοιγμα της φόρμας της ταμειακής κατάστασης των φίλων
    ''' </summary>
    Private Sub mnuCashFriends_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCashFriends.Click

        fCashReportFriends = New frmCashReport(frmCashReport.IndexPurposes.Friends)
        fCashReportFriends.StartPosition = FormStartPosition.CenterScreen
        fCashReportFriends.MdiParent = fMain
        fCashReportFriends.Show()

    End Sub

#End Region

#Region " Πεδία εγγραφής "

    ''' <summary>
    ''' Άνοιγμα της φόρμας που παρουσιάζονται τα πεδία εγγραφής των μελών
    ''' </summary>
    Private Sub mnuMemberFields_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMemberFields.Click

        fMemberFields = New frmPersonFields(frmPersonFields.IndexPurposes.Members)
        fMemberFields.StartPosition = FormStartPosition.CenterScreen
        fMemberFields.MdiParent = fMain
        fMemberFields.Show()

    End Sub

    ''' <summary>
    ''' Άνοιγμα της φόρμας που παρουσιάζονται τα πεδία εγγραφής των φίλων
    ''' </summary>
    Private Sub mnuFriendFields_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFriendFields.Click

        fFriendFields = New frmPersonFields(frmPersonFields.IndexPurposes.Friends)
        fFriendFields.StartPosition = FormStartPosition.CenterScreen
        fFriendFields.MdiParent = fMain
        fFriendFields.Show()

    End Sub

#End Region

#Region " Ρυθμίσεις "

#Region " Χρήστες "

    ''' <summary>
    ''' Άνοιγμα της φόρμας που εμφανίζονται οι χρήστες της εφαρμογής.
    ''' </summary>
    Private Sub mnuUsers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUsers.Click

        fUsers = New frmUsers()
        fUsers.StartPosition = FormStartPosition.CenterScreen
        fUsers.MdiParent = fMain
        fUsers.Show()

    End Sub

#End Region

#Region " Καταγραφή "

    ''' <summary>
    ''' Άνοιγμα της φόρμας για την προβολή του ιστορικού ενεργειών μέσα στο σύστημα
    ''' </summary>
    Private Sub mnuLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLog.Click

        fLogger = New frmLogger()
        fLogger.StartPosition = FormStartPosition.CenterScreen
        fLogger.MdiParent = fMain
        fLogger.Show()

    End Sub

#End Region

#End Region

#End Region

#Region " Ενεργειες Μενού "

#Region " Notifier "

    ''' <summary>
    ''' Άνοιγμα ή εστίαση της φόρμας για τον έλεγχο ύπαρξης αναβάθμισης της εφαρμογής
    ''' </summary>
    Private Sub NOTIF_BalloonTipClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles NOTIF.BalloonTipClicked

        ' Unlike the menu item, clicking the balloon brings an already open updates form to the
        ' front.
        If fUpdates Is Nothing Then

            fUpdates = New frmUpdates()
            fUpdates.StartPosition = FormStartPosition.CenterScreen
            fUpdates.MdiParent = fMain
            fUpdates.Show()

        Else

            fUpdates.Focus()

        End If

    End Sub

#End Region

#End Region

#Region " Toolbar Buttons "

#Region " Members / Friends "

    ''' <summary>
    ''' Άνοιγμα της φόρμας που παρουσιάζονται τα μέλη.
    ''' </summary>
    Private Sub btnMembers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMembers.Click

        fMembersIndex = New frmMembersIndex(frmMembersIndex.IndexPurposes.Members, Nothing)
        fMembersIndex.StartPosition = FormStartPosition.CenterScreen
        fMembersIndex.MdiParent = fMain
        fMembersIndex.Show()

    End Sub

    ''' <summary>
    ''' Άνοιγμα της φόρμας που παρουσιάζονται οι φίλοι του μουσείου
    ''' </summary>
    Private Sub btnFriends_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFriends.Click

        fFriendsIndex = New frmMembersIndex(frmMembersIndex.IndexPurposes.Friends, Nothing)
        fFriendsIndex.StartPosition = FormStartPosition.CenterScreen
        fFriendsIndex.MdiParent = fMain
        fFriendsIndex.Show()

    End Sub

    ''' <summary>
    ''' Άνοιγμα της φόρμας που παρουσιάζονται οι πωλητές 
    ''' </summary>
    Private Sub btnSuppliers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSuppliers.Click

        fSuppliers = New frmSuppliers(Nothing)
        fSuppliers.StartPosition = FormStartPosition.CenterScreen
        fSuppliers.MdiParent = fMain
        fSuppliers.Show()

    End Sub

#End Region

#Region " Budget Year Management "

    ''' <summary>
    ''' Τροποποίηση της επιλογής της χρήσης
    ''' </summary>
    ''' <seealso cref="ChangeBudgetYear"></seealso>
    Private Sub cboBudgetYears_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBudgetYears.SelectedIndexChanged

        ' Programmatic filling of the combo is ignored here, so only user selections ask for
        ' confirmation.
        If Not IsPopulating Then

            If MsgBox("Έχετε επιλέξει την αλλαγή οικονομικης χρήσης. " & vbCrLf & "Εάν υπάρχουν ανοικτές φόρμες, θα κλείσουν χωρίς να πραγματοποιηθεί αποθήκευση." & vbCrLf & MSGSure, _
                MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then

                ' On Yes the year changes. The warning text tells the user that open forms close
                ' without saving.
                ChangeBudgetYear(DirectCast(cboBudgetYears.SelectedItem, cComboItem), True)
                ' This assigns the result of a comparison. FirstBudgetSelected is True only when
                ' the first combo item, index 0, is selected, and False for any later item.
                FirstBudgetSelected = cboBudgetYears.SelectedIndex = 0

            End If

        End If

    End Sub

#End Region

#Region " Βιβλία "

    ''' <summary>
    ''' Άνοιγμα της φόρμας των κωδικών του προϋπολογισμού της επιλεγμένης οικονομικής χρήσης
    ''' </summary>
    Private Sub btnBudget_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBudget.Click

        ' The codes form receives the current Organization.Budget, so it shows the year selected
        ' in cboBudgetYears at the time of the click.
        fBudgetCodes = New frmBudgetCodes(myMod.Organization.Budget)
        fBudgetCodes.StartPosition = FormStartPosition.CenterScreen
        fBudgetCodes.MdiParent = fMain
        fBudgetCodes.Show()

    End Sub

    ''' <summary>
    ''' Άνοιγμα φόρμας για το ταμείο
    ''' </summary>
    Private Sub btnCashBook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCashBook.Click

        ' Same single-instance rule as mnuCashBook: while fCashBook is set, the button does
        ' nothing.
        If fCashBook Is Nothing Then

            fCashBook = New frmCashBook()
            fCashBook.StartPosition = FormStartPosition.CenterScreen
            fCashBook.MdiParent = fMain
            fCashBook.Show()

        End If

    End Sub

#End Region

#Region " Αναφορές "

    ''' <summary>
    ''' Άνοιγμα της φόρμας που παρουσιάζονται οι τροποποιήσεις του προϋπολογισμού
    ''' </summary>
    Private Sub mnuModifsReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuModifsReport.Click

        fBudgetModifs = New frmBudgetModifs()
        fBudgetModifs.StartPosition = FormStartPosition.CenterScreen
        fBudgetModifs.MdiParent = fMain
        fBudgetModifs.Show()

    End Sub

#End Region

#End Region

#End Region

End Class
