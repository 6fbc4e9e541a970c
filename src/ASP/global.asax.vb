Imports System.Web

Namespace ASP
    ''' <summary>
    ''' The site's application class, which global.asax.compiled maps /global.asax to.
    ''' </summary>
    Public Class global_asax
        Inherits HttpApplication
    End Class
End Namespace
