Imports VistaDB.Provider

''' <summary>
''' Book of the lending library: the tblBooks fields, its authors and its tags (uBookMeta lists).
''' </summary>
Public Class frmBook
    ''' <summary>
    ''' Decides the confirmation text in Save and what Save leaves on the form afterwards.
    ''' ClearFields resets it to CreateNew and LoadBook sets it from its argument.
    ''' </summary>
    Private mFormState As FormStates
    Private mIdBook As Integer
    Private mGridRow As DataRow

    ''' <summary>
    ''' The three values are only stored here. frmBook_Load reads them once the form is loaded, to
    ''' choose between an empty form and LoadBook.
    ''' </summary>
    Public Sub New(ByVal FormState As FormStates, ByVal IdBook As Integer, ByVal GridRow As DataRow)
        MyBase.New()
        mFormState = FormState
        mIdBook = IdBook
        mGridRow = GridRow
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Each activation records this form in ActivatedForm and then calls ButtonStates, so the
    ''' shared toolbar is set for this window.
    ''' </summary>
    Private Sub frmBook_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Unregisters the key "fBook" that Load added to LoadedForms, and clears the shared fBook
    ''' reference so nothing keeps using a closed form.
    ''' </summary>
    Private Sub frmBook_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveForm("fBook")
        Deactivating()
        fBook = Nothing
    End Sub

    ''' <summary>
    ''' Ctrl+N and Ctrl+S act only while the matching main-window button is enabled. The keyboard
    ''' therefore obeys the same permission state as the toolbar.
    ''' </summary>
    Private Sub frmBook_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.Control AndAlso e.KeyCode = Keys.N Then
            If fMain.btnNew.Enabled Then CreateNew()
        ElseIf e.Control AndAlso e.KeyCode = Keys.S Then
            If fMain.btnSave.Enabled Then Save()
        End If
    End Sub

    Private Sub frmBook_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.MdiParent = fMain
        LoadedForms.Add(Me, "fBook")
        ' Lookups are read before a book is shown, so the author, tag and publisher controls hold
        ' their choices before LoadBook fills in the book's own values.
        GetLookupData()
        If mFormState = FormStates.CreateNew Then
            ClearFields()
        Else
            LoadBook(mFormState, mIdBook, mGridRow)
        End If
    End Sub

    ''' <summary>
    ''' Authors, tags and publishers offered in the combos (usp_GetBookLookups sets 0, 1, 2).
    ''' </summary>
    Private Sub GetLookupData()
        ' Errors follow one pattern: Exc is emptied, the Catch stores the message, and the report
        ' comes only after Finally has closed Conn. An empty Exc means success.
        Exc = ""
        Try
            ' dsGen is shared by the forms, so it is cleared first. Tables 0, 1 and 2 below are
            ' then the three sets of this procedure, in the order it returns them.
            ClearDataset()
            cmdSP.CommandText = "usp_GetBookLookups"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            adGen.Fill(dsGen)
            metAuthors.SetComboData(dsGen.Tables(0))
            metTags.SetComboData(dsGen.Tables(1))
            cboPublisher.Items.Clear()
            ' The publisher combo keeps only the Label text of each row. A publisher is saved as
            ' free text, not as an id.
            For Each row As DataRow In dsGen.Tables(2).Rows
                cboPublisher.Items.Add(row("Label"))
            Next
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            ' cmdSP is shared, so its parameters are cleared even on failure. The next caller then
            ' starts with an empty collection.
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Besides emptying the controls, this puts the form back in CreateNew with id 0. The next Save
    ''' therefore inserts a new book.
    ''' </summary>
    Private Sub ClearFields()
        mFormState = FormStates.CreateNew
        mIdBook = 0
        mGridRow = Nothing
        Me.Text = "Βιβλίο (νέα εγγραφή)"
        txtTitle.Text = ""
        cboPublisher.Text = ""
        DatePublished.Value = Date.Now
        txtISBN.Text = ""
        txtComments.Text = ""
        chkIsActive.Checked = True
        lblBorrowed.Text = ""
        metAuthors.ClearListItems()
        metTags.ClearListItems()
        txtTitle.Focus()
    End Sub

    Public Sub CreateNew()
        ClearFields()
    End Sub

    Public Sub LoadBook(ByVal FormState As FormStates, ByVal IdBook As Integer, ByVal GridRow As DataRow)
        Dim Book As DataRow = Nothing
        ' The parameter is built before the Try. Its value is set only inside the Try, from the
        ' stored mIdBook.
        Dim paramID As New VistaDBParameter("@idBook", VistaDBType.Int, 4, 1)

        mFormState = FormState
        mIdBook = IdBook
        mGridRow = GridRow
        Me.Text = "Βιβλίο (επεξεργασία εγγραφής)"
        Exc = ""
        Try
            ClearDataset()
            paramID.Value = mIdBook
            cmdSP.CommandText = "usp_GetBook"
            cmdSP.Parameters.Add(paramID)
            adGen.SelectCommand = cmdSP
            Conn.Open()
            ' Three sets: the book, its authors and its tags (ID, Label).
            adGen.Fill(dsGen)
            ' If no row comes back for the id, Rows(0) throws. The Catch then reports the message
            ' and the fields keep their previous contents.
            Book = dsGen.Tables(0).Rows(0)
            txtTitle.Text = CStr(Book("Title"))
            cboPublisher.Text = CStr(Book("Publisher"))
            DatePublished.Value = CDate(Book("DatePublished"))
            txtISBN.Text = CStr(Book("ISBN"))
            txtComments.Text = CStr(Book("Comments"))
            chkIsActive.Checked = CBool(Book("isActive"))
            ' isBorrowed only decides whether the borrowed notice is shown. Nothing on the form is
            ' locked by it.
            If CBool(Book("isBorrowed")) Then
                lblBorrowed.Text = "Το βιβλίο είναι δανεισμένο."
            Else
                lblBorrowed.Text = ""
            End If
            metAuthors.SetListviewData(dsGen.Tables(1))
            metTags.SetListviewData(dsGen.Tables(2))
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' The title is the only required field. Publisher, ISBN and comments may be saved empty after
    ''' trimming.
    ''' </summary>
    Private Function FieldsValid() As Boolean
        If Trim(txtTitle.Text).Length = 0 Then
            MsgBox("Η ενέργεια ακυρώθηκε επειδή" & vbCrLf & "ο τίτλος είναι κενός.", MsgBoxStyle.Exclamation, MSGActCancel)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Flow: validate, confirm, save the book row, then rewrite its author and tag links on the
    ''' same open connection. After that the index window and lookups are refreshed.
    ''' </summary>
    Public Sub Save()
        Dim paramID As New VistaDBParameter("@idBook", VistaDBType.Int, 4, 1)
        Dim paramTitle As New VistaDBParameter("@Title", VistaDBType.NVarChar, 200, 1)
        Dim paramPublisher As New VistaDBParameter("@Publisher", VistaDBType.NVarChar, 100, 1)
        Dim paramDate As New VistaDBParameter("@DatePublished", VistaDBType.DateTime)
        Dim paramISBN As New VistaDBParameter("@ISBN", VistaDBType.NVarChar, 20, 1)
        Dim paramComments As New VistaDBParameter("@Comments", VistaDBType.NVarChar, 255, 1)
        Dim paramIsActive As New VistaDBParameter("@isActive", VistaDBType.Bit, 1, 1)
        ' Stays 0 if usp_SaveBook fails before returning. The refresh after the error check is
        ' then skipped by Exit Sub.
        Dim IdBook As Integer = 0

        If Not FieldsValid() Then Exit Sub
        If mFormState = FormStates.CreateNew Then
            If MsgBox("Πρόκειται να καταχωρήσετε ένα νέο βιβλίο." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        Else
            If MsgBox("Πρόκειται να τροποποιήσετε τα στοιχεία του βιβλίου." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        End If

        Exc = ""
        Try
            ' An id of 0 makes the procedure insert; it returns the book's id either way.
            paramID.Value = mIdBook
            paramTitle.Value = Trim(txtTitle.Text)
            paramPublisher.Value = Trim(cboPublisher.Text)
            paramDate.Value = DatePublished.Value
            paramISBN.Value = Trim(txtISBN.Text)
            paramComments.Value = Trim(txtComments.Text)
            paramIsActive.Value = ToByte(chkIsActive.Checked)
            cmdSP.CommandText = "usp_SaveBook"
            cmdSP.Parameters.AddRange(New VistaDBParameter() {paramID, paramTitle, paramPublisher, paramDate, paramISBN, paramComments, paramIsActive})
            Conn.Open()
            ' The scalar is the book's id, new or existing. The links below are written against
            ' this value, not against mIdBook.
            IdBook = CInt(cmdSP.ExecuteScalar)
            ' The book's parameters are removed before SaveMeta, which reuses cmdSP with its own
            ' parameters and command text.
            cmdSP.Parameters.Clear()
            ' Both calls rely on Conn still being open from the ExecuteScalar above. SaveMeta
            ' neither opens nor closes it.
            SaveMeta(IdBook, metAuthors, LookupUses.Authors, "BookAuthors", "idAuthor")
            SaveMeta(IdBook, metTags, LookupUses.Tags, "BookTags", "idTag")
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            cmdSP.Parameters.Clear()
            ' cmdTXT is cleared here as well. An exception inside SaveMeta skips SaveMeta's own
            ' clearing lines.
            cmdTXT.Parameters.Clear()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc)
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            Exit Sub
        End If

        ' The books index, when open, is told which id changed so it can refresh that book.
        If fBooksIndex IsNot Nothing Then fBooksIndex.UpdateBook(IdBook)
        ' New authors, tags and publishers are offered from now on.
        GetLookupData()
        ' A new book leaves an empty form for the next entry. An edited book stays on screen with
        ' its id kept.
        If mFormState = FormStates.CreateNew Then
            ClearFields()
        Else
            mIdBook = IdBook
        End If
        MsgBox("Η καταχώρηση του βιβλίου ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
    End Sub

    ''' <summary>
    ''' Rewrites the book's links of one list. Labels typed in the control (ID 0) become lookup
    ''' entries first. The connection is open and the caller clears the parameters.
    ''' </summary>
    Private Sub SaveMeta(ByVal IdBook As Integer, ByVal Meta As uBookMeta, ByVal LookupUse As LookupUses, ByVal LinkTable As String, ByVal LinkField As String)
        ' The label parameter is named @Title because that is the name usp_CreateLookupItem
        ' receives. LookupUse tells it which lookup list the new entry joins.
        Dim paramUse As New VistaDBParameter("@LookupUse", VistaDBType.Int, 4, 1)
        Dim paramLabel As New VistaDBParameter("@Title", VistaDBType.NVarChar, 100, 1)
        Dim paramBook As New VistaDBParameter("@idBook", VistaDBType.Int, 4, 1)
        Dim paramItem As New VistaDBParameter("@idItem", VistaDBType.Int, 4, 1)

        paramUse.Value = LookupUse
        paramBook.Value = IdBook
        cmdSP.CommandText = "usp_CreateLookupItem"
        ' cmdSP is prepared once. Each execution in the loop only changes the label value.
        cmdSP.Parameters.AddRange(New VistaDBParameter() {paramUse, paramLabel})
        cmdTXT.Parameters.Add(paramBook)
        ' All links of this list are deleted and then written again from the control. Items
        ' removed in the control therefore disappear from the link table.
        cmdTXT.CommandText = "DELETE FROM " & LinkTable & " WHERE idBook=@idBook"
        cmdTXT.ExecuteNonQuery()
        ' @idItem is added only after the DELETE has run, so that statement ran with @idBook
        ' alone.
        cmdTXT.Parameters.Add(paramItem)
        cmdTXT.CommandText = "INSERT INTO " & LinkTable & " (idBook," & LinkField & ") VALUES (@idBook,@idItem)"
        For Each Item As ListViewItem In Meta.Items
            ' Example: authors with Tags 5 and 0 ("New"). The procedure creates "New" and returns,
            ' say, 12, and the rows (book, 5) and (book, 12) are inserted. Tag becomes 12, so
            ' saving again does not create "New" a second time.
            If CInt(Item.Tag) = 0 Then
                paramLabel.Value = Item.Text
                Item.Tag = CInt(cmdSP.ExecuteScalar)
            End If
            paramItem.Value = Item.Tag
            cmdTXT.ExecuteNonQuery()
        Next
        ' Cleared here so the second SaveMeta call can add parameters with the same names to both
        ' commands.
        cmdSP.Parameters.Clear()
        cmdTXT.Parameters.Clear()
    End Sub
End Class
