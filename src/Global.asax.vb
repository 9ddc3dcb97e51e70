Namespace ASP
    ''' <summary>
    ''' Adds no members, so the application keeps HttpApplication's default event handling.
    ''' </summary>
    Public Class GlobalParam
        Inherits Global.System.Web.HttpApplication
    End Class
End Namespace
