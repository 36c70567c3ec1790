Namespace MinoLix.Web.UI
    ''' <summary>
    ''' Adds no members, so a page deriving from it behaves as a plain System.Web.UI.Page.
    ''' </summary>
    Public Class BasePage
        Inherits System.Web.UI.Page
    End Class
End Namespace
