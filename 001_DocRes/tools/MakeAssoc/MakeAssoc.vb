''' <summary>
''' Makes assoc.vdb4, the empty base data file that DocRes carries as the resource "assoc": a new
''' file into which every script of 001_DocRes/Resources/assoc runs through the VistaDB stand-in,
''' the table script first. Run by the DocRes build: MakeAssoc &lt;script folder&gt; &lt;new .vdb4&gt;.
''' </summary>
Module MakeAssoc

    Sub Main(ByVal Args As String())
        Dim Scripts As String() = IO.Directory.GetFiles(Args(0), "*.sql")
        Scripts = Scripts.OrderBy(Function(f) If(IO.File.ReadAllText(f).Contains("CREATE TABLE"), 0, 1)).ThenBy(Function(f) f, StringComparer.Ordinal).ToArray()
        ' An empty file is an empty SQLite database; the stand-in opens only existing files.
        IO.File.WriteAllBytes(Args(1), New Byte() {})
        Using Conn As New VistaDB.Provider.VistaDBConnection()
            Conn.ConnectionString = "Data Source='" & Args(1) & "'"
            Conn.Open()
            For Each Script As String In Scripts
                Using Cmd As New VistaDB.Provider.VistaDBCommand(IO.File.ReadAllText(Script), Conn)
                    Cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

End Module
