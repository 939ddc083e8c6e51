Imports System.Configuration

Namespace Global.samm_web
    ''' <summary>
    ''' Datos de la sesión que llena el ingreso, y textos de los recursos y de la configuración.
    ''' </summary>
    Public Module web
        Public Function f_int_usuarioActual() As Integer
            Return CInt(HttpContext.Current.Session("id_usuario"))
        End Function

        Public Function f_str_rolActual() As String
            Return CStr(HttpContext.Current.Session("id_rol"))
        End Function

        ' La empresa es la misma para todas las tablas.
        Public Function f_str_empresaActual(ByVal p_str_tabla As String) As String
            Return CStr(HttpContext.Current.Session("id_empresa"))
        End Function

        Public Function f_str_textoDesdeArchivoRecurso(ByVal p_str_archivo As String, ByVal p_str_clave As String) As String
            Return CStr(HttpContext.GetGlobalResourceObject(p_str_archivo, p_str_clave))
        End Function

        Public Function f_str_licencia(ByVal p_bol_completa As Boolean) As String
            Return ConfigurationManager.AppSettings("licencia") & ""
        End Function
    End Module
End Namespace
