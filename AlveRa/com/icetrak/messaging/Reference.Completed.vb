' Completion delegate of the IcetrakMessaging proxy's SubmitSMSAsync call.
Option Strict Off
Option Explicit On

Namespace com.icetrak.messaging
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub SubmitSMSCompletedEventHandler(ByVal sender As Object, ByVal e As SubmitSMSCompletedEventArgs)
    
End Namespace
