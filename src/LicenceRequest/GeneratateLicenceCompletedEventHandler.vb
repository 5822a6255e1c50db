' Declares the handler signature for GeneratateLicence completion events, receiving the sender and
' its completion arguments.
Namespace LicenceRequest

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GeneratateLicenceCompletedEventHandler(ByVal sender As Object, ByVal e As GeneratateLicenceCompletedEventArgs)

End Namespace
