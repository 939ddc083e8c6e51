Imports capadatos.samm_datos

Namespace Global.samm_logica
    Public Class Catalogo
        ''' <summary>
        ''' "" cuando el código de inventario se puede usar en la entrada p_int_id; si no, la razón.
        ''' </summary>
        Public Shared Function f_str_validarCodigo(ByVal p_str_codigo As String, ByVal p_int_id As Integer, ByVal p_str_empresa As String) As String
            If p_str_codigo.Trim() = "" Then Return "el código está vacío"
            Dim l_dtt As DataTable = Idae.f_dtt_consultar("select catalogo from view_cat_catalogo where codigoInventario=@p0 and id<>@p1 and id_empresa=@p2", Nothing, p_str_codigo, p_int_id, p_str_empresa)
            If l_dtt.Rows.Count > 0 Then Return "el código ya es de " & l_dtt.Rows(0)("catalogo")
            Return ""
        End Function
    End Class
End Namespace
