Namespace Global.capadatos.samm_datos
    Public Class seg_usuario
        Inherits Registro

        Public Property a_str_nombre As String
        Public Property a_int_id_grupo As Integer

        Protected Overrides ReadOnly Property m_arr_tablas As String()
            Get
                Return {"seg_usuario"}
            End Get
        End Property

        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New(p_int_id, p_int_usuario)
        End Sub
    End Class
End Namespace
