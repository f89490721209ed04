' Shows the locally stored event log in a list view, where the user can delete selected entries or
' upload the unsent ones to a support service. The log lives in an XML file, with its schema
' embedded, in the application data folder. LoadErrors reads that file into DSERR and fills the
' list. DeleteEntries removes rows from DSERR and rewrites the file. SendErrorLog reads its own
' fresh copy of the file and calls LoadErrors afterwards to refresh the list. Each worker method
' clears the shared Exc string first and checks it after its Try block to decide whether to report
' an error.
Imports System.IO
Imports Globals

Public Class frmErrorLog
    ''' <summary>
    ''' Holds the log as last read by LoadErrors. DeleteEntries finds rows here by the idError
    ''' stored in each list item's Tag, so it must be filled before any delete.
    ''' </summary>
    Private DSERR As DataSet
    ''' <summary>
    ''' Keeps the column from the previous sort. It is handed to SortListItems and replaced by
    ''' whatever that returns.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader

    Private Sub frmErrorLog_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmErrorLog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Undoes what Load set up: the menu entry is enabled again, the form leaves the
        ' loaded-forms registry and the global reference is cleared.
        fMain.mnuErrorLog.Enabled = True
        RemoveForm("fErrorLog")
        Deactivating()
        fErrorLog = Nothing
    End Sub

    Private Sub frmErrorLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Διαχείριση καταγραφής συμβάντων"
        Me.MdiParent = fMain
        ' The menu entry stays disabled while this form is open, and FormClosing turns it back on.
        fMain.mnuErrorLog.Enabled = False
        LoadedForms.Add(Me, "fErrorLog")
        ' Init creates the four columns before LoadErrors adds items with a text and three
        ' subitems each.
        Init()
        LoadErrors()
    End Sub
    Private Sub DeleteEntries()
        If MsgBox("Έχετε επιλέξει τη διαγραφή των επιλεγμένων συμβάντων." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        Dim itm As ListViewItem = Nothing
        Dim dr() As DataRow = Nothing
        Exc = ""
        Try
            For Each itm In lstItems.SelectedItems
                ' Each list item's Tag holds the idError of its row. Only an exact single match is
                ' removed, so an item whose filter finds no row or several rows is left in place.
                dr = DSERR.Tables("tblErrors").Select("idError=" & itm.Tag)
                If dr.Length = 1 Then
                    DSERR.Tables("tblErrors").Rows.Remove(dr(0))
                    lstItems.Items.Remove(itm)
                End If
            Next
            ' The file is written once after the loop, with its schema, so the ReadSchema mode
            ' used in LoadErrors can read it back.
            DSERR.WriteXml(clsSettings.AppDataPath & "\ErrorLog.xsd", XmlWriteMode.WriteSchema)
            Me.Text = "Διαχείριση καταγραφής συμβάντων (Πλήθος: " & DSERR.Tables("tblErrors").Rows.Count & ")"
            ' The send link stays enabled only while some remaining row has ErrorSent false.
            lnkSendErrors.Enabled = DSERR.Tables("tblErrors").Select("ErrorSent=false").Length > 0
        Catch ex As Exception
            Exc = ex.Message
        End Try
        ' A non-empty Exc means the Try failed part-way. The list may already have lost items even
        ' though the file was not rewritten.
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, LoggedUser.Fullname)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
    Private Sub Init()
        lstItems.View = View.Details
        lstItems.FullRowSelect = True
        lstItems.HideSelection = False
        lstItems.MultiSelect = True
        lstItems.GridLines = True
        lstItems.Columns.Add("Ημερομηνία", 120, HorizontalAlignment.Left)
        lstItems.Columns.Add("Βαθμίδα", 180, HorizontalAlignment.Left)
        lstItems.Columns.Add("Μέθοδος", 180, HorizontalAlignment.Left)
        lstItems.Columns.Add("Μήνυμα", 300, HorizontalAlignment.Left)
        lnkSendErrors.Enabled = False
    End Sub

    Private Sub LoadErrors()
        Dim drv As DataRowView = Nothing
        Dim lstX As ListViewItem = Nothing
        Dim dv As DataView = Nothing
        Dim bUnSent As Boolean = False
        Exc = ""
        Try
            DSERR = New dsErrors()
            lstItems.Items.Clear()
            ' On first use an empty file is written from the typed dataset, so the ReadXml call
            ' that follows has something to read.
            If Not File.Exists(clsSettings.AppDataPath & "\ErrorLog.xsd") Then
                DSERR.WriteXml(clsSettings.AppDataPath & "\ErrorLog.xsd", XmlWriteMode.WriteSchema)
            End If
            DSERR.ReadXml(clsSettings.AppDataPath & "\ErrorLog.xsd", XmlReadMode.ReadSchema)
            dv = New DataView(DSERR.Tables("tblErrors"))
            ' DateCreated holds a file-time count, so the descending numeric sort lists the newest
            ' entries first. FromFileTime then turns that count into local time for display.
            dv.Sort = "DateCreated DESC"
            For Each drv In dv
                lstX = lstItems.Items.Add(Date.FromFileTime(CLng(drv("DateCreated"))).ToString("dd/MM/yyyy HH:mm"))
                lstX.SubItems.Add(drv("Module"))
                lstX.SubItems.Add(drv("Method"))
                lstX.SubItems.Add(drv("MSG"))
                lstX.Tag = drv("idError")
                ' Sent rows show in dark green and unsent rows in maroon. A single unsent row is
                ' enough to enable the send link.
                If CBool(drv("ErrorSent")) Then
                    lstX.ForeColor = Color.DarkGreen
                Else
                    lstX.ForeColor = Color.Maroon
                    bUnSent = True
                End If
            Next
            lnkSendErrors.Enabled = bUnSent
            Me.Text = "Διαχείριση καταγραφής συμβάντων (Πλήθος: " & DSERR.Tables("tblErrors").Rows.Count & ")"
        Catch ex As Exception
            Exc = ex.Message
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, LoggedUser.Fullname)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
    Private Sub SendErrorLog()
        Dim DSE As DataSet = Nothing
        Dim DSEN As DataSet = Nothing
        Dim bSent As Boolean
        Dim dr() As DataRow = Nothing
        Dim drX As DataRow = Nothing
        Dim drNew As DataRow = Nothing
        bSent = False
        Exc = ""
        Try
            DSE = New dsErrors()
            ' DSEN receives copies of only the unsent rows, carrying just MSG, Module, Method and
            ' DateCreated. idError and ErrorSent are not copied.
            DSEN = New dsErrors()
            If Not File.Exists(clsSettings.AppDataPath & "\ErrorLog.xsd") Then
                DSE.WriteXml(clsSettings.AppDataPath & "\ErrorLog.xsd", XmlWriteMode.WriteSchema)
            End If
            DSE.ReadXml(clsSettings.AppDataPath & "\ErrorLog.xsd", XmlReadMode.ReadSchema)
            ' These rows are kept in dr so the same ones can be flagged as sent after the upload
            ' succeeds.
            dr = DSE.Tables("tblErrors").Select("ErrorSent=false")
            For Each drX In dr
                drNew = DSEN.Tables("tblErrors").NewRow
                drNew("MSG") = drX("MSG")
                drNew("Module") = drX("Module")
                drNew("Method") = drX("Method")
                drNew("DateCreated") = drX("DateCreated")
                DSEN.Tables("tblErrors").Rows.Add(drNew)
            Next
            bSent = LOGSrvc.ResendNewErrors(Organization.Title, Organization.Phone, Organization.AFM, Licensing.GetFingerPrint(), DSEN, My.Application.Info.AssemblyName, My.Application.Info.Version.ToString, ErrLogPSWD)
            ' Rows are flagged and the file rewritten only when the service returns True.
            ' Otherwise the file is untouched and the rows stay unsent for a later retry.
            If bSent Then
                For Each drX In dr
                    drX("ErrorSent") = True
                Next
                DSE.WriteXml(clsSettings.AppDataPath & "\ErrorLog.xsd", XmlWriteMode.WriteSchema)
            End If
        Catch ex As Exception
            Exc = ex.Message
        End Try
        ' The success message needs both no exception and a True result from the service. Any
        ' other outcome shows the failure message, and this method does not pass it to LogError.
        If Exc.Length = 0 AndAlso bSent Then
            LoadErrors()
            MsgBox("Τα μή απεσταλμένα συμβάντα στάλθηκαν με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
        Else
            MsgBox("Συνέβη σφάλμα κατά την αποστολή συμβάντων στην υπηρεσία υποστήριξης.", MsgBoxStyle.Exclamation, "ΣΦΑΛΜΑ")
        End If

    End Sub

    Private Sub lstItems_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstItems.ColumnClick
        m_SortingColumn = SortListItems(lstItems, m_SortingColumn, e)
    End Sub

    Private Sub lstItems_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lstItems.ItemSelectionChanged
        ' The delete link follows the selection, so it is disabled whenever nothing is selected.
        lnkDelete.Enabled = lstItems.SelectedItems.Count > 0
    End Sub

    Private Sub lstItems_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstItems.KeyUp
        Dim itm As ListViewItem
        ' Ctrl+A selects every item. The Delete key acts only when something is selected, and
        ' DeleteEntries still asks for confirmation.
        If e.Control AndAlso e.KeyCode = Keys.A Then
            For Each itm In lstItems.Items
                itm.Selected = True
            Next
        ElseIf e.KeyCode = Keys.Delete AndAlso lstItems.SelectedItems.Count > 0 Then
            DeleteEntries()
        End If
    End Sub

    Private Sub lnkSendErrors_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSendErrors.LinkClicked
        If MsgBox("Έχετε επιλέξει την αποστολή όλων των μη ασπεσταλμένων συμβάντων στην υπηρεσία υποστήριξης." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            SendErrorLog()
        End If
    End Sub

    Private Sub lnkDelete_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDelete.LinkClicked
        ' This check keeps the confirmation prompt from appearing when nothing is selected.
        If lstItems.SelectedItems.Count > 0 Then DeleteEntries()
    End Sub

End Class
