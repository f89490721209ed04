' Edits one client row passed in by the caller: on load it copies Title, AFM, DOY and Address into
' text boxes, and after a confirmed save it validates all four, writes trimmed Title, DOY and
' Address back into that same row and passes it to fClientsList.UpdateClient. Failures set the
' shared Exc, are logged with LogError and shown in a message box.
Imports System.Data

Public Class frmEditClient

    Private mClient As DataRow

    Public Sub New(ByVal SelClient As DataRow)
        ' The DataRow is held by reference, so assignments in Save change the caller's row
        ' directly.
        mClient = SelClient
        InitializeComponent()
    End Sub

    Private Sub frmEditClient_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        fEditClient = Nothing
    End Sub

    Private Sub frmEditClient_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Επεξεργασία"
        LoadData()
    End Sub

    Private Sub LoadData()
        ' Exc is shared, so it is cleared first; a non-empty value after the Try is how a failure
        ' is detected. If one field read fails, the fields after it stay unfilled.
        Exc = ""
        Try
            txtTitle.Text = mClient("Title")
            txtAFM.Text = mClient("AFM")
            txtDOY.Text = mClient("DOY")
            txtAddress.Text = mClient("Address")
        Catch ex As Exception
            Exc = ex.Message
        End Try
        '
        If Exc.Length > 0 Then
            LogError(New Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, vbCritical, MSGError)
        End If
    End Sub


    ''' <summary>
    ''' Every check runs, so one message lists all problems at once. CheckAFM is called only for a
    ''' non-empty AFM, so an empty AFM gets the "empty" message rather than "invalid".
    ''' </summary>
    Private Function FieldsValid()
        Dim bRes As Boolean = True
        Dim sMsg As String = ""
        If Trim(txtTitle.Text).Length = 0 Then
            bRes = False
            sMsg &= "Ο τίτλος του οργανισμού είναι κενός." & vbCrLf
        End If
        If Trim(txtAddress.Text).Length = 0 Then
            bRes = False
            sMsg &= "Η διεύθυνση του οργανισμού είναι κενή." & vbCrLf
        End If
        If Trim(txtAFM.Text).Length = 0 Then
            bRes = False
            sMsg &= "Το Α.Φ.Μ. του οργανισμού είναι κενό." & vbCrLf
        ElseIf Not CheckAFM(Trim(txtAFM.Text)) Then
            bRes = False
            sMsg &= "Το Α.Φ.Μ. του οργανισμού δεν είναι έγκυρο." & vbCrLf
        End If
        If Trim(txtDOY.Text).Length = 0 Then
            bRes = False
            sMsg &= "Η Δ.Ο.Υ. του οργανισμού είναι κενή." & vbCrLf
        End If
        If bRes = False Then
            sMsg = "Η ενέργεια ακυρώθηκε επειδή" & vbCrLf & sMsg
            MsgBox(sMsg, vbExclamation, MSGActCancel)
        End If
        Return bRes
    End Function

    Private Sub Save()
        If Not FieldsValid() Then Exit Sub
        Dim ClientID As String, sDOY As String, sAddress As String
        ClientID = ""
        sDOY = ""
        sAddress = ""
        Try
            ClientID = Trim(txtTitle.Text)
            sDOY = Trim(txtDOY.Text)
            sAddress = Trim(txtAddress.Text)
            '
            ClientID = Trim(ClientID)
            sDOY = Trim(sDOY)
            sAddress = Trim(sAddress)
            ' Only Title, DOY and Address are assigned here.
            mClient("Title") = ClientID
            mClient("DOY") = sDOY
            mClient("Address") = sAddress
            ' The row already holds the new values, even if this call throws.
            fClientsList.UpdateClient(mClient)
        Catch ex As Exception
            Exc = ex.Message
            LogError(New Diagnostics.StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, vbCritical, MSGError)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Save runs only when the user answers Yes.
        If MsgBox("Έχετε επιλέξει την αποθήκευση των στοιχείων. Θα πραγματοποιηθεί και η ενημέρωση του αντίστοιχου αρχείου δεδομένων." & vbCrLf & MSGSure, vbYesNo, MSGActConfirm) = vbYes Then
            Save()
        End If
    End Sub
End Class
