''' <summary>
''' Profile type that declares nothing beyond what ProfileBase already provides.
''' </summary>
Public Class ProfileCommon
    Inherits System.Web.Profile.ProfileBase
End Class
