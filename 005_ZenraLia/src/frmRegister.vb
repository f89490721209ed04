Imports System.ComponentModel
Imports System.Net
Imports Globals

''' <summary>
''' Modal licensing form that checks the trial period against a remote time service and can activate
''' the program with a serial number and email. One BackgroundWorker does both network jobs, and
''' WorkerStatus tells DoWork and RunWorkerCompleted which job is running.
''' </summary>
Public Class frmRegister

    ''' <summary>
    ''' Selects the job for the shared worker. It is set before each RunWorkerAsync call and set
    ''' back to Idle when the completion handler picks up the result.
    ''' </summary>
    Enum WorkerStatuses
        Idle
        GetRemoteTimer
        ValidateSN
    End Enum

    Private TimerService As UTimer.webtime
    Private RegService As URegist.regist
    ''' <summary>
    ''' Filled by the time service; the completion handler expects a tblTimer table whose first row
    ''' holds DateLaunched, SysTime and Message.
    ''' </summary>
    Private RemoteTimer As DataSet = Nothing
    Private WorkerStatus As WorkerStatuses
    ''' <summary>
    ''' Set only by the trial link; it decides whether closing the form ends the program or lets it
    ''' continue.
    ''' </summary>
    Private ContinueTrial As Boolean
    ''' <summary>
    ''' Days left in the trial, never below 0; ResetFieldStates uses it to decide whether the trial
    ''' link is enabled.
    ''' </summary>
    Private DaysRem As Integer = 0
    Private Registration As String
    ''' <summary>
    ''' Set after a failure; the next close then calls Application.Exit without asking the user.
    ''' </summary>
    Private ForceClose As Boolean = False
    Private MachineID As String

    ''' <summary>
    ''' Application.Exit raises FormClosing again with ApplicationExitCall, so the early return
    ''' stops the confirmation prompt from showing a second time.
    ''' </summary>
    Private Sub frmRegister_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.ApplicationExitCall Then Exit Sub
        If ForceClose Then
            Application.Exit()
            Exit Sub
        End If

        ' An unregistered user who did not pick the trial must confirm. Answering No cancels the
        ' close; answering Yes ends the whole application.
        If Not ContinueTrial And Not IsRegistered Then

            If MsgBox("Με το κλείσιμο αυτή της φόρμας, το πρόγραμμα θα τερματιστεί." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
                e.Cancel = True
                Exit Sub
            End If
            ForceClose = True
            Application.Exit()
        Else
            ' On the trial or registered path the global form references are cleared. If no
            ' clients path is set yet, the path form is shown modally before the program
            ' continues.
            IsRegistrationFormOpen = False
            fRegister = Nothing
            If ClientsPath.Length = 0 Then
                fClientsPath = New frmClientsPath(True)
                fClientsPath.StartPosition = FormStartPosition.CenterScreen
                fClientsPath.ShowDialog()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Locks the form into a waiting state and starts the time-service query at once; the result
    ''' appears in BGW_RunWorkerCompleted.
    ''' </summary>
    Private Sub frmRegister_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Λογισμικό χωρίς άδεια χρήσης"
        Me.lblInfo.Text = "Παρακαλούμε περιμένετε...."
        MachineID = ""
        WorkerStatus = WorkerStatuses.GetRemoteTimer
        ContinueTrial = False
        BGW.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Runs off the UI thread and reports only through Exc, RemoteTimer and Registration. An empty
    ''' Exc means success. The NOTIMERSERVICE: and MESSAGE: prefixes tell the completion handler
    ''' which text to show.
    ''' </summary>
    Private Sub BGW_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGW.DoWork
        Exc = ""
        Select Case WorkerStatus
            Case WorkerStatuses.GetRemoteTimer
                Try
                    RemoteTimer = Nothing
                    ' Stops the web request from waiting for a 100-Continue reply before it sends
                    ' the request body.
                    System.Net.ServicePointManager.Expect100Continue = False
                    TimerService = New UTimer.webtime
                    TimerService.Url = clsSettings.TimeServiceURL
                    RemoteTimer = TimerService.UseTimer(Licensing.GetFingerPrint, My.Application.Info.ProductName, TimerServicePSW)
                Catch ex As WebException
                    Exc = "NOTIMERSERVICE:Δεν ήταν δυνατή η σύνδεση με την υπηρεσία αδειοδότησης."
                Catch ex As Exception
                    Exc = ex.Message
                End Try
            Case WorkerStatuses.ValidateSN
                Try
                    System.Net.ServicePointManager.Expect100Continue = False
                    RegService = New URegist.regist
                    RegService.Url = clsSettings.RegistrationServiceURL
                    Registration = ""

                    ' The readiness check comes before registration. Its failure is thrown with a
                    ' MESSAGE: prefix, which the general catch copies into Exc, so the text
                    ' reaches the user without the generic connection wording.
                    If RegService.IsServiceReady Then
                        Registration = RegService.RegisterNewApp(Trim(txtSN.Text), My.Application.Info.ProductName, Trim(txtEmail.Text), Licensing.GetFingerPrint, RegPSW)
                    Else
                        Throw New Exception("MESSAGE:" & "Λυπούμαστε! Η υπηρεσία αδειοδότησης δεν είναι διαθέσιμη αυτή τη στιγμή. Παρακαλούμε να προσπαθήσετε πάλι λίγο αργότερα.")
                    End If

                Catch ex As WebException
                    Exc = "Δεν ήταν δυνατή η σύνδεση με την υπηρεσία αδειοδότησης."
                Catch ex As Exception
                    Exc = ex.Message
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork. If Exc is empty, the job's own result is handled.
    ''' Otherwise the Exc prefix picks the error text.
    ''' </summary>
    Private Sub BGW_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW.RunWorkerCompleted
        If Exc.Length = 0 Then
            Select Case WorkerStatus
                Case WorkerStatuses.GetRemoteTimer
                    WorkerStatus = WorkerStatuses.Idle
                    Try
                        If RemoteTimer IsNot Nothing Then

                            ' Rows(0) throws when the table is empty; the catch below turns that
                            ' into a message box.
                            Dim Drow As DataRow = RemoteTimer.Tables("tblTimer").Rows(0)
                            Dim LaunchDate As Date = Nothing
                            Dim SysDate As Date = Nothing
                            Dim Diff As Integer = 0

                            ' Both times are Windows file times, which Date.FromFileTime converts
                            ' to local dates.
                            Dim LaunchTime As Long = CLng(Drow("DateLaunched"))
                            Dim SysTime As Long = Drow("SysTime")
                            Dim Message As String = Drow("Message")

                            If Message.Length = 0 Then

                                LaunchDate = Date.FromFileTime(LaunchTime)
                                SysDate = Date.FromFileTime(CLng(SysTime))
                                ' DateDiff with Day counts the calendar-day boundaries crossed. If
                                ' TrialDays were 30 and 12 days had passed, DaysRem would be 18.
                                ' After 45 days it would be -15, which the next check clamps to 0.
                                Diff = DateDiff(DateInterval.Day, LaunchDate, SysDate)
                                DaysRem = clsSettings.TrialDays - Diff
                                If DaysRem < 0 Then
                                    DaysRem = 0
                                End If

                                Licensing.TrialDaysRem = DaysRem

                                Me.txtEmail.Enabled = True
                                Me.txtSN.Enabled = True
                                ' Activation stays disabled until the text-change handlers see a
                                ' 32-character serial and a valid email.
                                Me.lnkRegister.Enabled = False

                                If DaysRem > 0 Then
                                    Me.lnkBuyNow.Visible = True
                                    Me.lnkTrial.Enabled = True
                                    Me.lblInfo.Text = "Το πρόγραμμα αυτό δεν έχει ενεργοποιηθεί. Εάν έχετε λάβει κωδικό ενεργοποίησης, παρακαλούμε να συμπληρώσετε τα ποιο κάτω πεδία και να κάνετε κλικ στο σύνδεσμο ""Ενεργοποίηση"". Εάν θέλετε να αγοράσετε μία άδεια χρήσης, παρακαλούμε να κάνετε κλικ στο σύνδεσμο ""Αγορά άδειας χρήσης"". Εάν θέλετε να συνεχίσετε τη δοκιμαστική λειτουργία, παρακαλούμε να κάνετε κλικ στο σύνδεσμο ""Να συνεχιστεί η δοκιμαστική λειτουργία."""
                                Else
                                    Me.lnkTrial.Enabled = False
                                    Me.lnkBuyNow.Visible = True
                                    Me.lblInfo.Text = "Το πρόγραμμα αυτό δεν έχει ενεργοποιηθεί ενώ ο χρόνος δοκιμαστικής λειτουργίας έχει τελειώσει. Εάν θέλετε να αγοράσετε μία άδεια χρήσης, παρακαλούμε να κάνετε κλικ στο σύνδεσμο ""Αγορά άδειας χρήσης"". Εάν έχετε λάβει κωδικό ενεργοποίησης, παρακαλούμε να συμπληρώσετε τα ποιο κάτω πεδία και να κάνετε κλικ στο σύνδεσμο ""Ενεργοποίηση""."
                                End If

                                Me.lblREM.Text = "Υπόλοιπο: " & CType(CInt(DaysRem), String) & " μέρες"

                                ' If the fingerprint cannot be read, the error is ignored and the
                                ' machine ID controls stay hidden.
                                Try
                                    MachineID = Licensing.GetFingerPrint
                                    txtMachineID.Text = MachineID
                                    txtMachineID.Visible = True
                                    lblMachineID.Visible = True
                                Catch ex As Exception

                                End Try

                            Else
                                ' Only messages that start with ERROR: change the form; any other
                                ' non-empty message leaves it as it is.
                                If Message.IndexOf("ERROR:") = 0 Then
                                    Me.lblInfo.Text = "Η σύνδεση με την υπηρεσίας αδειοδότησης απέτυχε. ΣΦΑΛΜΑ: " & Message.Replace("ERROR:", "")
                                    ResetFieldStates()
                                End If
                            End If

                        Else
                            Me.lblInfo.Text = "Η σύνδεση με την υπηρεσίας αδειοδότησης απέτυχε. Βεβαιωθείτε ότι έχετε σύνδεση με το διαδίκτυο και δοκιμάστε πάλι λίγο αργότερα."
                            ResetFieldStates()
                        End If

                    Catch ex As Exception
                        Exc = ex.Message
                    End Try

                    ' In this branch, Exc is set only by the catch above, so the box appears only
                    ' when reading the result failed.
                    If Exc.Length > 0 Then
                        MsgBox(Exc, MsgBoxStyle.Critical, "ΣΦΑΛΜΑ")
                    End If

                Case WorkerStatuses.ValidateSN
                    WorkerStatus = WorkerStatuses.Idle
                    Try
                        ' The service reply is matched exactly against SUCCESS and FAILED, or by
                        ' an ERROR: prefix. Any other reply changes nothing on the form.
                        If Registration = "SUCCESS" Then
                            ' The licence is saved first. Then the globals are updated;
                            ' IsRegistered makes the next close take the continue path instead of
                            ' ending the program.
                            Licensing.RegisterApplication(Trim(txtSN.Text), Trim(txtEmail.Text))
                            Me.lblInfo.Text = "Η ενεργοποίηση ολοκληρώθηκε με επιτυχία."
                            Me.lblREM.Text = "ΕΝΕΡΓΟΠΟΙΗΜΕΝΟ"
                            Me.Text = "Λογισμικό με νόμιμη άδεια χρήσης"
                            Me.lblREM.ForeColor = Color.DarkGreen
                            IsRegistered = True
                            RegEmail = Trim(txtEmail.Text)
                            RegNumber = Trim(txtSN.Text)
                        ElseIf Registration = "FAILED" Then
                            Me.lblInfo.Text = "Η ενεργοποίηση απέτυχε. Δεν βρέθηκε πελάτης με το email που πληκτρολογήσατε. Πιθανόν να μην έχει ενεργοποιηθεί ο λογαριασμός σας μετά την εγγραφή σας."
                            ResetFieldStates()
                        ElseIf Registration.IndexOf("ERROR:") = 0 Then
                            Me.lblInfo.Text = "Η ενεργοποίηση απέτυχε. ΣΦΑΛΜΑ: " & Registration.Replace("ERROR:", "")
                            ResetFieldStates()
                        End If
                    Catch ex As Exception
                        Exc = ex.Message
                    End Try

                    ' A failure while handling the registration reply forces the program to close
                    ' when the form is closed.
                    If Exc.Length > 0 Then
                        ForceClose = True
                        Me.lblInfo.Text = "ΣΦΑΛΜΑ : " & Exc & "Βεβαιωθείτε ότι έχετε σύνδεση με το διαδίκτυο. Παρακαλούμε να κλείσετε αυτή τη φόρμα ώστε το πρόγραμμα να τερματιστεί. Προσπαθήσετε και πάλι λίγο αργότερα."
                        Me.lblInfo.ForeColor = Color.Maroon
                    End If

                Case Else
                    'Nothing to do here
            End Select

        Else
            ' Worker-side failure: the inputs are unlocked first, then the prefix picks the text.
            ' A MESSAGE: error keeps the form usable. A missing time service still offers
            ' activation and purchase, but closing will exit.
            ResetFieldStates()
            If Exc.IndexOf("MESSAGE:") = 0 Then
                Me.lblInfo.Text = Exc.Replace("MESSAGE:", "")
            ElseIf Exc.IndexOf("NOTIMERSERVICE:") = 0 Then
                Exc = Exc.Replace("NOTIMERSERVICE:", "")
                Me.lblInfo.Text = "ΣΦΑΛΜΑ : " & Exc & "Βεβαιωθείτε ότι έχετε σύνδεση με το διαδίκτυο. Παρακαλούμε να κλείσετε αυτή τη φόρμα ώστε το πρόγραμμα να τερματιστεί. Προσπαθήσετε και πάλι λίγο αργότερα." & vbCrLf & vbCrLf & "Εάν έχετε λάβει κωδικό ενεργοποίησης, παρακαλούμε να συμπληρώσετε τα ποιο κάτω πεδία και να κάνετε κλικ στο σύνδεσμο ""Ενεργοποίηση"". Εάν θέλετε να αγοράσετε μία άδεια χρήσης, παρακαλούμε να κάνετε κλικ στο σύνδεσμο ""Αγορά άδειας χρήσης""."
                Me.lnkBuyNow.Visible = True
                ForceClose = True
            Else
                ForceClose = True
                Me.lblInfo.Text = "ΣΦΑΛΜΑ : " & Exc & "Βεβαιωθείτε ότι έχετε σύνδεση με το διαδίκτυο. Παρακαλούμε να κλείσετε αυτή τη φόρμα ώστε το πρόγραμμα να τερματιστεί. Προσπαθήσετε και πάλι λίγο αργότερα."
                Me.lblInfo.ForeColor = Color.Maroon
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlocks the inputs after a failed or blocked attempt. VB's And evaluates both sides, so
    ''' CheckEmailAddress always runs; activation needs a 32-character trimmed serial plus a
    ''' non-empty, valid email.
    ''' </summary>
    Private Sub ResetFieldStates()
        Me.txtEmail.Enabled = True
        Me.txtSN.Enabled = True
        Me.lnkTrial.Enabled = (DaysRem > 0)
        Me.lnkRegister.Enabled = (Trim(Me.txtSN.Text).Length = 32 And CheckEmailAddress(Trim(Me.txtEmail.Text))) And Trim(Me.txtEmail.Text).Length > 0
    End Sub

    ''' <summary>
    ''' Disables every input and link before starting the worker, so the user cannot start a second
    ''' job while one is running; RunWorkerAsync throws if the worker is still busy.
    ''' </summary>
    Private Sub ActivateApplication()
        Me.lblInfo.Text = "Γίνεται αποστολή του κωδικού ενεργοποίησης και του email σας, στην υπηρεσία αδειοδότησης." & vbCrLf & vbCrLf & "Παρακαλούμε περιμένετε...."
        WorkerStatus = WorkerStatuses.ValidateSN
        ContinueTrial = False
        Me.lnkRegister.Enabled = False
        Me.lnkTrial.Enabled = False
        Me.txtEmail.Enabled = False
        Me.txtSN.Enabled = False
        BGW.RunWorkerAsync()
    End Sub

    Private Sub lnkRegister_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkRegister.LinkClicked
        If MsgBox("Έχετε επιλέξει την ενεργοποίηση του προγράμματος " & My.Application.Info.Title & "." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            ActivateApplication()
        End If
    End Sub

    ''' <summary>
    ''' Setting ContinueTrial before Close sends FormClosing down the path that keeps the program
    ''' running.
    ''' </summary>
    Private Sub lnkTrial_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkTrial.LinkClicked
        ContinueTrial = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same rule as txtSN_TextChanged; an empty trimmed email always disables activation.
    ''' </summary>
    Private Sub txtEmail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmail.TextChanged
        If Trim(txtEmail.Text).Length > 0 Then
            Me.lnkRegister.Enabled = (Trim(Me.txtSN.Text).Length = 32 And CheckEmailAddress(Trim(Me.txtEmail.Text)))
        Else
            Me.lnkRegister.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Checks the email field, not the serial, for emptiness, so typing a serial has no effect
    ''' until an email has been entered.
    ''' </summary>
    Private Sub txtSN_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSN.TextChanged
        If Trim(txtEmail.Text).Length > 0 Then
            Me.lnkRegister.Enabled = (Trim(Me.txtSN.Text).Length = 32 And CheckEmailAddress(Trim(Me.txtEmail.Text)))
        Else
            Me.lnkRegister.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the purchase address with the system's default handler.
    ''' </summary>
    Private Sub lnkBuyNow_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkBuyNow.LinkClicked
        System.Diagnostics.Process.Start(clsSettings.BuyNowURL)
    End Sub

End Class
