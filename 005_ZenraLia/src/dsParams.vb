Partial Class dsParams
    Partial Public Class tblParamsDataTable
    End Class

End Class
