Namespace Global.capadatos.samm_datos
    Public Class doc_tipoDocumento
        Inherits Registro

        ''' <summary>
        ''' Loaded from column mostrarBodega; a NULL column leaves the property at False.
        ''' </summary>
        Public Property a_bol_mostrarBodega As Boolean
        Public Property a_bol_mostrarIncoterm As Boolean

        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New(p_int_usuario, "doc_tipoDocumento")
            s_cargar(p_int_id)
        End Sub
    End Class
End Namespace
