Namespace Global.capadatos.samm_datos
    Public Class doc_documento
        Inherits Registro

        Public Property a_int_id_tipodocumento As Integer
        Public Property a_str_prefijo As String
        Public Property a_int_documento_numero As Integer
        ''' <summary>
        ''' Maps to column id_documento, the text after the second underscore.
        ''' </summary>
        Public Property a_int_id_documento As Integer
        Public Property a_int_id_tercero_cliente As Integer
        Public Property a_int_id_estadoTipoDocumento As Integer
        ''' <summary>
        ''' Documento.f_str_totalizarDocumento sets this or a_dbl_valorReal from the sum of the
        ''' document's lines, then saves.
        ''' </summary>
        Public Property a_dbl_valorPlaneado As Double
        Public Property a_dbl_valorReal As Double

        ''' <summary>
        ''' The only public constructor loads an existing row; the protected one serves subclasses
        ''' that add tables.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New(p_int_usuario, "doc_documento")
            s_cargar(p_int_id)
        End Sub

        Protected Sub New(ByVal p_int_usuario As Integer, ByVal ParamArray p_arr_tablas As String())
            MyBase.New(p_int_usuario, p_arr_tablas)
        End Sub
    End Class
End Namespace
