Namespace Global.capadatos.samm_datos
    Public Class equ_equipo
        Inherits Registro

        Public Property a_str_equipo As String

        ''' <summary>
        ''' Only loads by id; s_cargar leaves properties at their defaults when no row has that id.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New(p_int_usuario, "equ_equipo")
            s_cargar(p_int_id)
        End Sub
    End Class
End Namespace
