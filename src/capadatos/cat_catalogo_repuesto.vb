Namespace Global.capadatos.samm_datos
    Public Class cat_catalogo_repuesto
        Inherits cat_catalogo

        Public Property a_str_catalogo_repuesto As String

        Protected Overrides ReadOnly Property m_arr_tablas As String()
            Get
                Return {"cat_catalogo", "cat_catalogo_repuesto"}
            End Get
        End Property

        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New(p_int_usuario)
        End Sub

        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New(p_int_id, p_int_usuario)
        End Sub
    End Class
End Namespace
