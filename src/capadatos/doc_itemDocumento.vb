Namespace Global.capadatos.samm_datos
    ''' <summary>
    ''' One line of a document, in table doc_itemDocumento; Documento saves it, totals its document
    ''' and deletes it.
    ''' </summary>
    Public Class doc_itemDocumento
        Inherits Registro

        Public Property a_int_id_documento As Integer
        Public Property a_str_itemDocumento As String
        Public Property a_int_id_catalogo As Integer
        Public Property a_int_id_bodega As Integer
        Public Property a_dbl_cantidadPlaneado As Double
        Public Property a_dbl_valorUnitarioPlaneado As Double
        ''' <summary>
        ''' Boolean, so it is always written, False unless set.
        ''' </summary>
        Public Property a_bol_esUrgente As Boolean
        Public Property a_int_id_incoterm As Integer
        ''' <summary>
        ''' Parent line id, 0 for none; Documento.f_str_eliminarItemDocumento deletes children found
        ''' through this column before the line itself.
        ''' </summary>
        Public Property a_int_id_itemdocumento_superior As Integer

        ''' <summary>
        ''' Unsaved line for f_strInsertar, which fills the creator, the company and the new id.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New(p_int_usuario, "doc_itemDocumento")
        End Sub

        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New(p_int_usuario, "doc_itemDocumento")
            s_cargar(p_int_id)
        End Sub

        Public Shared Function f_dttdoc_itemDocumentos(ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_campos As String, ByVal p_str_empresa As String) As DataTable
            Return Idae.f_dtt_listar("doc_itemDocumento", p_str_filtro, p_str_orden, p_str_campos, p_str_empresa)
        End Function
    End Class
End Namespace
