' Stand-in for the AntiXSS library's Encoder, which no registry here serves: HtmlEncode hands on to
' System.Web.HttpUtility.HtmlEncode.
Namespace Microsoft.Security.Application
    Public NotInheritable Class Encoder
        Public Shared Function HtmlEncode(ByVal input As String) As String
            Return System.Web.HttpUtility.HtmlEncode(input)
        End Function
    End Class
End Namespace
