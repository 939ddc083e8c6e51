Namespace Global.capadatos.samm_datos
    Public Class doc_documento_ot
        Inherits doc_documento

        Public Property a_int_id_equipo As Integer

        Protected Overrides ReadOnly Property m_arr_tablas As String()
            Get
                Return {"doc_documento", "[doc_documento.ot]"}
            End Get
        End Property

        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New(p_int_id, p_int_usuario)
        End Sub
    End Class
End Namespace
