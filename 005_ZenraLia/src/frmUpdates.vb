Imports System.Net
Imports System.IO
Imports Ionic.Zip
Imports System.Security.Cryptography
Imports System.Threading
Imports DocRes
Imports Globals

''' <summary>
''' Windows Forms MDI child that checks a remote update service and, on request, downloads, verifies
''' and unpacks a new version. Two BackgroundWorkers do the network work: BWG runs the automatic
''' check in two chained phases chosen by UpdateAction, and BWGUPD runs the download when the user
''' clicks btnCheckNow. Results pass back to the UI thread through the form's fields and the shared
''' Exc string rather than through the worker result.
''' </summary>
Public Class frmUpdates

    Private UPD As UPDSrvc.upd
    Private DoCheck As Boolean
    Private InfoMessage As String
    ''' <summary>
    ''' Number of running processes named ZenraLia, this one included; a value of 2 or more keeps
    ''' btnCheckNow disabled after a download.
    ''' </summary>
    Private Count As Integer = 0
    ''' <summary>
    ''' Selects which phase BWG_DoWork runs. BWG_RunWorkerCompleted moves it from CheckConnectivity
    ''' to FetchUpdatesInfo.
    ''' </summary>
    Private UpdateAction As UpdateActions
    Private Enum UpdateActions
        Idle = 0
        CheckConnectivity = 1
        FetchUpdatesInfo = 2
        DownloadUpdates = 3

    End Enum

    Private INFOText As String = ""
    ''' <summary>
    ''' Starts as RegNotFound and is reset to it before each check, so a stale DownloadAllowed
    ''' cannot satisfy the success test in BWGUPD_RunWorkerCompleted.
    ''' </summary>
    Private RET As CanDownloadResponses = CanDownloadResponses.RegNotFound
    ''' <summary>
    ''' Days left on the update subscription, as returned by the service. Zero or less is shown as
    ''' expired.
    ''' </summary>
    Private RemDays As Integer = 0
    ''' <summary>
    ''' The list row most recently added by CreateListItem; UpdateListItem always edits this row, so
    ''' each Create must come before the Updates that belong to it.
    ''' </summary>
    Private ProgressItem As ListViewItem
    Private NewVersionFound As Boolean
    Private UpdatesFound As Boolean
    ''' <summary>
    ''' Delegates used to marshal list and label updates from the worker threads onto the UI thread
    ''' through Invoke.
    ''' </summary>
    Private Delegate Sub DoUpdateProgress(ByVal Percent As Integer)
    Private Delegate Sub DoUpdateProgressLabel(ByVal MSG As String)
    Private Delegate Sub DoUpdateInfolabel(ByVal MSG As String)
    Private Delegate Sub DoCreateListItem(ByVal Activity As String, ByVal Progress As String)
    Private Delegate Sub DoUpdateListItem(ByVal Progress As String, ByVal ProgressState As ProgressStates)
    Private Enum ProgressStates
        Processing = 0
        Completed = 1
        HasFailed = 2
    End Enum
    ''' <summary>
    ''' Page shown when no newer version exists, built in Init from DocRes with the application
    ''' title and version filled in.
    ''' </summary>
    Private NoUpdate As String

    ''' <summary>
    ''' Publishes this form as the globally active form before refreshing button states.
    ''' </summary>
    Private Sub frmUpdates_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' With VB precedence, And binds first: the prompt appears when BWGUPD is busy, or when BWG is
    ''' busy while DoCheck is still set. Answering No cancels the close. Otherwise the menu item
    ''' disabled in Load is re-enabled and the form unregisters itself.
    ''' </summary>
    Private Sub frmUpdates_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If BWGUPD.IsBusy Or BWG.IsBusy And DoCheck Then
            If MsgBox("Αυτή τη στιγμή είναι σε εξέλιξη έλεγχος για νέα έκδοση του λογισμικού." & vbCrLf & "θέλετε οπωσδήποτε να διακόψετε;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                e.Cancel = True
                Return
            End If
        End If
        fMain.ResetNotifier()
        fMain.mnuCheckForUpdates.Enabled = True
        RemoveForm("fUpdates")
        Deactivating()
        ' Clears the global reference so that a later menu request creates a fresh form.
        fUpdates = Nothing
    End Sub

    ''' <summary>
    ''' Prepares the list view and the service proxy, warns about multiple running instances, then
    ''' starts the first BWG phase. Any exception is logged and shown from Exc after the Try block.
    ''' </summary>
    Private Sub Init()
        Dim T As String = ""
        ' Exc is shared with the workers; an empty value here means Init succeeded.
        Exc = ""
        Try
            NoUpdate = DocRes.clsDocuments.NoUpdates()
            ' The @APP@ and @VER@ placeholders in the template are replaced with the running
            ' application's title and version.
            NoUpdate = NoUpdate.Replace("@APP@", My.Application.Info.Title)
            NoUpdate = NoUpdate.Replace("@VER@", My.Application.Info.Version.ToString)
            lblExpiration.Text = ""
            lstProgress.View = View.Details
            lstProgress.FullRowSelect = True
            lstProgress.HideSelection = False
            lstProgress.MultiSelect = False
            lstProgress.GridLines = True
            lstProgress.Columns.Add("Εργασία", 230, HorizontalAlignment.Left)
            lstProgress.Columns.Add("Πρόοδος", 360, HorizontalAlignment.Left)
            UpdateAction = UpdateActions.Idle
            ' Turns off the HTTP Expect: 100-continue handshake, so web service POSTs are sent
            ' without first waiting for an interim server reply.
            ServicePointManager.Expect100Continue = False
            UPD = New UPDSrvc.upd
            UPD.Url = clsSettings.UpdateServiceURL
            ' Counts matching process names. The current process is included, so a single instance
            ' gives Count = 1.
            For Each _P As Process In Process.GetProcesses()
                If _P.ProcessName = "ZenraLia" Then
                    Count = Count + 1
                End If
            Next
            btnCheckNow.Enabled = Count < 2 And Not IsUpdating
            ' Only warns. Whether the user may download is decided separately through
            ' btnCheckNow.Enabled.
            If Count > 1 Then
                MsgBox("Προσοχή! Το πρόγραμμα " & My.Application.Info.Title & " έχει ανοιχτεί στον υπολογιστή σας, περισσότερες από μία φορές. Κατά τη λήψη ενημερώσεων, παρακαλούμε να κλείσετε τις υπόλοιπες εφαρμογές " & My.Application.Info.Title & ".", MsgBoxStyle.Information, "Προειδοποίηση")
            End If
            ' The button stays disabled until the FetchUpdatesInfo phase decides at completion
            ' whether a download is possible.
            btnCheckNow.Enabled = False
            T = ""
            RemDays = 0
            UpdatesFound = False
            NewVersionFound = False
            RET = CanDownloadResponses.RegNotFound
            WB1.DocumentText = DocRes.clsDocuments.CheckUpdates()
            UpdateAction = UpdateActions.CheckConnectivity
            ServicePointManager.Expect100Continue = False
            UPD = New UPDSrvc.upd
            UPD.Url = clsSettings.UpdateServiceURL
            ' DoCheck marks an automatic check in progress for the close prompt; BWG_DoWork clears
            ' it once the service answers it is ready.
            DoCheck = True
            IsUpdating = True
            GlobalsUpdated = False
            ' Starts the CheckConnectivity phase. Its completion handler chains the next phase.
            BWG.RunWorkerAsync()

        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace(), Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Attaches the form to the main MDI window and disables the menu entry, so only one update
    ''' form runs at a time.
    ''' </summary>
    Private Sub frmUpdates_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Έλεγχος για νέες εκδόσεις"
        Me.MdiParent = fMain
        fMain.mnuCheckForUpdates.Enabled = False
        LoadedForms.Add(Me, "fUpdates", Nothing, Nothing)
        Init()

    End Sub

    ''' <summary>
    ''' Runs one phase of the automatic check on a worker thread. CheckConnectivity only pings the
    ''' service. FetchUpdatesInfo asks for permission, compares the installed main file version with
    ''' the server version and fetches the news page. Every failure is reported by the exception
    ''' message placed in Exc, which the completion handler reads.
    ''' </summary>
    Private Sub BWG_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) _
    Handles BWG.DoWork
        Dim A As Versions = Versions.Unknown
        Dim C As String = ""
        Dim FileV As String = ""
        Dim NewFileV As String = ""

        Dim DummyMsg As String = ""
        Dim SDT As DataSet = Nothing
        Dim Dr As DataRow = Nothing
        Dim J As Integer = 0
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim request As System.Net.HttpWebRequest = Nothing
        Dim T As String = ""
        Exc = ""
        Dim response_code As Integer
        Try
            ' Reset at the start of every phase, so only the FetchUpdatesInfo run can leave
            ' NewVersionFound set to True.
            UpdatesFound = False
            NewVersionFound = False
            ServicePointManager.Expect100Continue = False
            If UpdateAction = UpdateActions.CheckConnectivity Then
                UPD.Url = clsSettings.UpdateServiceURL
                response_code = UPD.Ping()
                ' Any reply other than the configured ping value is treated as a connection
                ' failure.
                If response_code <> clsSettings.Pingresponse Then
                    Throw New Exception("Μη έγκυρη απάντηση!")
                End If
            ElseIf UpdateAction = UpdateActions.FetchUpdatesInfo Then
                ' A service that is not ready is reported as CLOSED, which the completion handler
                ' shows as the service-closed page rather than a connection error.
                If UPD.IsServiceReady() Then
                    DoCheck = False
                    A = Versions.Unknown
                    Thread.Sleep(500)
                    ' J is still 0 here, so the first FilesForUpdate entry is sent as the file
                    ' being asked about. The answer is a DataSet whose Response table's first row
                    ' holds RET, RemDays and MSG.
                    SDT = UPD.CandDownload(IsRegistered, Licensing.GetRegNumber, _
                        My.Application.Info.ProductName, _
                    Licensing.GetFingerPrint, clsSettings.TrialDays, _
                    clsSettings.FilesForUpdate(J), RegPSW)
                    If Not SDT Is Nothing Then
                        Dr = SDT.Tables("Response").Rows(0)
                        RET = CType(Dr("RET"), CanDownloadResponses)
                        RemDays = CInt(Dr("RemDays"))
                        ' Any MSG containing ERROR or INVALID PASSWORD aborts with the generic
                        ' ERROR message, whatever RET says.
                        If CStr(Dr("MSG")).IndexOf("ERROR") = -1 And _
                            CStr(Dr("MSG")).IndexOf("INVALID PASSWORD") = -1 Then
                            If RET <> CanDownloadResponses.ServiceClosed Then
                                ' Removes leftover files from an earlier download that were staged
                                ' under the FilesForRename names.
                                For J = 0 To clsSettings.FilesForRename.Length - 1
                                    If File.Exists(clsSettings.AppDataPath & "\" & clsSettings.FilesForRename(J)) Then
                                        File.Delete(clsSettings.AppDataPath & "\" & clsSettings.FilesForRename(J))
                                    End If
                                Next
                                C = clsSettings.AppDataPath & "\" & clsSettings.MainFile
                                If File.Exists(C) Then
                                    FileV = FileVersionInfo.GetVersionInfo(C).FileVersion
                                Else
                                    FileV = "0.0.0.0"
                                End If
                                NewFileV = UPD.GetFileVersionNew(clsSettings.MainFile.Replace(".exe", ""))
                                ' An empty server version aborts the check here; BWGUPD instead
                                ' treats it as 0.0.0.0.
                                If NewFileV.Length = 0 Then Throw New Exception("Η υπηρεσία αδειοδότησης δεν αποκρίθηκε.")
                                A = clsSettings.CompareVersions(FileV, NewFileV)
                                If A = Versions.Newer And Not NewFileV Is Nothing Then
                                    If Not NewFileV = "0.0.0.0" Then
                                        NewVersionFound = True
                                    End If
                                End If
                                ' Fetched whether or not a new version exists; an empty result
                                ' makes the completion handler show only the no-update page.
                                INFOText = UPD.NewUpdateInfo(My.Application.Info.ProductName, RegPSW)
                            Else
                                Throw New Exception("CLOSED")
                            End If
                        Else
                            Throw New Exception("ERROR")
                        End If
                    Else
                        Throw New Exception("ERROR")
                    End If
                Else
                    Throw New Exception("CLOSED")
                End If
            End If
        Catch ex As Exception
            ' The message text is the channel to the UI thread. CLOSED and ERROR are compared as
            ' exact strings in BWG_RunWorkerCompleted.
            Exc = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the UI thread after each BWG phase. A successful ping starts the fetch phase on the
    ''' same worker. The fetch result then drives the browser page, the expiration label and whether
    ''' the download button is offered.
    ''' </summary>
    Private Sub BWG_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BWG.RunWorkerCompleted
        If UpdateAction = UpdateActions.CheckConnectivity Then
            If Exc.Length = 0 Then
                UpdateAction = UpdateActions.FetchUpdatesInfo
                ' Second phase on the same worker. DoWork branches on the UpdateAction value set
                ' just above.
                BWG.RunWorkerAsync()
            Else
                IsUpdating = False
                WB1.DocumentText = DocRes.clsDocuments.FailConnect()
            End If
        ElseIf UpdateAction = UpdateActions.FetchUpdatesInfo Then
            If Exc.Length = 0 Then
                ' With no info text, the expiration label is left untouched and only the no-update
                ' page is shown.
                If INFOText.Length > 0 Then
                    WB1.DocumentText = ""
                    lblExpiration.ForeColor = Color.DarkBlue
                    If NewVersionFound Then
                        WB1.DocumentText = INFOText
                    Else
                        WB1.DocumentText = NoUpdate
                    End If
                    ' The RemDays block below sets the label text in every branch, replacing the
                    ' text set here. Only the DarkRed colour chosen here remains when RemDays is 1
                    ' or more.
                    Select Case RET
                        Case CanDownloadResponses.NoSubscription
                            lblExpiration.Text = "Δεν βρέθηκαν στοιχεία συνδρομής"
                            lblExpiration.ForeColor = Color.DarkRed
                        Case CanDownloadResponses.RegNotFound
                            lblExpiration.Text = "Δεν βρέθηκαν στοιχεία συνδρομής"
                            lblExpiration.ForeColor = Color.DarkRed
                        Case CanDownloadResponses.SubscriptionExpired, CanDownloadResponses.TrialExpired
                            lblExpiration.ForeColor = Color.DarkRed
                    End Select
                    ' For example, RemDays = 1 gives the singular day wording, 5 gives the plural,
                    ' and 0 or -3 give the red expired message.
                    If RemDays >= 0 Then
                        If RemDays = 1 Then
                            lblExpiration.Text = "Υπόλοιπος χρόνος για ενημερώσεις: " & RemDays & " μέρα"
                        ElseIf RemDays = 0 Then
                            lblExpiration.ForeColor = Color.DarkRed
                            lblExpiration.Text = "Εξαντλήθηκε ο χρόνος για ενημερώσεις. Παρακαλούμε να ανανεώσετε τη συνδρομή σας."
                        Else
                            lblExpiration.Text = "Υπόλοιπος χρόνος για ενημερώσεις: " & RemDays & " μέρες"
                        End If
                    Else
                        lblExpiration.ForeColor = Color.DarkRed
                        lblExpiration.Text = "Εξαντλήθηκε ο χρόνος για ενημερώσεις. Παρακαλούμε να ανανεώσετε τη συνδρομή σας."
                    End If
                    ' Download is offered only when a newer version exists and at least one day
                    ' remains. RemDays = 0 keeps the button disabled even with a new version.
                    btnCheckNow.Enabled = NewVersionFound And RemDays > 0
                Else
                    WB1.DocumentText = NoUpdate
                End If
            Else
                ' IsUpdating is cleared only on failure here; after a successful fetch it stays
                ' set until a BWGUPD run completes.
                IsUpdating = False
                lblExpiration.ForeColor = Color.DarkRed
                If Exc.Equals("CLOSED") Then
                    lblExpiration.Text = "Υπηρεσία ενημερώσεων κλειστή"
                    WB1.DocumentText = DocRes.clsDocuments.ServiceClosed()
                Else
                    lblExpiration.Text = "Σφάλμα κατά την διασύνδεση"
                    WB1.DocumentText = DocRes.clsDocuments.FailConnect()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds a new row to the progress list and makes it the target of later UpdateListItem calls.
    ''' From a worker thread, Invoke runs it synchronously on the UI thread, so the row exists
    ''' before the worker goes on.
    ''' </summary>
    Private Sub CreateListItem(ByVal Activity As String, ByVal Progress As String)
        If lstProgress.InvokeRequired Then
            Dim D As New DoCreateListItem(AddressOf CreateListItem)
            Invoke(D, New Object() {Activity, Progress})
        Else
            ProgressItem = lstProgress.Items.Add(Activity)
            ProgressItem.SubItems.Add(Progress)
            ProgressItem.ForeColor = Color.Blue
            ' Scrolls so the newly added row is visible.
            lstProgress.EnsureVisible(lstProgress.Items.Count - 1)
        End If

    End Sub
    ''' <summary>
    ''' Rewrites the progress text of the current row and colours it by state: dark blue while
    ''' processing, dark green when done, red on failure. Calls made before any row exists are
    ''' ignored.
    ''' </summary>
    Private Sub UpdateListItem(ByVal Progress As String, ByVal ProgressState As ProgressStates)
        If lstProgress.InvokeRequired Then
            Dim D As New DoUpdateListItem(AddressOf UpdateListItem)
            Invoke(D, New Object() {Progress, ProgressState})
        Else
            If Not ProgressItem Is Nothing Then
                ProgressItem.SubItems(1).Text = Progress
                Select Case ProgressState
                    Case ProgressStates.Processing
                        ProgressItem.ForeColor = Color.DarkBlue
                    Case ProgressStates.Completed
                        ProgressItem.ForeColor = Color.DarkGreen
                    Case ProgressStates.HasFailed
                        ProgressItem.ForeColor = Color.Red
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Download path, run when the user clicks btnCheckNow. It repeats the permission and version
    ''' checks, then downloads the package to TempPath and checks its size and SHA-512 hash. It
    ''' extracts the package, moves each updated file into AppDataPath under its rename name, and
    ''' records the update with the service. Progress goes to the list view; a fatal failure ends in
    ''' Exc.
    ''' </summary>
    Private Sub BWGUPD_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) _
    Handles BWGUPD.DoWork
        Dim A As Versions = Versions.Unknown
        Dim FileV As String = ""
        Dim NewFileV As String = ""
        Dim FileHash As String = ""
        Dim DummyMsg As String = ""
        Dim SDT As DataSet = Nothing
        Dim Dr As DataRow = Nothing
        Dim J As Integer = 0
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim request As System.Net.HttpWebRequest = Nothing
        Dim SourceFile As String = ""
        Dim File_size As Long = 0
        Dim f_stream As FileStream = Nothing
        Dim bytesRead As Integer = 0
        Dim read_size As Integer = 0
        Dim total_read As Integer = 0
        Dim BytesPercent As Integer = 0
        Dim hash_stream As FileStream = Nothing
        Dim hash_bytes As Byte() = Nothing
        Dim TheFileHash As String = ""
        Dim reader As StreamReader = Nothing
        ' Name of the package on the server and of the local copy saved in TempPath.
        Dim PackageFileName As String = "passepartout.zip"
        Dim Response_Code As String = ""
        Dim buffer() As Byte
        Exc = ""
        Try
            RET = CanDownloadResponses.RegNotFound
            DoCheck = False
            A = Versions.Unknown
            Thread.Sleep(500)
            CreateListItem("Έλεγχος υπηρεσίας ενημερώσεων", "....")
            ' First permission request, again with the first FilesForUpdate entry, since J is 0.
            ' Only a DownloadAllowed answer goes further; each other RET value just marks the row
            ' as failed and leaves Exc empty.
            SDT = UPD.CandDownload(IsRegistered, Licensing.GetRegNumber, _
                   My.Application.Info.ProductName, _
                   Licensing.GetFingerPrint, clsSettings.TrialDays, _
                   clsSettings.FilesForUpdate(J), RegPSW)
            If Not SDT Is Nothing Then
                Dr = SDT.Tables("Response").Rows(0)
                RET = CType(Dr("RET"), CanDownloadResponses)
                If CStr(Dr("MSG")).IndexOf("ERROR") = -1 Then
                    Select Case RET
                        Case CanDownloadResponses.ServiceClosed
                            UpdateListItem("Η υπηρεσία ενημερώσεων είναι αυτή την ώρα κλειστή!", ProgressStates.HasFailed)
                        Case CanDownloadResponses.RegNotFound
                            UpdateListItem("Δεν βρέθηκε ο κωδικός ενεργοποίησης!", ProgressStates.HasFailed)
                        Case CanDownloadResponses.TrialExpired
                            UpdateListItem("Η περίοδος δοκιμαστικής λειτουργίας έχει τελειώσει!", ProgressStates.HasFailed)
                        Case CanDownloadResponses.NoSubscription
                            UpdateListItem("Δεν βρέθηκε συνδρομή τεχνικής υποστήριξης σε ισχύ!", ProgressStates.HasFailed)
                        Case CanDownloadResponses.SubscriptionExpired
                            UpdateListItem("Η συνδρομή σας για την τεχνική υποστήριξη έχει λήξει!", ProgressStates.HasFailed)

                        Case CanDownloadResponses.DownloadAllowed
                            Thread.Sleep(300)
                            If UPD.IsServiceReady() Then
                                UpdateListItem("Η υπηρεσία ενημερώσεων λειτουργεί κανονικά", ProgressStates.Completed)
                                ' The targets are cleared first because File.Move throws when its
                                ' destination already exists.
                                For J = 0 To clsSettings.FilesForRename.Length - 1
                                    If File.Exists(clsSettings.AppDataPath & "\" & clsSettings.FilesForRename(J)) Then
                                        File.Delete(clsSettings.AppDataPath & "\" & clsSettings.FilesForRename(J))
                                    End If
                                Next
                                ' Here FileV holds the path, NewFileV the installed version and
                                ' DummyMsg the server version.
                                FileV = clsSettings.AppDataPath & "\" & clsSettings.MainFile
                                If File.Exists(FileV) Then
                                    NewFileV = FileVersionInfo.GetVersionInfo(FileV).FileVersion
                                Else
                                    NewFileV = "0.0.0.0"
                                End If
                                DummyMsg = UPD.GetFileVersionNew(clsSettings.MainFile.Replace(".exe", ""))
                                If DummyMsg.Length = 0 Then
                                    DummyMsg = "0.0.0.0"
                                End If
                                ' This comparison can only set NewVersionFound. A True left by the
                                ' earlier BWG check also leads into the download.
                                A = clsSettings.CompareVersions(NewFileV, DummyMsg)
                                If A = Versions.Newer And Not DummyMsg Is Nothing Then
                                    If Not DummyMsg = "0.0.0.0" Then
                                        NewVersionFound = True
                                    End If
                                End If

                                If NewVersionFound Then
                                    ' The expected hash is fetched before downloading, so the
                                    ' local file can be checked against it afterwards.
                                    FileHash = UPD.GetFileHash(PackageFileName)
                                    ' Second permission request, this time naming the package. Its
                                    ' FileSize column is compared below with the size the download
                                    ' reports.
                                    SDT = UPD.CandDownload(IsRegistered, Licensing.GetRegNumber, _
                                       My.Application.Info.ProductName, _
                                       Licensing.GetFingerPrint, clsSettings.TrialDays, _
                                        PackageFileName, RegPSW)
                                    If Not SDT Is Nothing Then
                                        Dr = SDT.Tables("Response").Rows(0)
                                        SourceFile = GetRemotePathForUpdateNew()
                                        request = Net.WebRequest.Create(SourceFile)
                                        response = request.GetResponse()
                                        ' ContentLength comes from the response headers. It is
                                        ' used both as the progress denominator and in the size
                                        ' check.
                                        File_size = response.ContentLength
                                        ' FileMode.Create replaces any package left over from an
                                        ' earlier attempt.
                                        f_stream = New FileStream(clsSettings.TempPath & "\" & PackageFileName, FileMode.Create)
                                        bytesRead = 0
                                        total_read = 0
                                        BytesPercent = 0
                                        CreateListItem("Λήψη αρχείου ενημέρωσης (" & ConvertSize(File_size) & ")", "0%")
                                        UpdateListItem(BytesPercent & "%", ProgressStates.Processing)
                                        ' Reads in 4096-byte chunks until Read returns 0. Percent
                                        ' is the rounded-up share of bytes read: 4096 of 10000
                                        ' bytes gives ceil(40.96) = 41.
                                        Do
                                            buffer = New Byte(4095) {}
                                            read_size = response.GetResponseStream().Read(buffer, 0, 4096)
                                            total_read += read_size
                                            BytesPercent = CInt(Math.Ceiling(CLng(total_read) * 100 / CInt(File_size)))
                                            If read_size = 0 Then Exit Do
                                            f_stream.Write(buffer, 0, read_size)
                                            ' Capped in case more bytes arrive than ContentLength
                                            ' announced.
                                            If BytesPercent > 100 Then BytesPercent = 100
                                            UpdateListItem(BytesPercent & "%", ProgressStates.Processing)

                                        Loop
                                        response.GetResponseStream.Close()
                                        f_stream.Close()
                                        UpdateListItem("100%", ProgressStates.Completed)
                                        CreateListItem("Έλεγχος ακεραιότητας του αρχείου ενημέρωσης", "....")
                                        ' A size that differs from the one announced by the
                                        ' service means the body is not the package. The Else
                                        ' branch then checks whether it is a short status reply.
                                        If File_size = Dr("FileSize") Then
                                            Thread.Sleep(300)
                                            hash_stream = File.OpenRead(clsSettings.TempPath & "\" & PackageFileName)
                                            hash_bytes = SHA512.Create().ComputeHash(hash_stream)
                                            ' The hash becomes uppercase hex without dashes and is
                                            ' compared case-sensitively with the service's value.
                                            ' On a mismatch the file is deleted before the abort.
                                            TheFileHash = BitConverter.ToString(hash_bytes).Replace("-", String.Empty)
                                            hash_stream.Close()
                                            If Not FileHash.Equals(TheFileHash) Then
                                                File.Delete(clsSettings.TempPath & "\" & PackageFileName)
                                                Throw New Exception("Η υπηρεσία αδειοδότησης δεν αποκρίθηκε με έγκυρο αρχείο.")
                                            Else
                                                UpdateListItem("Το αρχείο ενημέρωσης είναι ΟΚ", ProgressStates.Completed)
                                                CreateListItem("Εξαγωγή αρχείων", "....")
                                                Dim _zipentry As ZipEntry = Nothing
                                                Using _zip As ZipFile = New Ionic.Zip.ZipFile(clsSettings.TempPath & "\" & PackageFileName)
                                                    For Each _zipentry In _zip
                                                        ' Each entry is checked just before it is extracted.
                                                        ' A path that resolves outside TempPath aborts the
                                                        ' whole extraction, and entries already extracted
                                                        ' stay in TempPath.
                                                        If Not IsInsideFolder(clsSettings.TempPath, _zipentry.FileName) Then
                                                            Throw New Exception("Η υπηρεσία αδειοδότησης δεν αποκρίθηκε με έγκυρο αρχείο.")
                                                        End If
                                                        _zipentry.Extract(clsSettings.TempPath, ExtractExistingFileAction.OverwriteSilently)
                                                        Thread.Sleep(100)
                                                    Next
                                                End Using
                                                ' FilesForUpdate and FilesForRename are parallel
                                                ' arrays: the extracted file at index J is moved to
                                                ' AppDataPath under the rename name at the same
                                                ' index. Names missing from the package are skipped.
                                                For J = 0 To clsSettings.FilesForUpdate.Length - 1
                                                    If File.Exists(clsSettings.TempPath & "\" & clsSettings.FilesForUpdate(J)) Then
                                                        File.Move(clsSettings.TempPath & "\" & clsSettings.FilesForUpdate(J), _
                                                                  clsSettings.AppDataPath & "\" & _
                                                                  clsSettings.FilesForRename(J))
                                                        Thread.Sleep(100)
                                                    End If
                                                Next
                                                UpdateListItem("Η εξαγωγή αρχείων ολοκληρώθηκε.", ProgressStates.Completed)
                                                ' The package is removed only after extraction and
                                                ' the moves have finished.
                                                If File.Exists(clsSettings.TempPath & "\" & PackageFileName) Then
                                                    File.Delete(clsSettings.TempPath & "\" & PackageFileName)
                                                End If
                                            End If
                                        Else
                                            UpdateListItem("Το αρχείο ενημέρωσης προκάλεσε σφάλμα", ProgressStates.HasFailed)
                                            ' A body under 100 bytes is read as a plain-text
                                            ' status: DENIED or NOTFOUND give specific messages,
                                            ' and anything else is shown verbatim. The inner Catch
                                            ' stores the message in Exc instead of rethrowing, so
                                            ' the success block below is skipped.
                                            If File_size < 100 Then
                                                'Response code File
                                                Try
                                                    reader = File.OpenText(clsSettings.TempPath & "\" & PackageFileName)
                                                    Response_Code = reader.ReadToEnd()
                                                    reader.Close()
                                                    reader = Nothing
                                                    If Response_Code = "DENIED" Then
                                                        File.Delete(clsSettings.TempPath & "\" & PackageFileName)
                                                        Throw New Exception("Η υπηρεσία αδειοδότησης απέρριψε το αίτημα μεταφόρτωσης.")
                                                    ElseIf Response_Code = "NOTFOUND" Then
                                                        File.Delete(clsSettings.TempPath & "\" & PackageFileName)
                                                        Throw New Exception("Η υπηρεσία αδειοδότησης δεν βρήκε αρχείο για μεταφόρτωση.")
                                                    Else
                                                        File.Delete(clsSettings.TempPath & "\" & PackageFileName)
                                                        Throw New Exception("Η υπηρεσία αδειοδότησης δεν αποκρίθηκε. " & vbCrLf & Response_Code)
                                                    End If
                                                Catch ex As Exception
                                                    Exc = ex.Message
                                                End Try
                                            Else
                                                File.Delete(clsSettings.TempPath & "\" & PackageFileName)
                                                Throw New Exception("Η υπηρεσία αδειοδότησης δεν αποκρίθηκε με έγκυρο αρχείο.")
                                            End If
                                        End If
                                    Else
                                        Throw New Exception("Η υπηρεσία αδειοδότησης δεν αποκρίθηκε.")
                                    End If
                                    ' Exc was cleared at the start of this method, so it can only
                                    ' be set here by the short-status branch above.
                                    If Exc.Length = 0 Then  ' Επιτυχία λήψης και εκκίνησης.
                                        CreateListItem("Ολοκλήρωση λήψεων", "")
                                        If GlobalsUpdated Then
                                            UpdateListItem("Επανεκκινήστε το " & My.Application.Info.Title & " και κάνετε εκ νέου έλεγχο για νέες εκδόσεις!", ProgressStates.Completed)
                                        Else
                                            UpdateListItem("Η νέα έκδοση είναι έτοιμη.", ProgressStates.Completed)
                                        End If
                                        ' ManualUpdatingCompleted and UpdatesFound report the
                                        ' finished download to other code and to the completion
                                        ' handler.
                                        ManualUpdatingCompleted = True
                                        UpdatesFound = True
                                        ' Failures while recording the update are ignored; the
                                        ' files are already in place.
                                        Try
                                            ' Registered copies are recorded with their
                                            ' registration number; otherwise a demo update is
                                            ' recorded under the fingerprint only.
                                            If Licensing.GetRegNumber.Length > 0 Then
                                                UPD.RecordNewUpdate(Licensing.GetRegNumber, My.Application.Info.ProductName, _
                                                           Licensing.GetFingerPrint, RegPSW)
                                            Else
                                                UPD.RecordDemoUpdate(My.Application.Info.ProductName, _
                                                           Licensing.GetFingerPrint, RegPSW)
                                            End If
                                        Catch ex As Exception
                                        End Try
                                    End If
                                Else
                                    CreateListItem("Δεν βρέθηκε νεότερη έκδοση.", "...")
                                    UpdateListItem("Η έκδοση του προγράμματος " & My.Application.Info.Title & " είναι η νεότερη.", ProgressStates.Completed)
                                End If
                            Else
                                UpdateListItem("Η υπηρεσία είναι αυτή τη στιγμή απασχολημένη!", ProgressStates.HasFailed)
                            End If
                    End Select
                Else
                    CreateListItem("Η υπηρεσία αδειοδότησης ανταποκρίθηκε με σφάλμα", "....")
                    UpdateListItem("Ο έλεγχος απέτυχε!", ProgressStates.HasFailed)
                End If
            Else
                UpdateListItem("Η υπηρεσία αδειοδότησης δεν ανταποκρίθηκε και ο έλεγχος απέτυχε.", ProgressStates.HasFailed)
            End If
        Catch ex As Exception
            ' An exception raised at any step, including the integrity and extraction checks, ends
            ' the run, and its message is reported by the completion handler.
            Exc = ex.Message
        Finally
            ' Closes the file and response even when an exception left them open. Closing an
            ' already closed FileStream or response again does not throw.
            If Not f_stream Is Nothing Then f_stream.Close()
            If Not response Is Nothing Then response.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the UI thread when the download ends. Re-enabling the button depends only on the
    ''' instance count.
    ''' </summary>
    Private Sub BWGUPD_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BWGUPD.RunWorkerCompleted
        btnCheckNow.Enabled = (Count < 2)
        IsUpdating = False
        If Exc.Length > 0 Then
            MsgBox("Συνέβη σφάλμα κατά τον έλεγχο ή/και τη λήψη ενυμερώσεων." & vbCrLf & Exc, MsgBoxStyle.Exclamation, "ΣΦΑΛΜΑ!")
        Else
            ' The success box appears only when permission was granted and a package was
            ' installed. An empty Exc with any other RET shows nothing beyond the list rows.
            If RET = CanDownloadResponses.DownloadAllowed And UpdatesFound Then
                If GlobalsUpdated Then
                    MsgBox("Η λήψη ενημερώσεων ολοκληρώθηκε με επιτυχία." _
                    & vbCrLf & "Επανεκκινήστε το " & My.Application.Info.Title & " και κάνετε εκ νέου έλεγχο για νέες εκδόσεις!", _
                    MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Επιτυχία")
                Else
                    MsgBox("Η λήψη ενημερώσεων ολοκληρώθηκε με επιτυχία." _
                    & vbCrLf & "Παρακαλούμε να κάνετε επανεκκίνηση  του " & My.Application.Info.Title & " ώστε να εφαρμοστεί η νέα έκδοση.", _
                    MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Επιτυχία")
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Returns True when EntryName, resolved against BaseFolder, stays inside it. A trailing
    ''' separator is added so that C:\TempOther does not pass for C:\Temp. For example, entry
    ''' ..\x.dll under C:\Temp resolves to C:\x.dll and returns False. An empty BaseFolder means the
    ''' current directory.
    ''' </summary>
    Private Function IsInsideFolder(ByVal BaseFolder As String, ByVal EntryName As String) As Boolean
        Dim Root As String = Path.GetFullPath(If(String.IsNullOrEmpty(BaseFolder), ".", BaseFolder))
        Root = Root.TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim Target As String = Path.GetFullPath(Path.Combine(Root, EntryName))
        ' Case is ignored, following Windows file name rules.
        Return Target.StartsWith(Root, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Clears the progress list and resets RET, so the completion handler sees only this run's
    ''' answer. The button is disabled so the worker cannot be started twice.
    ''' </summary>
    Private Sub btnCheckNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckNow.Click
        lstProgress.Items.Clear()
        RET = CanDownloadResponses.RegNotFound
        btnCheckNow.Enabled = False
        BWGUPD.RunWorkerAsync()
    End Sub

End Class
