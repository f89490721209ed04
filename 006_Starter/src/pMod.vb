Public Module pMod
    ''' <summary>
    ''' Set to Nothing by frmMain when that form closes.
    ''' </summary>
    Public fMain As frmMain 'The Main Window
End Module
