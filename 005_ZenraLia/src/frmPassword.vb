Option Explicit On

Imports System.Data.OleDb
Imports System.ComponentModel

Public Class frmPassword

    ''' <summary>
    ''' Starts False and becomes True only after a successful check in btnLogin_Click, so code that
    ''' shows this form can read AllowLogin after it closes to decide whether to continue.
    ''' </summary>
    Private mAllowLogin As Boolean = False
    Public ReadOnly Property AllowLogin() As Boolean
        Get
            Return mAllowLogin
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when the trimmed password matches a tblUsers row, filling LoggedUser from
    ''' that row; any failure shows its own message before returning False.
    ''' </summary>
    Private Function FieldsValid() As Boolean

        Dim Res As Boolean = True
        Dim ErrMsg As String = ""

        Dim MyPSW As String = ""

        Dim myCount As Integer = 0
        Dim SqlStr As String = ""
        Dim Row As DataRow = Nothing

        ' Reset so that the check at the end can tell a validation failure (Exc empty) from an
        ' exception (Exc holds its message).
        Exc = ""

        ' A new cUser is created on every attempt, so a failed attempt leaves LoggedUser empty
        ' rather than keeping an earlier user.
        LoggedUser = New cUser

        If Trim(txtPSW.Text).Length = 0 Then
            Res = False
            ErrMsg = "το συνθηματικό είναι κενό."
        Else
            Try
                ' The single @PSW parameter is bound once and reused by all three queries below.
                cmdTXT.Parameters.Clear()
                Dim prmPSW = cmdTXT.CreateParameter()
                prmPSW.ParameterName = "@PSW"
                prmPSW.Value = Trim(txtPSW.Text)
                cmdTXT.Parameters.Add(prmPSW)

                cmdTXT.CommandText = "SELECT COUNT(idUser) FROM tblUsers WHERE PSW=@PSW"

                Conn.Open()
                myCount = cmdTXT.ExecuteScalar()

                If myCount = 0 Then
                    Res = False
                    ErrMsg = "δεν βρέθηκε χρήστης με αυτό το συνθηματικό."
                    Exit Try
                End If

                cmdTXT.CommandText = "SELECT PSW FROM tblUsers WHERE PSW=@PSW"

                MyPSW = cmdTXT.ExecuteScalar()

                ' String.Equals compares ordinally and case-sensitively, so a row the query
                ' matched but whose letter case differs is rejected here.
                If MyPSW.Equals(Trim(txtPSW.Text)) = False Then
                    Res = False
                    ErrMsg = "δεν βρέθηκε χρήστης με αυτό το συνθηματικό."
                Else
                    ClearDataset()
                    cmdTXT.CommandText = "SELECT idUser,FullName,isAdmin,cashDesk,editData,designers FROM tblUsers WHERE PSW=@PSW"
                    adGen.SelectCommand = cmdTXT
                    adGen.Fill(dsGen, "user")
                    ' If several users share the password, the first returned row decides who is
                    ' logged in.
                    Row = dsGen.Tables("user").Rows(0)
                    LoggedUser.SetData(Row)
                End If

            Catch ex As Exception
                Res = False
                Exc = ex.Message
            Finally
                ' Runs on every path, including Exit Try and exceptions, so the connection is
                ' always closed.
                cmdTXT.Parameters.Clear()
                Conn.Close()
            End Try
        End If

        If Res = False Then
            If Exc.Length = 0 Then
                MsgBox("Η είσοδος δεν είναι δυνατή επειδή " & ErrMsg, MsgBoxStyle.Exclamation, "Αποτυχία")
            Else
                LogError(New System.Diagnostics.StackTrace(), Me.Name, Exc, "")
                MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
            End If
        End If

        Return Res

    End Function

    Private Sub frmPassword_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        lblHint.Text = "Το αρχείο δεδομένων προστατεύεται με συνθηματικό. Πληκτρολογήστε το συνθηματικό ακριβώς όπως έχει οριστεί και πατήστε Είσοδος."
        Me.Text = "Απαιτείται συνθηματικό"

    End Sub

    Private Sub btnLogin_Click(sender As System.Object, e As System.EventArgs) Handles btnLogin.Click

        mAllowLogin = False

        If FieldsValid() = True Then
            mAllowLogin = True
            ' The form closes only on success; a failed attempt keeps it open for another try.
            Me.Close()
        End If

    End Sub

End Class
