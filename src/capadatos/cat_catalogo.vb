Namespace Global.capadatos.samm_datos
    ''' <summary>
    ''' Record over table cat_catalogo; each a_ property fills the column named after its second
    ''' underscore, e.g. a_str_codigoInventario to codigoInventario.
    ''' </summary>
    Public Class cat_catalogo
        Inherits Registro

        Public Property a_str_catalogo As String
        ''' <summary>
        ''' Maps to column catalogo_codigo, because the match cuts only at the first underscore
        ''' after a_str, so the rest keeps its own underscore.
        ''' </summary>
        Public Property a_str_catalogo_codigo As String
        Public Property a_str_codigoInventario As String
        Public Property a_int_id_subTipoCatalogo As Integer
        ''' <summary>
        ''' Integer and Double properties are never Nothing, so inserts and updates write them
        ''' whenever the table has the column, 0 when unset.
        ''' </summary>
        Public Property a_int_id_familia As Integer
        Public Property a_int_id_marca As Integer
        Public Property a_dbl_precioVenta As Double

        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New(p_int_usuario, "cat_catalogo")
        End Sub

        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New(p_int_usuario, "cat_catalogo")
            s_cargar(p_int_id)
        End Sub

        ''' <summary>
        ''' Lets subclasses such as cat_catalogo_repuesto add tables after cat_catalogo.
        ''' </summary>
        Protected Sub New(ByVal p_int_usuario As Integer, ByVal ParamArray p_arr_tablas As String())
            MyBase.New(p_int_usuario, p_arr_tablas)
        End Sub

        Public Shared Function f_dttcat_catalogos(ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_campos As String, ByVal p_str_empresa As String) As DataTable
            Return Idae.f_dtt_listar("cat_catalogo", p_str_filtro, p_str_orden, p_str_campos, p_str_empresa)
        End Function
    End Class
End Namespace
