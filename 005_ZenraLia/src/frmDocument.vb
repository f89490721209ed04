' A dialog for adding or editing one document record. Passing a ListViewItem edits that entry, and
' passing Nothing creates a new one. Init fills in the title and the current file from the item
' and builds the file filter from myMod.AllowedDocTypes. Save stays disabled until the title is
' non-blank and, for a new document, a file has been chosen. Confirming Save sets SaveClicked and
' closes the form, leaving the user's choices in the public fields SelectedFile and SaveClicked.
Imports System.IO
Public Class frmDocument

    Private mDocumentItem As ListViewItem
    ''' <summary>
    ''' Stays empty when an existing document is edited without choosing a new file.
    ''' </summary>
    Public SelectedFile As String = ""
    Public SaveClicked As Boolean = False

    Public Sub New(ByVal DocumentItem As ListViewItem)
        ' Nothing means a new document, and both Load and TextChanged branch on this.
        mDocumentItem = DocumentItem
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frmDocument_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If mDocumentItem IsNot Nothing Then
            Me.Text = "Ενημέρωση εγγράφου ή ψηφιακού αρχείου"
        Else
            Me.Text = "Νέο έγγραφο ή ψηφιακό αρχείο"
        End If
        Init()
    End Sub

    Private Sub Init()
        Dim st As String = ""
        Dim fl As String = ""
        myMod.Exc = ""
        Try
            lblFile.Tag = ""
            btnSave.Enabled = False
            If mDocumentItem IsNot Nothing Then
                txtTitle.Text = mDocumentItem.Text
                ' The Tag of the item's second sub-item holds the stored file path. When that file
                ' is missing, lblFile.Tag keeps its empty value.
                If File.Exists(mDocumentItem.SubItems(1).Tag) Then
                    lblFile.Text = Path.GetFileName(CType(mDocumentItem.SubItems(1).Tag, String))
                    lblFile.Tag = CType(mDocumentItem.SubItems(1).Tag, String)
                Else
                    lblFile.Text = "ΤΟ ΑΡΧΕΙΟ ΔΕΝ ΒΡΕΘΗΚΕ!"
                End If

            End If
            fl = "Όλα τα αρχεία|"
            OFile.Title = "Επιλογή αρχείου"
            For Each st In myMod.AllowedDocTypes
                ' Each allowed type gets a leading asterisk, so an entry ".pdf" becomes the
                ' pattern "*.pdf;", and all patterns share the single filter label.
                fl &= "*" & st & ";"
            Next
            OFile.Filter = fl
        Catch ex As Exception
            myMod.Exc = ex.Message
        End Try

        If myMod.Exc.Length > 0 Then
            myMod.LogError(New StackTrace, Me.Name, myMod.Exc, "")
            MsgBox(myMod.Exc, MsgBoxStyle.Critical, myMod.MSGError)
        End If
    End Sub


    Private Sub SaveDocument()
        SaveClicked = True
        Me.Close()
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        If OFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SelectedFile = OFile.FileName            
            lblFile.Text = SelectedFile
            ' Choosing a file alone does not enable Save, because the title must also be
            ' non-blank.
            btnSave.Enabled = Trim(txtTitle.Text).Length > 0
        End If
    End Sub

    Private Sub txtTitle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTitle.TextChanged
        btnSave.Enabled = Trim(txtTitle.Text).Length > 0
        If mDocumentItem Is Nothing Then
            'New document. A file must be selected
            btnSave.Enabled = btnSave.Enabled AndAlso SelectedFile.Length > 0
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If mDocumentItem Is Nothing Then
            ' Answering No leaves the dialog open with SaveClicked still False.
            If MsgBox("Πρόκειται να εισαχθεί ένα νέο έγγραφο ή ψηφιακό αρχείο." & Chr(13) & Chr(10) & myMod.MSGSure, MsgBoxStyle.YesNo, myMod.MSGActConfirm) = MsgBoxResult.No Then
                Exit Sub
            End If
        Else
            If MsgBox("Πρόκειται να ενημερωθεί το επιλεγμένο έγγραφο ή ψηφιακό αρχείο." & Chr(13) & Chr(10) & myMod.MSGSure, MsgBoxStyle.YesNo, myMod.MSGActConfirm) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        SaveDocument()
    End Sub

End Class
