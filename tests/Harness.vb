
''' <summary>
''' Drives the program in the test's process, behind the licence check: it does what the start does
''' after the check (the main window, whose constructor runs PrepareVars), makes data files and
''' connects to them the way the program does, answers message boxes and dialogs, and reads the screen.
''' </summary>
Public Module Harness
    ''' <summary>Texts of the message boxes shown since the last Reset.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>Exceptions that reached the program's message loop since the last Reset.</summary>
    Public ReadOnly Errors As New List(Of String)
    Private ReadOnly Answers As New Queue(Of DialogResult)
    Private ReadOnly Pending As New List(Of KeyValuePair(Of Type, Action(Of Form)))
    Private ReadOnly Seen As New HashSet(Of Form)
    Private WithEvents Ticker As Timer
    Private LastAFM As Integer = 10000000
    Private TestStarted As Date = Now
    ''' <summary>A test still running after this long has its modal dialogs closed, so that it fails instead of hanging.</summary>
    Const Watchdog As Integer = 180

    ''' <summary>The main window, made once per run as the program's start makes it.</summary>
    Public Sub StartProgram()
        If Ticker Is Nothing Then
            Ticker = New Timer With {.Interval = 50}
            Ticker.Start()
            AddHandler Application.ThreadException, Sub(Sender, E) Errors.Add(E.Exception.ToString())
        End If
        ' NUnit gives each test the runner's culture back; the program runs in the Greek one (frmMain_Load).
        GreekCulture()
        If fMain IsNot Nothing AndAlso Not fMain.IsDisposed Then Return
        fMain = New frmMain
        fMain.Show()
        Pump()
        ' What frmClientsPath does once the user has chosen the data folder.
        ClientsPath = Globals.clsSettings.AppDataPath & "\clients\"
        IO.Directory.CreateDirectory(ClientsPath)
        ClientsList = New dsClients
        CType(Field(fMain, "mnuConnect"), ToolStripMenuItem).Enabled = True
        CType(Field(fMain, "mnuFile"), ToolStripMenuItem).Enabled = True
    End Sub

    ''' <summary>Forgets the messages seen and the answers and handlers not used.</summary>
    Public Sub Reset()
        Messages.Clear()
        Errors.Clear()
        TestStarted = Now
        Answers.Clear()
        Pending.Clear()
    End Sub

    ''' <summary>Answers the next message boxes with these buttons (by default Yes, or OK).</summary>
    Public Sub Answer(ByVal ParamArray Results() As DialogResult)
        For Each R As DialogResult In Results
            Answers.Enqueue(R)
        Next
    End Sub

    ''' <summary>Runs Act once on the next form of type T that is shown (modal ones too).</summary>
    Public Sub WhenShown(Of T As Form)(ByVal Act As Action(Of T))
        Pending.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(F) Act(CType(F, T))))
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            If F.Modal AndAlso Now > TestStarted.AddSeconds(Watchdog) Then
                Errors.Add("Watchdog: closed the dialog left open: " & F.Text)
                F.DialogResult = DialogResult.Cancel
                Continue For
            End If
            If Not F.Visible OrElse Seen.Contains(F) Then Continue For
            If F.GetType().Name = "MessageBoxForm" Then
                Seen.Add(F)
                Messages.Add(CStr(Field(F, "msgbox_text")))
                Dim Buttons As MessageBoxButtons = CType(Field(F, "msgbox_buttons"), MessageBoxButtons)
                Dim Wanted As DialogResult = If(Answers.Count > 0, Answers.Dequeue(), If(Buttons = MessageBoxButtons.YesNo OrElse Buttons = MessageBoxButtons.YesNoCancel, DialogResult.Yes, DialogResult.OK))
                F.DialogResult = Wanted
            Else
                Dim Handler = Pending.FirstOrDefault(Function(P) P.Key Is F.GetType())
                If Handler.Value IsNot Nothing Then
                    Seen.Add(F)
                    Pending.Remove(Handler)
                    ' Run after this tick, so that the timer keeps answering the dialogs it opens.
                    F.BeginInvoke(Handler.Value, F)
                End If
            End If
        Next
    End Sub

    ''' <summary>Lets the program handle its events until Done holds (or fails the test after the time).</summary>
    Public Sub WaitFor(ByVal Done As Func(Of Boolean), Optional ByVal Seconds As Integer = 30, Optional ByVal What As String = "")
        Dim Deadline As Date = Now.AddSeconds(Seconds)
        While Not Done()
            If Now > Deadline OrElse Errors.Count > 0 Then Assert.Fail("Waiting for " & What & ". Messages: " & String.Join(" | ", Messages) & " Errors: " & String.Join(" | ", Errors))
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Handles pending events for a moment.</summary>
    Public Sub Pump(Optional ByVal Milliseconds As Integer = 200)
        Dim Until As Date = Now.AddMilliseconds(Milliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < Until
    End Sub

    ''' <summary>A field, property or control of an object by name, public or not.</summary>
    Public Function Field(ByVal Owner As Object, ByVal Name As String) As Object
        Dim T As Type = Owner.GetType()
        While T IsNot Nothing
            Dim F As FieldInfo = T.GetField(Name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
            If F IsNot Nothing Then Return F.GetValue(Owner)
            Dim P As PropertyInfo = T.GetProperty(Name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
            If P IsNot Nothing Then Return P.GetValue(Owner, Nothing)
            T = T.BaseType
        End While
        Throw New MissingMemberException(Owner.GetType().Name, Name)
    End Function

    ''' <summary>A control of a form by name.</summary>
    Public Function Ctl(Of T As Control)(ByVal Owner As Control, ByVal Name As String) As T
        Return CType(Field(Owner, Name), T)
    End Function

    ''' <summary>Runs a method of an object by name, public or not (what a click or double click runs).</summary>
    Public Function Invoke(ByVal Owner As Object, ByVal Name As String, ByVal ParamArray Args() As Object) As Object
        Return Owner.GetType().GetMethod(Name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).Invoke(Owner, Args)
    End Function

    ''' <summary>Clicks a menu item of the main window.</summary>
    Public Sub Menu(ByVal Name As String)
        CType(Field(fMain, Name), ToolStripItem).PerformClick()
        Pump()
    End Sub

    ''' <summary>A new valid Greek tax number (ΑΦΜ) for each call.</summary>
    Public Function NewAFM() As String
        LastAFM += 1
        Dim Digits As String = LastAFM.ToString("00000000")
        Dim Sum As Integer = 0
        For i As Integer = 0 To 7
            Sum += CInt(Digits.Substring(i, 1)) << (8 - i)
        Next
        Return Digits & ((Sum Mod 11) Mod 10).ToString()
    End Function

    ''' <summary>
    ''' Makes a data file from a built-in template as the user does: File → Σύνδεση, New, the details
    ''' and the template in frmNewDatabase, Save. Returns its ΑΦΜ.
    ''' </summary>
    Public Function NewDataFile(Optional ByVal Template As String = "dbdefault", Optional ByVal Title As String = "Σύλλογος Δοκιμής") As String
        Dim AFM As String = NewAFM()
        OpenClientsList()
        WhenShown(Of frmNewDatabase)(Sub(F)
                                         Ctl(Of TextBox)(F, "txtTitle").Text = Title
                                         Ctl(Of TextBox)(F, "txtAFM").Text = AFM
                                         Ctl(Of TextBox)(F, "txtDOY").Text = "Α' Αθηνών"
                                         Ctl(Of TextBox)(F, "txtAddress").Text = "Οδός Δοκιμής 1"
                                         Ctl(Of ListView)(F, "lstTemplates").Items.Cast(Of ListViewItem).First(Function(I) CStr(I.Tag) = Template).Selected = True
                                         Ctl(Of Button)(F, "btnSave").PerformClick()
                                     End Sub)
        ' The new-file dialog is modal: the handler above fills it in and saves.
        fClientsList.CreateNew()
        WaitFor(Function() IO.File.Exists(ClientsPath & AFM & ".vdb4") AndAlso fNewDatabase Is Nothing, 60, "new data file " & AFM)
        Return AFM
    End Function

    Public Sub OpenClientsList()
        ' Closing the list does not clear fClientsList (Connect does).
        If fClientsList IsNot Nothing AndAlso fClientsList.IsDisposed Then fClientsList = Nothing
        If fClientsList Is Nothing Then
            Menu("mnuConnect")
            WaitFor(Function() fClientsList IsNot Nothing AndAlso fClientsList.Visible, 10, "frmClientsList")
        End If
    End Sub

    ''' <summary>
    ''' Opens a data file as the user does (double click in the clients list: Connect), and picks the
    ''' first financial year in frmLogin when the file has one.
    ''' </summary>
    Public Sub Connect(ByVal AFM As String, Optional ByVal ChooseYear As Boolean = True)
        OpenClientsList()
        Dim Clients As ListView = Ctl(Of ListView)(fClientsList, "lstClients")
        Clients.Items.Cast(Of ListViewItem).First(Function(I) CStr(I.Tag) = AFM).Selected = True
        Pump()
        Invoke(fClientsList, "OpenClient")
        Pump()
        If ChooseYear AndAlso fLogin IsNot Nothing Then
            ' With no financial year yet, the user closes the dialog.
            If Ctl(Of ComboBox)(fLogin, "cboBudgetYear").Items.Count > 0 Then Ctl(Of Button)(fLogin, "btnEnter").PerformClick() Else fLogin.Close()
            WaitFor(Function() fLogin Is Nothing, 10, "frmLogin closing")
        End If
    End Sub

    ''' <summary>A plain query on the connected data file (to check what a job wrote).</summary>
    Public Function Query(ByVal Sql As String) As DataTable
        Dim Result As New DataTable
        Dim Command As New VistaDB.Provider.VistaDBCommand With {.Connection = Conn, .CommandText = Sql}
        Dim Adapter As New VistaDB.Provider.VistaDBDataAdapter With {.SelectCommand = Command}
        Dim DS As New DataSet
        Conn.Open()
        Try
            Adapter.Fill(DS)
        Finally
            Conn.Close()
        End Try
        Return DS.Tables(0)
    End Function

    ''' <summary>Runs a statement on the connected data file (what another job would have written).</summary>
    Public Sub Exec(ByVal Sql As String, ByVal ParamArray Values() As Object)
        Dim Command As New VistaDB.Provider.VistaDBCommand With {.Connection = Conn, .CommandText = Sql}
        For i As Integer = 0 To Values.Length - 1
            Command.Parameters.Add(New VistaDB.Provider.VistaDBParameter("@p" & i, Values(i)))
        Next
        Conn.Open()
        Try
            Command.ExecuteNonQuery()
        Finally
            Conn.Close()
        End Try
    End Sub

    ''' <summary>Closes the session as File → Αποσύνδεση does.</summary>
    Public Sub Disconnect()
        If fMain IsNot Nothing Then myMod.Disconnect()
        Pump()
    End Sub

    ''' <summary>Activates a child window and clicks a button of the main toolbar for it.</summary>
    Public Sub Toolbar(ByVal F As Form, ByVal Button As String)
        F.Activate()
        Pump()
        ActivatedForm = F
        Menu(Button)
    End Sub

    ''' <summary>Clicks an item of a form's right-click menu.</summary>
    Public Sub Click(ByVal F As Form, ByVal Item As String)
        CType(Field(F, Item), ToolStripMenuItem).PerformClick()
        Pump()
    End Sub

    ''' <summary>Answers the next file dialog (Mono's own dialog form) with this file.</summary>
    Public Sub ChooseFile(ByVal FileName As String)
        Dim T As New Timer With {.Interval = 50}
        Dim Ticks As Integer = 0
        AddHandler T.Tick, Sub()
                               Dim D As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(X) X.GetType().Name = "DialogForm" AndAlso X.Visible)
                               If D Is Nothing Then Return
                               ' Mono's dialog can deadlock when closed while it still reads the folder: it gets a second first.
                               Ticks += 1
                               If Ticks < 20 Then Return
                               T.Stop()
                               Dim Dialog As Object = Field(D, "owner")
                               CType(Field(Dialog, "fileNameComboBox"), ComboBox).Text = FileName
                               CType(Field(Dialog, "openSaveButton"), Button).PerformClick()
                           End Sub
        T.Start()
    End Sub

    ''' <summary>The text a report window's viewer shows.</summary>
    Public Function ReportText(ByVal F As Form, Optional ByVal Viewer As String = "VW1") As String
        Return Ctl(Of Control)(F, Viewer).Controls.OfType(Of TextBoxBase).First().Text
    End Function

    ''' <summary>A supplier entered through Διαχείριση → Καταλόγου → Συναλλασσομένων (once per title).</summary>
    Public Sub EnsureSupplier(ByVal Title As String)
        If CInt(Query("SELECT COUNT(*) FROM LookupSuppliers WHERE Title = '" & Title & "'").Rows(0)(0)) > 0 Then Return
        Menu("mnuSuppliers")
        WaitFor(Function() fSuppliers IsNot Nothing AndAlso fSuppliers.Visible, 10, "frmSuppliers")
        ActivatedForm = fSuppliers
        Menu("btnNew")
        WaitFor(Function() fSupplier IsNot Nothing AndAlso fSupplier.Visible, 10, "frmSupplier")
        Ctl(Of TextBox)(fSupplier, "txtTitle").Text = Title
        Ctl(Of ComboBox)(fSupplier, "cboCategory").Text = "Ηλεκτρολόγος"
        Ctl(Of TextBox)(fSupplier, "txtAddress").Text = "Οδός 3"
        Ctl(Of TextBox)(fSupplier, "txtAFM").Text = NewAFM()
        fSupplier.Save()
        fSupplier.Close()
        fSuppliers.Close()
        Pump()
    End Sub
End Module
