' Shows and manages the photo of one member or one friend, depending on the IndexPurpose given to
' the constructor. The constructor registers the form in LoadedForms, places it beside the owning
' form, and builds the NoImage placeholder. On Load, LoadPhoto looks for a jpg named after
' IdMember under ClientPhotosPath and shows it scaled, or shows the placeholder. The insert link
' only previews a chosen file and records its path in LoadedFile, while the remove link deletes
' the stored file and reloads. Closing undoes the registration and clears the matching global form
' reference.
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.IO
Imports Globals
Imports HtmlRichTextBox.MiscFunctions
Imports System.Web
Imports ImageRes

Public Class frmMemberPhoto

    Private IdMember As Integer
    Private PhotoFile As String
    Private LoadedFile As String
    Private NoImage As Image
    ''' <summary>
    ''' Fixed at construction, it picks the file prefix (mem_ or frn_), the titles, the LoadedForms
    ''' key and the owning form.
    ''' </summary>
    Private mIndexPurpose As IndexPurposes

    Public Enum IndexPurposes As Integer
        Members = 0
        Friends = 1
    End Enum

    ''' <summary>
    ''' Set this before the form loads, because Load calls LoadPhoto, which builds the file name
    ''' from IdMember.
    ''' </summary>
    Public Property MemberID() As Integer
        Get
            Return IdMember
        End Get
        Set(ByVal value As Integer)
            IdMember = value
            ' This is only provisional, since LoadPhoto resets the link from whether the file
            ' actually exists.
            lnkRemovePhoto.Enabled = IdMember > 0
        End Set
    End Property

    Public ReadOnly Property getLoadedFile As String
        Get
            Return LoadedFile
        End Get
    End Property

    Public Sub New(ByVal IndexPurpose As IndexPurposes)

        ' This call is required by the Windows Form Designer.
        mIndexPurpose = IndexPurpose
        InitializeComponent()

        Me.MdiParent = fMain
        Me.TopMost = True

        OpenFile.Filter = "Αρχείο εικόνας jpg|*.jpg"

        lnkInsertPhoto.Enabled = LoggedUser.IsAdmin Or LoggedUser.EditData

        If mIndexPurpose = IndexPurposes.Members Then
            LoadedForms.Add(Me, "fMemberPhoto", , )
            OpenFile.Title = "Άνοιγμα αρχείου φωτογραφίας μέλους"
            ' Puts the form 5 scaled pixels to the right of the member form, aligned with its top.
            Me.Left = CInt(fMember.Left + fMember.Width + 5 * DPIFactor)
            Me.Top = fMember.Top
        Else
            LoadedForms.Add(Me, "fFriendPhoto", , )
            OpenFile.Title = "Άνοιγμα αρχείου φωτογραφίας φίλου"
            Me.Left = CInt(fFriend.Left + fFriend.Width + 5 * DPIFactor)
            Me.Top = fFriend.Top
        End If

        ' Scaled once here and reused by every LoadPhoto call that finds no file.
        NoImage = ResizedImage()

    End Sub

    Private Sub frmMemberPhoto_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If mIndexPurpose = IndexPurposes.Members Then
            RemoveForm("fMemberPhoto")
            Deactivating()
            fMemberPhoto = Nothing
        Else
            RemoveForm("fFriendPhoto")
            Deactivating()
            fFriendPhoto = Nothing
        End If
    End Sub

    Private Sub frmMemberPhoto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If mIndexPurpose = IndexPurposes.Members Then
            Me.Text = "Φωτογραφία μέλους"
        Else
            Me.Text = "Φωτογραφία φίλου"
        End If
        lblInfo.Text = "Διαστάσεις: 200 Χ 200 pixel" & vbNewLine & "Τύπος αρχείου: jpg"
        LoadPhoto()
    End Sub

    ''' <summary>
    ''' Stretches the stored no-photo image to exactly the picture box size. On failure it returns
    ''' Nothing, or a blank bitmap if drawing failed after it was created, with the error swallowed.
    ''' </summary>
    Private Function ResizedImage() As Image

        Dim bmLarge As Image = Nothing
        Dim NImage As Image = Nothing

        Try
            NImage = clsImages.NoMemberImage
            bmLarge = New Bitmap(memPhoto.Width, memPhoto.Height)
            Using g As Graphics = Graphics.FromImage(bmLarge)

                g.InterpolationMode = InterpolationMode.HighQualityBicubic

                g.DrawImage(NImage, 0, 0, memPhoto.Width, memPhoto.Height)

            End Using

        Catch ex As Exception

        End Try

        Return bmLarge

    End Function

    ''' <summary>
    ''' Scales by the ratio of the picture box to the 200-pixel design size, not by fitting the box.
    ''' With a 150x150 box, a 400x300 photo becomes 300x225 and is drawn from the top-left corner.
    ''' Errors are swallowed, so the previous image stays visible.
    ''' </summary>
    Private Sub ResizedImage(PhotoFile As String)

        Dim bmLarge As Image = Nothing
        Dim NImage As Image = Nothing
        Dim g As Graphics = Nothing

        Dim NewWidth As Integer
        Dim NewHeight As Integer

        Try
            NImage = Image.FromStream(New MemoryStream(File.ReadAllBytes(PhotoFile)))

            NewWidth = CInt(NImage.Width * memPhoto.Width / 200)
            NewHeight = CInt(NImage.Height * memPhoto.Height / 200)

            bmLarge = New Bitmap(NewWidth, NewHeight)
            g = Graphics.FromImage(bmLarge)

            g.InterpolationMode = InterpolationMode.HighQualityBicubic

            g.DrawImage(NImage, 0, 0, NewWidth, NewHeight)
            memPhoto.Image = bmLarge
            g.Dispose()
            g = Nothing
            ' The image is read from a copy in memory (GDI+ on Mono cannot open the backslash path), so the file stays unlocked. Only the copied bitmap stays in
            ' the picture box, so the file can later be deleted or replaced.
            NImage.Dispose()

        Catch ex As Exception

        Finally
            If g IsNot Nothing Then g.Dispose()
            If NImage IsNot Nothing Then NImage.Dispose()
        End Try

    End Sub

    Public Sub LoadPhoto()

        Try
            lnkRemovePhoto.Enabled = False
            ' Clears any file picked earlier with the insert link, so after a reload getLoadedFile
            ' reports no pending file.
            LoadedFile = ""
            If mIndexPurpose = IndexPurposes.Members Then
                ' For example, member 12 gives ClientPhotosPath\mem_12.jpg.
                PhotoFile = ClientPhotosPath & "\mem_" & IdMember & ".jpg"
            Else
                PhotoFile = ClientPhotosPath & "\frn_" & IdMember & ".jpg"
            End If

            If File.Exists(PhotoFile) Then
                ResizedImage(PhotoFile)
                ' Removal is offered only when a stored file exists.
                lnkRemovePhoto.Enabled = True
            Else
                ' Falls back to the unscaled resource if the placeholder could not be prepared.
                If NoImage Is Nothing Then
                    memPhoto.Image = clsImages.NoMemberImage
                Else
                    memPhoto.Image = NoImage
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub lnkInsertPhoto_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkInsertPhoto.LinkClicked

        Dim MsgInfo As String = ""

        Try
            If OpenFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Opened only to read the dimensions. The Using block releases the file before
                ' ResizedImage reads it again from memory.
                Using NewFile As Image = Image.FromFile(OpenFile.FileName)
                    ' The size is only a warning. For example, a 250x180 photo triggers the
                    ' message but is still accepted and previewed.
                    If NewFile.Width > 200 Or NewFile.Height > 200 Then
                        MsgInfo = "Οι διαστάσεις της φωτογραφίας που επιλέξατε είναι " & NewFile.Width & " X " & NewFile.Height & " και υπερβαίνουν τις προτεινόμενες διαστάσεις του πλαισίου (200 X 200 pixel)."
                    End If
                End Using
                LoadedFile = OpenFile.FileName
                ResizedImage(LoadedFile)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, OpenFile.Title)
        End Try

        ' Shown after the preview has been drawn, and not shown if loading threw an error.
        If MsgInfo.Length > 0 Then MsgBox(MsgInfo, MsgBoxStyle.Exclamation, "Υπερβολικές διαστάσεις φωτογραφίας")

    End Sub

    ''' <summary>
    ''' The member and friend branches differ only in message wording. Both delete immediately,
    ''' without waiting for the record to be saved.
    ''' </summary>
    Private Sub lnkRemovePhoto_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkRemovePhoto.LinkClicked

        If mIndexPurpose = IndexPurposes.Members Then
            If PhotoFile.Length > 0 Then
                If MsgBox("Πρόκειται να διαγράψετε τη φωτογραφία από το επιλεγμένο μέλος." & vbCrLf & _
                   "Μετά τη διαγραφή της φωτογραφίας δεν απαιτείται να κάνετε αποθήκευση της καρτέλας του μέλους." & vbCrLf & vbCrLf & _
                   "Θέλετε να πραγματοποιηθεί η διαγραφή;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
                    Try
                        If File.Exists(PhotoFile) Then
                            File.Delete(PhotoFile)
                        End If
                        ' Reloading finds no file, so it shows the placeholder and disables this
                        ' link again.
                        LoadPhoto()
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical)

                    End Try
                End If
            End If
        Else
            If PhotoFile.Length > 0 Then
                If MsgBox("Πρόκειται να διαγράψετε τη φωτογραφία από τον επιλεγμένο φίλο." & vbCrLf & _
                           "Μετά τη διαγραφή της φωτογραφίας δεν απαιτείται να κάνετε αποθήκευση της καρτέλας του φίλου." & vbCrLf & vbCrLf & _
                           "Θέλετε να πραγματοποιηθεί η διαγραφή;", MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
                    Try
                        If File.Exists(PhotoFile) Then
                            File.Delete(PhotoFile)
                        End If
                        LoadPhoto()
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical)

                    End Try
                End If
            End If

        End If

    End Sub

End Class
