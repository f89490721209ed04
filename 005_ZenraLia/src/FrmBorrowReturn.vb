' Records the lending or the return of one book. On load, GetBook reads the book's state. If the
' book is out, it also reads the open borrow row and the member or friend who holds it, and locks
' the form into return mode. Otherwise the form stays in borrow mode until SetMember receives a
' person chosen in a member or friend index window opened from this form. Accepting checks the
' fields, asks for confirmation and sends book id, person id, person kind, direction, date and
' comment to one stored procedure. It then refreshes the books index and closes, with IsBorrowed,
' Member and IdMember carrying the state between these steps.
Imports VistaDB
Imports VistaDB.Provider

Public Class frmBorrowReturn

#Region "Fields"

    ''' <summary>
    ''' Id of the book this form works on, fixed by the constructor and used in every query and in
    ''' the save.
    ''' </summary>
    Private mIdBook As Integer
    ''' <summary>
    ''' Copied from the book row by GetBook. True puts the form in return mode, false in borrow
    ''' mode, and it picks which date and which confirmation text the save uses.
    ''' </summary>
    Private IsBorrowed As Boolean
    ''' <summary>
    ''' Person handed in by SetMember. Either radio change clears it, so in borrow mode it is only
    ''' non-null if a person was picked after the last radio switch.
    ''' </summary>
    Private Member As cMember
    Private IdMember As Integer
    Private mIndexPurpose As IndexPurposes

#End Region

#Region "Constructors"

    ''' <summary>
    ''' The id is stored before the designer builds the controls. Nothing reads it until Load calls
    ''' GetBook.
    ''' </summary>
    Public Sub New(ByVal IdBook As Integer)
        mIdBook = IdBook

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#End Region

#Region "Form Events"

    Private Sub frmBorrowReturn_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        '**** Set form as the active form
        ActivatedForm = Me
        ' Runs on every activation, so a return from an index window also refreshes the button
        ' states.
        ButtonStates()
    End Sub

    Private Sub frmBorrowReturn_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Unregisters the form under the same key Load used, then clears the global so later code
        ' sees no open instance.
        RemoveForm("fBorrowReturn")
        Deactivating()
        fBorrowReturn = Nothing
    End Sub

    Private Sub frmBorrowReturn_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Parenting and registration happen before GetBook, so a failure there still leaves the
        ' form listed and closable through FormClosing.
        MdiParent = fMain
        '***** Add Person in the lists
        LoadedForms.Add(Me, "fBorrowReturn")
        GetBook()

    End Sub

#End Region

