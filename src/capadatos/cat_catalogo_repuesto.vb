Namespace Global.capadatos.samm_datos
    Public Class cat_catalogo_repuesto
        Inherits cat_catalogo

        Public Property a_str_catalogo_repuesto As String

        Public Sub New(ByVal p_int_usuario As Integer)
            ' Inserts write cat_catalogo first to get the id, then cat_catalogo_repuesto reusing
            ' that id.
            MyBase.New(p_int_usuario, "cat_catalogo", "cat_catalogo_repuesto")
        End Sub
    End Class
End Namespace
