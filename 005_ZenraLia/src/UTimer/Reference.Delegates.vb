Option Strict On
Option Explicit On


Namespace UTimer
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016")>  _
    Public Delegate Sub UseTimerCompletedEventHandler(ByVal sender As Object, ByVal e As UseTimerCompletedEventArgs)
    
End Namespace
