Imports capadatos.samm_datos

Namespace Global.samm_logica
    ''' <summary>Permisos de un rol, de sus filas de seg_permiso.</summary>
    Public Class Seguridad
        ''' <summary>
        ''' Nothing until s_setPermisos runs; both checks then filter it in memory with
        ''' DataTable.Select, without querying again.
        ''' </summary>
        Private m_dtt_permisos As DataTable

        Public Sub s_setPermisos(ByVal p_str_rol As String)
            ' Reloads the whole permission set of the role, replacing any earlier one.
            m_dtt_permisos = Idae.f_dtt_consultar("select objeto,permiso,id_tipoDocumento from seg_permiso where id_rol=@p0", Nothing, p_str_rol)
        End Sub

        Public Function f_bln_tienePermiso(ByVal p_str_objeto As String, ByVal p_str_permiso As String) As Boolean
            ' True when at least one loaded row has that objeto and permiso, whatever its
            ' id_tipoDocumento.
            Return m_dtt_permisos.Select("objeto='" & p_str_objeto & "' and permiso='" & p_str_permiso & "'").Length > 0
        End Function

        ''' <summary>Permiso sobre las líneas (doc_itemDocumento) de un tipo de documento.</summary>
        Public Function f_bol_tienePermisoItemDocumento(ByVal p_int_idTipoDocumento As Integer, ByVal p_str_permiso As String) As Boolean
            ' Also matches the document type, e.g. id_tipoDocumento=3 for
            ' enu_tiposDocumentos.Requisicion.
            Return m_dtt_permisos.Select("objeto='doc_itemDocumento' and permiso='" & p_str_permiso & "' and id_tipoDocumento=" & p_int_idTipoDocumento).Length > 0
        End Function
    End Class
End Namespace
