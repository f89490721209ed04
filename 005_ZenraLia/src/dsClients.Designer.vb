Option Strict Off
Option Explicit On

'''<summary>
'''Typed DataSet of the client files kept in ClientsPath &amp; "dsClients.xsd": table tblClients
'''with the AFM (which names the file &lt;AFM&gt;.vdb4), Title, DOY and Address of each client.
'''Tables and columns are read by name, so only the schema is built here.
'''</summary>
<Global.System.Serializable(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class dsClients
    Inherits Global.System.Data.DataSet

    Public Sub New()
        MyBase.New()
        Me.DataSetName = "dsClients"
        Me.Namespace = "http://tempuri.org/dsClients.xsd"
        Dim Table As New Global.System.Data.DataTable("tblClients")
        For Each ColumnName As String In New String() {"AFM", "Title", "DOY", "Address"}
            ' Empty by default: the clients list shows each column as text.
            Table.Columns.Add(ColumnName, GetType(String)).DefaultValue = ""
        Next
        Me.Tables.Add(Table)
    End Sub
End Class
