' STAND-IN for the sign-in of the larger program, which is not part of these files.
' GET ingreso.axd?usuario=<login> signs in the active sample user with that login name, without
' a password, fills the session that samm_web.web reads (id_usuario, id_rol, id_empresa) and sends
' the user to mob/app/rqs.aspx. Registered in Web.config; compiled with the site.
Imports capadatos.samm_datos

Namespace stubs
    Public Class ingreso
        Implements IHttpHandler, System.Web.SessionState.IRequiresSessionState

        Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
            Get
                Return True
            End Get
        End Property

        Public Sub ProcessRequest(ByVal p_obj_contexto As HttpContext) Implements IHttpHandler.ProcessRequest
            Dim l_dtt As DataTable = Idae.f_dtt_consultar("select id,id_rol,id_empresa from seg_usuario where active=1 and login=@p0", Nothing, p_obj_contexto.Request.QueryString("usuario"))
            If l_dtt.Rows.Count = 0 Then
                p_obj_contexto.Response.StatusCode = 403
                p_obj_contexto.Response.Write("Usuario desconocido")
                Return
            End If
            p_obj_contexto.Session("id_usuario") = CInt(l_dtt.Rows(0)("id"))
            p_obj_contexto.Session("id_rol") = CStr(l_dtt.Rows(0)("id_rol"))
            p_obj_contexto.Session("id_empresa") = CStr(l_dtt.Rows(0)("id_empresa"))
            p_obj_contexto.Response.Redirect("~/mob/app/rqs.aspx")
        End Sub
    End Class
End Namespace
