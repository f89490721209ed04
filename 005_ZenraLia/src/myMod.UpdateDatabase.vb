Imports VistaDB.Provider

Partial Public Module myMod

    ''' <summary>
    ''' Brings the client file open in Conn up to date with the scripts DocRes holds (the String
    ''' accessors of clsDocuments): creates each missing table, adds each missing column of the
    ''' Alter/Add scripts and recreates every function and procedure (DROP, then CREATE), so a file
    ''' made from the base database (assoc) or by an older version gets the full schema and the
    ''' current procedures. Connect calls it right after opening Conn.
    ''' </summary>
    Public Sub UpdateDatabase()
        Dim Scripts As New List(Of String)
        Dim Words As String()
        Dim Cmd As New VistaDBCommand("", Conn)
        For Each Accessor As Reflection.MethodInfo In GetType(DocRes.clsDocuments).GetMethods(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
            If Accessor.ReturnType Is GetType(String) AndAlso Accessor.GetParameters().Length = 0 Then Scripts.Add(CStr(Accessor.Invoke(Nothing, Nothing)).Trim())
        Next
        ' Tables first, then their added columns, then functions and procedures. An ALTER script
        ' adds one column per statement.
        For Each Kind As String In {"CREATE TABLE ", "ALTER TABLE ", "CREATE FUNCTION ", "CREATE PROCEDURE "}
            For Each Script As String In Scripts.FindAll(Function(s) s.StartsWith(Kind, StringComparison.OrdinalIgnoreCase))
                For Each Statement As String In If(Kind = "ALTER TABLE ", Script.Split(";"c), {Script})
                    Words = Statement.Split({" "c, "("c, ControlChars.Cr, ControlChars.Lf, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                    If Kind = "CREATE TABLE " Then
                        If TableColumns(Words(2)) IsNot Nothing Then Continue For
                    ElseIf Kind = "ALTER TABLE " Then
                        If Words.Length < 5 OrElse TableColumns(Words(2)).Contains(Words(4).ToUpperInvariant()) Then Continue For
                    Else
                        Cmd.CommandText = "DROP " & Words(1) & " " & Words(2) & ";"
                        Cmd.ExecuteNonQuery()
                    End If
                    Cmd.CommandText = Statement
                    Cmd.ExecuteNonQuery()
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' The column names of a table in upper case, or Nothing when the file has no such table.
    ''' </summary>
    Private Function TableColumns(ByVal Table As String) As List(Of String)
        Dim Columns As New List(Of String)
        Try
            Using Cmd As New VistaDBCommand("SELECT * FROM " & Table & " WHERE 1=0", Conn), Reader As IDataReader = Cmd.ExecuteReader()
                For i As Integer = 0 To Reader.FieldCount - 1
                    Columns.Add(Reader.GetName(i).ToUpperInvariant())
                Next
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
        Return Columns
    End Function

End Module
