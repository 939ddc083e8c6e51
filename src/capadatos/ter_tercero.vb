Namespace Global.capadatos.samm_datos
    Public Class ter_tercero
        Inherits Registro

        Public Property a_str_tercero As String

        Protected Overrides ReadOnly Property m_arr_tablas As String()
            Get
                Return {"ter_tercero"}
            End Get
        End Property

        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New(p_int_id, p_int_usuario)
        End Sub
    End Class
End Namespace
