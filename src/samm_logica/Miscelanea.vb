Namespace Global.samm_logica
    Public Class Miscelanea
        ''' <summary>p_int_cantidad espacios que el navegador conserva (de no separación).</summary>
        Public Shared Function f_str_espacios(ByVal p_int_cantidad As Integer) As String
            Return New String(ChrW(160), p_int_cantidad)
        End Function
    End Class
End Namespace
