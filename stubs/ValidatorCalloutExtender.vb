' Stand-in for the AJAX Control Toolkit's ValidatorCalloutExtender, which no registry here serves: a
' server control that only holds its TargetControlID. The client-side callout is not rebuilt; the
' validators show their own messages.
Namespace AjaxControlToolkit
    Public Class ValidatorCalloutExtender
        Inherits System.Web.UI.Control

        Public Property TargetControlID() As String
    End Class
End Namespace
