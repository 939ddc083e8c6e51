Imports capadatos.samm_datos

Namespace Global.samm_logica
    Public Class Documento
        ''' <summary>Un documento no se puede editar una vez cerrado (CER) o cancelado (CAN).</summary>
        Public Shared Function f_bln_puedeEditar(ByVal p_obj_documento As doc_documento) As Boolean
            Dim l_str_codigo As String = CStr(Idae.f_obj_ejecutar("select estadoTipoDocumento_codigo from doc_estadoTipoDocumento where id=@p0", Nothing, p_obj_documento.a_int_id_estadoTipoDocumento))
            Return l_str_codigo <> "CER" And l_str_codigo <> "CAN"
        End Function

        ''' <summary>
        ''' Suma los valores planeados (p_bln_planeado) o reales de las líneas en el documento.
        ''' </summary>
        Public Shared Function f_str_totalizarDocumento(ByVal p_int_idDocumento As Integer, ByVal p_bln_planeado As Boolean, ByVal p_str_empresa As String, ByVal p_int_usuario As Integer) As String
            Dim l_str_valor As String = IIf(p_bln_planeado, "Planeado", "Real")
            Dim l_dbl_total As Double = CDbl(Idae.f_obj_ejecutar("select coalesce(sum(cantidad" & l_str_valor & "*valorUnitario" & l_str_valor & "),0) from view_doc_itemDocumento where id_documento=@p0 and id_empresa=@p1", Nothing, p_int_idDocumento, p_str_empresa))
            Dim l_obj_documento As New doc_documento(p_int_idDocumento, p_int_usuario)
            If p_bln_planeado Then
                l_obj_documento.a_dbl_valorPlaneado = l_dbl_total
            Else
                l_obj_documento.a_dbl_valorReal = l_dbl_total
            End If
            Return l_obj_documento.f_strActualizar(Nothing)
        End Function

        ''' <summary>
        ''' Guarda la línea (nueva o existente) bajo la línea p_int_idItemSuperior (0: ninguna) y
        ''' totaliza su documento, planeado o real. p_str_observacion no lo guarda ninguna columna.
        ''' </summary>
        Public Shared Function f_str_guardarItemDocumento(ByVal p_obj_item As doc_itemDocumento, ByVal p_bln_nuevo As Boolean, ByVal p_str_licencia As String, ByVal p_str_empresa As String, ByVal p_int_usuario As Integer, ByVal p_bln_planeado As Boolean, ByVal p_int_idItemSuperior As Integer, ByVal p_str_observacion As String) As String
            p_obj_item.a_int_id_itemdocumento_superior = p_int_idItemSuperior
            Dim l_str_mensaje As String = If(p_bln_nuevo, p_obj_item.f_strInsertar(p_str_licencia, p_str_empresa, Nothing), p_obj_item.f_strActualizar(Nothing))
            Return l_str_mensaje & f_str_totalizarDocumento(p_obj_item.a_int_id_documento, p_bln_planeado, p_str_empresa, p_int_usuario)
        End Function

        ''' <summary>Borra la línea y las que cuelgan de ella.</summary>
        Public Shared Function f_str_eliminarItemDocumento(ByVal p_obj_item As doc_itemDocumento, ByVal p_int_usuario As Integer) As String
            For Each l_dtr As DataRow In Idae.f_dtt_consultar("select id from doc_itemDocumento where id_itemdocumento_superior=@p0", Nothing, p_obj_item.a_int_id).Rows
                f_str_eliminarItemDocumento(New doc_itemDocumento(CInt(l_dtr("id")), p_int_usuario), p_int_usuario)
            Next
            Idae.f_obj_ejecutar("delete from doc_itemDocumento where id=@p0", Nothing, p_obj_item.a_int_id)
            Return "Línea eliminada: " & p_obj_item.a_str_itemDocumento
        End Function
    End Class
End Namespace