#Region "Form Methods"

    ''' <summary>
    ''' Fills the form from three reads on the shared dataset. GetBook reads the book, then the open
    ''' borrow row if the book is out, then the person in tblMembers or tblFriends. Any failure,
    ''' such as a missing book making Rows(0) throw, lands in Exc and is logged and shown after the
    ''' connection closes.
    ''' </summary>
    Private Sub GetBook()
        Dim Rw As DataRow = Nothing
        Dim RwBorrow As DataRow = Nothing
        Dim RwMember As DataRow = Nothing

        Exc = ""
        Try
            adGen.SelectCommand = cmdTXT
            ' The dataset is shared, so old tables are cleared first. Otherwise the Fill calls
            ' below could add to earlier "book", "Borrows" or "Member" tables.
            ClearDataset()
            Conn.Open()
            cmdTXT.CommandText = "SELECT Title,isBorrowed,Publisher FROM tblBooks WHERE idBook=" & mIdBook
            adGen.Fill(dsGen, "book")
            Rw = dsGen.Tables("book").Rows(0)
            IsBorrowed = Rw("isBorrowed")
            lblInfo.Text = "Τίτλος: " & Rw("Title") & vbCrLf & "Εκδότης: " & Rw("Publisher")
            If CBool(Rw("isBorrowed")) Then
                '************ The book is borrowed, fill the fields of the borrow of this book.
                Me.Text = "Επιστροφή βιβλίου"
                ' Only a row with no return date counts as the current borrow.
                cmdTXT.CommandText = "SELECT * FROM BookBorrows WHERE DateReturned IS NULL AND idBook=" & mIdBook
                adGen.Fill(dsGen, "Borrows")
                DateBorrow.Enabled = False
                DateReturn.Enabled = True
                rdoForMember.Enabled = False
                rdoForFriend.Enabled = False
                txtComment.Enabled = False

                ' Exactly one open borrow is expected. With zero or several, the fields stay empty
                ' and Accept is disabled, so no return can be saved.
                If dsGen.Tables("Borrows").Rows.Count = 1 Then
                    RwBorrow = dsGen.Tables("Borrows").Rows(0)
                    DateBorrow.Value = RwBorrow("DateBorrowed")
                    txtComment.Text = RwBorrow("Comments")
                    ' A positive idMember means a member borrowed the book. Otherwise a positive
                    ' idFriend selects the friends table. If neither is positive, no name is
                    ' loaded and IdMember stays 0.
                    If RwBorrow("idMember") > 0 Then
                        ' Setting the radio fires its CheckedChanged handler, which blanks and
                        ' hides lblPerson. The label text is therefore written after this line,
                        ' and made visible at the end.
                        rdoForMember.Checked = True
                        IdMember = RwBorrow("idMember")
                        cmdTXT.CommandText = "SELECT idMember,FirstName,LastName,FatherName FROM tblMembers WHERE idMember=" & RwBorrow("idMember")
                        adGen.Fill(dsGen, "Member")
                        RwMember = dsGen.Tables("Member").Rows(0)
                        lblPerson.Text = "Μέλος: " & RwMember("idMember") & ", " & RwMember("FirstName") & " " & RwMember("LastName")
                        If CStr(RwMember("FatherName")).Length > 0 Then
                            lblPerson.Text &= vbCrLf & "Πατρώνυμο: " & RwMember("FatherName")
                        End If

                    ElseIf RwBorrow("idFriend") > 0 Then
                        rdoForFriend.Checked = True
                        IdMember = RwBorrow("idFriend")
                        cmdTXT.CommandText = "SELECT idMember,FirstName,LastName,FatherName FROM tblFriends WHERE idMember=" & RwBorrow("idFriend")
                        adGen.Fill(dsGen, "Member")
                        RwMember = dsGen.Tables("Member").Rows(0)
                        lblPerson.Text = "Φίλος: " & RwMember("idMember") & ", " & RwMember("FirstName") & " " & RwMember("LastName")
                        If CStr(RwMember("FatherName")).Length > 0 Then
                            lblPerson.Text &= vbCrLf & "Πατρώνυμο: " & RwMember("FatherName")
                        End If
                    End If
                    lblPerson.Visible = True
                    ' In return mode the person is fixed, so the picker button is hidden and the
                    ' label loses its hand cursor.
                    btnPerson.Visible = False
                    lblPerson.Cursor = Cursors.Default

                Else
                    btnAccept.Enabled = False
                End If

            Else
                DateReturn.Enabled = False
                Me.Text = "Δανεισμός βιβλίου"
                ' In borrow mode a member is the default person kind. This fires the radio
                ' handler, which shows the picker button with its member caption.
                rdoForMember.Checked = True
                btnPerson.TextAlign = ContentAlignment.MiddleCenter
                btnPerson.Text = "Επιλογή μέλους από το μητρώο μελών"
                btnPerson.Cursor = Cursors.Hand
            End If
        Catch ex As Exception
            Exc = ex.Message

        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()

        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Only borrow mode needs a check, and only that a person was chosen. Return mode always
    ''' passes, since the person comes from the stored borrow row. The message names member or
    ''' friend to match the selected radio.
    ''' </summary>
    Private Function FieldsValid() As Boolean
        Dim ErrMsg As String
        Dim RetVal As Boolean

        RetVal = True
        ErrMsg = ""

        If IsBorrowed = False AndAlso Member Is Nothing Then
            RetVal = False
            If rdoForMember.Checked Then
                ErrMsg = "Δεν επιλέξατε μέλος από το μητρώο μελών."
            Else
                ErrMsg = "Δεν επιλέξατε φίλο από τον κατάλογο φίλων."
            End If
        End If

        If RetVal = False Then
            MsgBox("Η ενέργεια ακυρώθηκε επειδή" & vbCrLf & ErrMsg, MsgBoxStyle.Exclamation, MSGActCancel)
        End If

        Return RetVal
    End Function

    ''' <summary>
    ''' Validates, confirms and sends one call to usp_BorrowReturnBook. The form closes only after
    ''' the call succeeds. On error the message is logged and shown and the form stays open for
    ''' another try.
    ''' </summary>
    Private Sub BorrowReturnBook()
        If FieldsValid() = False Then
            Exit Sub
        End If

        If IsBorrowed = True Then
            '******** Return the book
            If MsgBox("Πρόκειται να καταχωρήσετε την επιστροφή του επιλεγμένου βιβλίου." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        Else
            '********** Borrow the book
            If MsgBox("Πρόκειται να καταχωρήσετε το δανεισμό του επιλεγμένου βιβλίου." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        End If

        '********** VistaDB Parameters
        Dim par1 As New VistaDBParameter("@idBook", VistaDBType.Int, 4, 1)
        Dim par2 As New VistaDBParameter("@idMember", VistaDBType.Int, 4, 1)
        ' The same procedure serves both directions. @Borrow is derived from Not IsBorrowed, so an
        ' available book is sent as a borrow and a lent book as a return.
        Dim par3 As New VistaDBParameter("@Borrow", VistaDBType.Bit, 1, 1)
        Dim par4 As New VistaDBParameter("@isFormember", VistaDBType.Bit, 1, 1)
        Dim par5 As New VistaDBParameter("@Date", VistaDBType.SmallDateTime)
        Dim par6 As New VistaDBParameter("@Comments", VistaDBType.NVarChar, 100, 1)

        '********* Clear Previous info
        Exc = ""
        Try

            cmdSP.CommandText = "usp_BorrowReturnBook"

            cmdSP.Parameters.Add(par1)
            cmdSP.Parameters.Add(par2)
            cmdSP.Parameters.Add(par4)
            cmdSP.Parameters.Add(par3)
            cmdSP.Parameters.Add(par5)
            cmdSP.Parameters.Add(par6)

            par1.Value = mIdBook
            par2.Value = IdMember
            par4.Value = ToByte(rdoForMember.Checked)
            par3.Value = ToByte(Not IsBorrowed)
            ' A return sends the return-date picker's value, and a borrow sends the borrow-date
            ' picker's value. Each is formatted with FormatDateSimple.
            If IsBorrowed Then
                par5.Value = DateReturn.Value.ToString(FormatDateSimple)
            Else
                par5.Value = DateBorrow.Value.ToString(FormatDateSimple)
            End If
            par6.Value = Trim(txtComment.Text)

            Conn.Open()
            cmdSP.ExecuteNonQuery()

        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

        If IsBorrowed = True Then
            MsgBox("Η επιστροφή του βιβλίου ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
        Else
            MsgBox("Ο δανεισμός του βιβλίου ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
        End If
        ' The books index is refreshed only if it is open, so its row shows the book's new state.
        If Not fBooksIndex Is Nothing Then
            fBooksIndex.UpdateBook(mIdBook)
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Receives the chosen person and the kind of index it came from. The radio is set first
    ''' because its CheckedChanged handler clears Member and the label. Assigning Member afterwards
    ''' keeps the pick. With IndexPurposes.None, the radio and label text stay as they were, but the
    ''' person is still stored and the label shown.
    ''' </summary>
    Public Sub SetMember(ByVal LST As cMember, ByVal IndexPurpose As IndexPurposes)
        ' The radio follows the index window the person came from, so the flag matches the id.
        If IndexPurpose = IndexPurposes.Members Then
            rdoForMember.Checked = True
        ElseIf IndexPurpose = IndexPurposes.Friends Then
            rdoForFriend.Checked = True
        End If
        Member = LST
        mIndexPurpose = IndexPurpose
        If mIndexPurpose = IndexPurposes.Members Then
            lblPerson.Text = "Μέλος " & Member.IdMember & ": " & Member.LastName & " " & Member.FirstName
            If Member.FatherName.Length > 0 Then
                lblPerson.Text &= vbCrLf & "Όνομα πατέρα: " & Member.FatherName
            End If
        ElseIf mIndexPurpose = IndexPurposes.Friends Then
            lblPerson.Text = "Φίλος " & Member.IdMember & ": " & Member.LastName & " " & Member.FirstName
            If Member.FatherName.Length > 0 Then
                lblPerson.Text &= vbCrLf & "Όνομα πατέρα: " & Member.FatherName
            End If
        End If
        IdMember = LST.IdMember
        lblPerson.Visible = True
        btnPerson.Visible = False

    End Sub

#End Region

#Region "Control Events"

    ''' <summary>
    ''' Switching person kind discards any earlier pick, so a member id cannot be saved with the
    ''' friend flag or the other way round. The picker button comes back for a new choice.
    ''' </summary>
    Private Sub rdoForMember_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoForMember.CheckedChanged
        btnPerson.Text = "Επιλογή μέλους από το μητρώο μελών"
        Member = Nothing
        btnPerson.Visible = True
        lblPerson.Text = ""
        lblPerson.Visible = False
    End Sub

    Private Sub rdoForFriend_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoForFriend.CheckedChanged
        btnPerson.Text = "Επιλογή φίλου από τον κατάλογο φίλων"
        Member = Nothing
        btnPerson.Visible = True
        lblPerson.Text = ""
        lblPerson.Visible = False
    End Sub

    ''' <summary>
    ''' Opens or reuses one shared index window per person kind. A reused window gets this form as
    ''' its new Opener before being brought to the front, and a new one receives this form in its
    ''' constructor.
    ''' </summary>
    Private Sub btnPerson_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPerson.Click
        If rdoForMember.Checked Then
            If fMembersIndex Is Nothing Then
                fMembersIndex = New frmMembersIndex(frmMembersIndex.IndexPurposes.Members, Me)
                fMembersIndex.StartPosition = FormStartPosition.CenterScreen
                fMembersIndex.MdiParent = fMain
                fMembersIndex.Show()
            Else
                fMembersIndex.Opener = Me
                fMembersIndex.Activate()
            End If
        Else
            If fFriendsIndex Is Nothing Then
                fFriendsIndex = New frmMembersIndex(frmMembersIndex.IndexPurposes.Friends, Me)
                fFriendsIndex.StartPosition = FormStartPosition.CenterScreen
                fFriendsIndex.MdiParent = fMain
                fFriendsIndex.Show()
            Else
                fFriendsIndex.Opener = Me
                fFriendsIndex.Activate()
            End If
        End If

    End Sub

    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        BorrowReturnBook()
    End Sub

    Private Sub DateBorrow_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateBorrow.ValueChanged
        ' Borrow dates in the future are pulled back to today.
        If DateBorrow.Value > Date.Now Then
            DateBorrow.Value = Date.Now.ToString(FormatDateSimple)
        End If
    End Sub

    Private Sub DateReturn_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateReturn.ValueChanged
        ' A return date is clamped to today. Then, in return mode, a date before the borrow date
        ' is reset to today, as when a book borrowed on the 10th is given a return date of the
        ' 5th. Setting Value here raises this event again, and that pass finds no reason to change
        ' it.
        If DateReturn.Value > Date.Now Then
            DateReturn.Value = Date.Now.ToString(FormatDateSimple)
        End If
        If IsBorrowed = True AndAlso DateReturn.Value < DateBorrow.Value Then
            DateReturn.Value = Date.Now.ToString(FormatDateSimple)
        End If
    End Sub

    Private Sub lblPerson_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPerson.Click
        ' The label reopens the picker only in borrow mode. In return mode the person shown is the
        ' stored borrower and cannot be changed.
        If IsBorrowed = False Then
            If rdoForMember.Checked Then
                If fMembersIndex Is Nothing Then
                    fMembersIndex = New frmMembersIndex(frmMembersIndex.IndexPurposes.Members, Me)
                    fMembersIndex.StartPosition = FormStartPosition.CenterScreen
                    fMembersIndex.MdiParent = fMain
                    fMembersIndex.Show()
                Else
                    fMembersIndex.Opener = Me
                    fMembersIndex.Activate()
                End If
            Else
                If fFriendsIndex Is Nothing Then
                    fFriendsIndex = New frmMembersIndex(frmMembersIndex.IndexPurposes.Friends, Me)
                    fFriendsIndex.StartPosition = FormStartPosition.CenterScreen
                    fFriendsIndex.MdiParent = fMain
                    fFriendsIndex.Show()
                Else
                    fFriendsIndex.Opener = Me
                    fFriendsIndex.Activate()
                End If
            End If
        End If
    End Sub

#End Region

#Region "Enums"

    ''' <summary>
    ''' Kinds of person a picked entry can be. SetMember matches Members and Friends, and None
    ''' leaves the radio unchanged.
    ''' </summary>
    Public Enum IndexPurposes
        Members
        Friends
        None
    End Enum

#End Region

End Class
