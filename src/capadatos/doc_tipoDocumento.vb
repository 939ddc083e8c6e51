Namespace Global.capadatos.samm_datos
    Public Class doc_tipoDocumento
        Inherits Registro

        Public Property a_bol_mostrarBodega As Boolean
        Public Property a_bol_mostrarIncoterm As Boolean

        Protected Overrides ReadOnly Property m_arr_tablas As String()
            Get
                Return {"doc_tipoDocumento"}
            End Get
        End Property

        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New(p_int_id, p_int_usuario)
        End Sub
    End Class
End Namespace
