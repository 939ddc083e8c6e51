''' <summary>
''' Searches consultaRef.aspx as coordinador and reads the grvRef rows as string arrays. Buscar
''' opens a fresh page on each call and posts the text, type and warehouse. The tests check the
''' listing, both filters, and that an empty text lists nothing.
''' </summary>
Public Class ConsultaRefTests
    Private Shared Function Buscar(ByVal p_str_texto As String, ByVal p_str_tipo As String, ByVal p_str_bodega As String) As List(Of String())
        Dim l_obj_navegador As New Navegador("coordinador")
        l_obj_navegador.Abrir("mob/app/consultaRef.aspx")
        l_obj_navegador.Enviar("txt_catalogo", p_str_texto, "drp_tipo", p_str_tipo, "drpBodega", p_str_bodega, "btn_buscar", "Buscar")
        Return l_obj_navegador.Filas("grvRef")
    End Function

    <Fact>
    Public Sub CadaReferenciaVaSeguidaDeSusListasDePrecios()
        Dim l_obj_navegador As New Navegador("coordinador")
        l_obj_navegador.Abrir("mob/app/consultaRef.aspx")
        Assert.Contains(">Tipo</span>", l_obj_navegador.Html)
        Assert.Contains(">Bodega</span>", l_obj_navegador.Html)
        Assert.Equal({"0", "1", "2"}, l_obj_navegador.Opciones("drp_tipo"))
        Assert.Equal("0", l_obj_navegador.Opciones("drpBodega")(0))

        l_obj_navegador.Enviar("txt_catalogo", "rodamiento", "btn_buscar", "Buscar")
        ' Reference rows carry a name; the price-list rows under each have an empty first cell,
        ' and the Revisión row has an empty last cell.
        Assert.Equal({
            "Rodamiento 6204||25,000.00|14",
            "|Mayorista|23,000.00|0",
            "|Distribuidor|21,500.00|0",
            "Rodamiento 6305||32,000.00|3",
            "Revisión de rodamientos||80,000.00|"}, l_obj_navegador.Filas("grvRef").Select(Function(f) String.Join("|", f)))
        ' Three non-breaking spaces, matching Miscelanea.f_str_espacios(3), indent the price-list
        ' names.
        Assert.Contains("&#160;&#160;&#160;Mayorista", l_obj_navegador.Html)
        ' The inventory code matches too.
        Assert.Equal("Filtro de aceite", Buscar("FIL-01", "0", "0")(0)(0))
    End Sub

    <Fact>
    Public Sub ElTipoYLaBodegaFiltran()
        Assert.Equal({"Rodamiento 6204", "Rodamiento 6305"}, Buscar("rodamiento", "1", "0").Where(Function(f) f(0) <> "").Select(Function(f) f(0)))
        Assert.Equal({"Revisión de rodamientos"}, Buscar("rodamiento", "2", "0").Select(Function(f) f(0)))
        Dim l_lst_filas As List(Of String()) = Buscar("rodamiento 6204", "0", "2")
        ' Warehouse 2 changes the fourth cell of Rodamiento 6204 from 14 to 4.
        Assert.Equal("4", l_lst_filas(0)(3))
    End Sub

    <Fact>
    Public Sub SinTextoNoListaNada()
        Assert.Empty(Buscar("", "1", "1"))
    End Sub
End Class
