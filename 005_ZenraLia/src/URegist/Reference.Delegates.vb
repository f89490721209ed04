Option Strict On
Option Explicit On


Namespace URegist
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016")>  _
    Public Delegate Sub RegisterAppCompletedEventHandler(ByVal sender As Object, ByVal e As RegisterAppCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016")>  _
    Public Delegate Sub IsServiceReadyCompletedEventHandler(ByVal sender As Object, ByVal e As IsServiceReadyCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016")>  _
    Public Delegate Sub RegisterNewAppCompletedEventHandler(ByVal sender As Object, ByVal e As RegisterNewAppCompletedEventArgs)
    
End Namespace
