Namespace Global.capadatos.samm_datos
    Public Class seg_usuario
        Inherits Registro

        Public Property a_str_nombre As String
        ''' <summary>
        ''' Column id_grupo; s_cargar converts the database value to Integer with the invariant
        ''' culture.
        ''' </summary>
        Public Property a_int_id_grupo As Integer

        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New(p_int_usuario, "seg_usuario")
            s_cargar(p_int_id)
        End Sub
    End Class
End Namespace
