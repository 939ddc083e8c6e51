Namespace Global.capadatos.samm_datos
    Public Class cat_catalogo_listaPrecio
        ''' <summary>
        ''' An empty filter becomes 1=1 and an empty order adds no order by; rows of other companies
        ''' are left out.
        ''' </summary>
        Public Shared Function f_dttcat_catalogo_listaPrecios(ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_campos As String, ByVal p_str_empresa As String) As DataTable
            Return Idae.f_dtt_listar("cat_catalogo_listaPrecio", p_str_filtro, p_str_orden, p_str_campos, p_str_empresa)
        End Function
    End Class
End Namespace
