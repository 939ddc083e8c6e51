Namespace Global.capadatos.samm_datos
    Public Class doc_documento_ot
        Inherits doc_documento

        Public Property a_int_id_equipo As Integer

        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            ' The brackets quote a table name holding a dot; loading reads doc_documento, then
            ' this table, by the same id.
            MyBase.New(p_int_usuario, "doc_documento", "[doc_documento.ot]")
            s_cargar(p_int_id)
        End Sub
    End Class
End Namespace
