Namespace Global.samm_web
    ''' <summary>
    ''' Base de las páginas móviles.
    ''' </summary>
    Public Class FormularioMobile
        Inherits System.Web.UI.Page
    End Class
End Namespace
