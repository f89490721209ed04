' Drives one window that edits either a member record or a friend record, the choice being fixed
' by IndexPurpose when the form is built. The constructor sets the title, then either clears the
' fields or loads the record through LoadMember or LoadFriend. Load attaches the form to the main
' MDI window and registers it in LoadedForms under "fMember" or "fFriend". FormClosing undoes this
' under the same key and clears the matching shared reference in myMod. LoadFriend fills controls
' from the shared dataset, connection and adapter in myMod, and reports any error after the
' connection is closed.
Imports System.IO

Partial Public Class frmMember
    Inherits System.Windows.Forms.Form

#Region "Form Members"
    Dim DefaultFormHeight As Integer = 390
    Dim RestFieldsTop As Integer = 6
    Dim MaxFormHeight As Integer = 650
#End Region

    ''' <summary>
    ''' Records this form as the active one before ButtonStates runs, so the main toolbar reflects
    ''' this window.
    ''' </summary>
    Private Sub frmMember_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        myMod.ActivatedForm = Me
        myMod.ButtonStates()
    End Sub

    ''' <summary>
    ''' IdMember defaults to 0 and is only read in the edit branches. Init runs after
    ''' InitializeComponent and before any load, because LoadFriend walks the items already present
    ''' in lstIncomes and the INT combo lists.
    ''' </summary>
    Sub New(ByVal FormState As myMod.FormStates, ByVal IndexPurpose As IndexPurposes, Optional ByVal IdMember As Integer = 0)
        mFormState = FormState
        mIdMember = IdMember
        mIndexPurpose = IndexPurpose
        InitializeComponent()
        Init()
        If mIndexPurpose = IndexPurposes.Members Then
            chkIsHonMember.Visible = True
            If mFormState = myMod.FormStates.CreateNew Then
                Me.Text = "Μητρώο μελών (νέα καταχώρηση)"
                ClearFields()
            Else
                Me.Text = "Μητρώο μελών (επεξεργασία)"
                LoadMember(mIdMember)
            End If
        Else
            chkIsHonMember.Visible = False
            If mFormState = myMod.FormStates.CreateNew Then
                Me.Text = "Κατάλογος φίλων (νέα καταχώρηση)"
                ClearFields()
            Else
                Me.Text = "Κατάλογος φίλων (επεξεργασία)"
                LoadFriend(mIdMember)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each branch closes the photo window of its own kind, then removes the form under the same
    ''' key Load used to add it, so the registry and myMod.fMember or myMod.fFriend stay in step.
    ''' </summary>
    Private Sub frmMember_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If mIndexPurpose = IndexPurposes.Members Then
            If myMod.fMemberPhoto IsNot Nothing Then myMod.fMemberPhoto.Close()
            myMod.RemoveForm("fMember")
            myMod.Deactivating()
            myMod.fMember = Nothing
        Else
            If myMod.fFriendPhoto IsNot Nothing Then myMod.fFriendPhoto.Close()
            myMod.RemoveForm("fFriend")
            myMod.Deactivating()
            myMod.fFriend = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+N and Ctrl+S act only while the matching button on the main form is enabled. The
    ''' shortcuts therefore obey the same enable rules as the toolbar.
    ''' </summary>
    Private Sub frmMember_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.Control = True AndAlso e.KeyCode = Keys.N Then
            If (myMod.fMain.btnNew.Enabled) Then CreateNew()
        ElseIf e.Control = True AndAlso e.KeyCode = Keys.S Then
            If (myMod.fMain.btnSave.Enabled) Then Save()
        End If
    End Sub
    ''' <summary>
    ''' The key added to LoadedForms must match the one passed to RemoveForm in FormClosing.
    ''' </summary>
    Private Sub frmMember_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MdiParent = myMod.fMain
        lblInfo.Text = "Τσεκάρετε μία ή περισσότερες εισφορές." & vbNewLine & "Κάνετε δεξί κλικ σε τσεκαρισμέη εισφορά για" _
        & " να ρυθμίσετε την ημερομηνία έναρξης και λήξης εφαρμογής."
        If mIndexPurpose = IndexPurposes.Members Then
            myMod.LoadedForms.Add(Me, "fMember")
        Else
            myMod.LoadedForms.Add(Me, "fFriend")
        End If
    End Sub
    'ΦΟΡΤΩΣΗ ΦΙΛΟΥ ΓΙΑ ΕΠΕΞΕΡΓΑΣΙΑ
    Sub LoadFriend(ByVal IdMember As Integer)
        ' IdMember overrides whatever id the form held. The form is forced into Edit state and the
        ' Friends purpose, whatever the constructor received.
        Dim Rows() As DataRow = Nothing, MemRow As DataRow = Nothing
        Dim ThisItem As ListViewItem = Nothing
        Dim DocumentInfo As System.IO.FileInfo = Nothing, SmallIcon As System.IO.DirectoryInfo = Nothing
        Dim ICO As System.Drawing.Icon = Nothing, ICOFile As String = ""

        ' Exc is cleared first because it is the only error signal checked after the Try block.
        myMod.Exc = ""
        mIdMember = IdMember
        mFormState = myMod.FormStates.Edit

        mIndexPurpose = IndexPurposes.Friends

        Try
            Dim INT001item, INT002item, INT003item As cComboItem
            ' IsPolulating stays True while controls are filled. It is reset both at the end of
            ' the Try and in Finally, so an exception cannot leave it set.
            IsPolulating = True
            IncomesChanged = False
            lstDocuments.Items.Clear()
            myMod.ClearDataset()
            myMod.adGen.SelectCommand = myMod.cmdTXT
            ' The connection is opened once so all three Fill calls share it. Finally closes it
            ' whether or not a query fails.
            myMod.Conn.Open()
            myMod.cmdTXT.CommandText = "SELECT * FROM tblFriends WHERE idMember=" & CStr(mIdMember)
            myMod.adGen.Fill(myMod.dsGen, "member")
            myMod.cmdTXT.CommandText = "SELECT idPrice,DateStart,DateEnd FROM FriendPrices WHERE idMember=" & CStr(mIdMember)
            myMod.adGen.Fill(myMod.dsGen, "memprices")
            MemberPrices = myMod.dsGen.Tables("memprices")
            myMod.cmdTXT.CommandText = "SELECT idDocument,Title,FileName FROM MembersDocuments WHERE forMember=0 AND idMember=" & CStr(mIdMember)
            myMod.adGen.Fill(myMod.dsGen, "memdocs")
            MemberDocuments = myMod.dsGen.Tables("memdocs")
            ' Rows(0) throws when no friend has this id. The Catch then turns it into the message
            ' shown below.
            SelMember = myMod.dsGen.Tables("member").Rows(0)

            ' Each income item's Tag holds an idPrice. Tag 7 gives the filter "idPrice=7". Exactly
            ' one match checks the item and writes its dates into columns 3 and 4. Zero or several
            ' matches leave it unchecked. A null date leaves that column's existing text
            ' untouched.
            For Each ThisItem In lstIncomes.Items
                Rows = MemberPrices.Select("idPrice=" & ThisItem.Tag)
                If Rows.Length = 1 Then 'The idPrice was found on table
                    ThisItem.Checked = True
                    If Not Rows(0).Item("DateStart") Is DBNull.Value Then
                        ThisItem.SubItems(3).Text = CDate(Rows(0).Item("DateStart")).ToString(myMod.FormatDateSimple)
                    End If
                    If Not Rows(0).Item("DateEnd") Is DBNull.Value Then
                        ThisItem.SubItems(4).Text = CDate(Rows(0).Item("DateEnd")).ToString(myMod.FormatDateSimple)
                    End If
                Else  'The idPrice was not found on table
                    ThisItem.Checked = False
                End If
            Next
            ' CStr and CBool throw on DBNull. A null in any of these columns ends the load in the
            ' Catch block, with only the controls before it filled.
            chkIsActive.Checked = CBool(SelMember("isActive"))
            txtAddress.Text = CStr(SelMember("Address"))
            txtDeactivateReason.Text = CStr(SelMember("DeactivateReason"))
            If Not SelMember("DateDeactivate") Is DBNull.Value Then
                txtDateDeactivate.Text = CDate(SelMember("DateDeactivate")).ToString(myMod.FormatDateSimple)
            End If
            ' The date goes through FormatDateSimple and is parsed back, so the picker receives
            ' only the parts that format keeps.
            DateInsert.Value = CDate(CDate(SelMember("DateInsert")).ToString(myMod.FormatDateSimple))
            txtEmail.Text = CStr(SelMember("Email"))
            txtFatherName.Text = CStr(SelMember("FatherName"))
            txtMotherName.Text = CStr(SelMember("MotherName"))
            txtFirstName.Text = CStr(SelMember("FirstName"))
            txtComments.Text = CStr(SelMember("Comments"))
            txtLastName.Text = CStr(SelMember("LastName"))
            txtPhone.Text = CStr(SelMember("Phone"))

            TXT001.Text = CStr(SelMember("TXT001"))
            TXT002.Text = CStr(SelMember("TXT002"))
            TXT003.Text = CStr(SelMember("TXT003"))
            TXT004.Text = CStr(SelMember("TXT004"))
            TXT005.Text = CStr(SelMember("TXT005"))
            TXT006.Text = CStr(SelMember("TXT006"))
            TXT007.Text = CStr(SelMember("TXT007"))
            TXT008.Text = CStr(SelMember("TXT008"))
            TXT009.Text = CStr(SelMember("TXT009"))
            TXT010.Text = CStr(SelMember("TXT010"))
            TXT011.Text = CStr(SelMember("TXT011"))
            TXT012.Text = CStr(SelMember("TXT012"))
            TXT013.Text = CStr(SelMember("TXT013"))
            TXT014.Text = CStr(SelMember("TXT014"))
            TXT015.Text = CStr(SelMember("TXT015"))
            TXT016.Text = CStr(SelMember("TXT016"))
            TXT017.Text = CStr(SelMember("TXT017"))
            TXT018.Text = CStr(SelMember("TXT018"))
            TXT019.Text = CStr(SelMember("TXT019"))
            TXT020.Text = CStr(SelMember("TXT020"))
            ' A value of 0 or less means no selection. Otherwise the combo is searched linearly
            ' for the item with that ID. If none matches, the current selection is left as it was.
            If SelMember("INT001") > 0 Then
                For Each INT001item In INT001.Items
                    If INT001item.ID = SelMember("INT001") Then
                        INT001.SelectedItem = INT001item
                        Exit For
                    End If
                Next
            End If
            If SelMember("INT002") > 0 Then
                For Each INT002item In INT002.Items
                    If INT002item.ID = SelMember("INT002") Then
                        INT002.SelectedItem = INT002item
                        Exit For
                    End If
                Next
            End If
            If SelMember("INT003") > 0 Then
                For Each INT003item In INT003.Items
                    If INT003item.ID = SelMember("INT003") Then
                        INT003.SelectedItem = INT003item
                        Exit For
                    End If
                Next
            End If
            ' The date pickers are set only for non-null values. A null keeps whatever value the
            ' picker already shows.
            If Not SelMember("DAT001") Is DBNull.Value Then DAT001.Value = CDate(SelMember("DAT001"))
            If Not SelMember("DAT002") Is DBNull.Value Then DAT002.Value = CDate(SelMember("DAT002"))
            If Not SelMember("DAT003") Is DBNull.Value Then DAT003.Value = CDate(SelMember("DAT003"))
            BOL001.Checked = CBool(SelMember("BOL001"))
            BOL002.Checked = CBool(SelMember("BOL002"))
            BOL003.Checked = CBool(SelMember("BOL003"))
            BOL004.Checked = CBool(SelMember("BOL004"))
            BOL005.Checked = CBool(SelMember("BOL005"))
            BOL006.Checked = CBool(SelMember("BOL006"))
            BOL007.Checked = CBool(SelMember("BOL007"))
            BOL008.Checked = CBool(SelMember("BOL008"))
            BOL009.Checked = CBool(SelMember("BOL009"))
            BOL010.Checked = CBool(SelMember("BOL010"))

            ' An open photo window is re-pointed to this friend and reloaded, so it cannot keep
            ' showing the previous record.
            If myMod.fFriendPhoto IsNot Nothing Then
                myMod.fFriendPhoto.MemberID = mIdMember
                myMod.fFriendPhoto.LoadPhoto()
            End If

            ' A document is listed only if its FileName is non-empty, the file exists under
            ' ClientDocumentsPath, and DocumentAllowed accepts its extension. Other rows are
            ' skipped silently.
            For Each MemRow In MemberDocuments.Rows 'Φόρτωμα εγγράφων μέλους
                If CStr(MemRow("FileName")).Length > 0 Then
                    If System.IO.File.Exists(myMod.ClientDocumentsPath & "\" & MemRow("FileName")) Then
                        DocumentInfo = New FileInfo(myMod.ClientDocumentsPath & "\" & MemRow("FileName"))
                        If myMod.DocumentAllowed(DocumentInfo.Extension) Then
                            ICOFile = DocumentInfo.FullName
                            If ICOFile.Length > 0 Then
                                ' Images are keyed by ICOFile, so each file's icon is added to
                                ' DocImages only once however often it is loaded.
                                If DocImages.Images.ContainsKey(ICOFile) = False Then
                                    ICO = System.Drawing.Icon.ExtractAssociatedIcon(ICOFile)
                                    DocImages.Images.Add(ICOFile, ICO)
                                End If
                                ThisItem = New ListViewItem(CStr(MemRow("Title")))
                                ' "HH" is the 24-hour clock, so 14:30 shows as 14:30.
                                ThisItem.SubItems.Add(DocumentInfo.LastWriteTime.ToString("dd/MM/yyyy HH:mm"))
                                ' The subitem Tag holds the full file path, while the item Tag
                                ' holds idDocument. Code that opens or deletes a document reads
                                ' one or the other.
                                ThisItem.SubItems.Item(1).Tag = myMod.ClientDocumentsPath & "\" & MemRow("FileName")
                                ThisItem.Tag = MemRow("idDocument")
                                Me.lstDocuments.Items.Add(ThisItem)
                                ' ImageKey is the full path, matching the key under which the icon
                                ' was stored in DocImages.
                                ThisItem.ImageKey = ICOFile
                            End If
                        End If
                    End If
                End If
            Next

            IsPolulating = False

        Catch ex As Exception
            myMod.Exc = ex.Message
        Finally
            IsPolulating = False
            myMod.Conn.Close()
            myMod.cmdSP.Parameters.Clear()
        End Try
        ' The error is logged and shown only after Finally has closed the connection. The message
        ' box therefore never appears while the shared connection is still open.
        If myMod.Exc.Length > 0 Then
            myMod.LogError(New StackTrace, Me.Name, myMod.Exc, "")
            MsgBox(myMod.Exc, MsgBoxStyle.Critical, myMod.MSGError)
        End If

    End Sub

End Class
