''' <summary>
''' Drives catalogo.aspx as coordinador and checks the outcome both in the page and directly in the
''' database through Consultar. The first test creates a catalogue entry and expects a redirect to
''' item.aspx with a new line on the same document. The second posts an empty code, then one already
''' in use, and expects neither a catalogue row nor a document line.
''' </summary>
Public Class CatalogoTests
    <Fact>
    Public Sub CreaElRepuestoYLoAgregaAlDocumento()
        Dim l_obj_navegador As New Navegador("coordinador")
        l_obj_navegador.Abrir("mob/app/catalogo.aspx?doc=15")
        Assert.Contains(">Código de inventario:<", l_obj_navegador.Html)
        Assert.Equal({"1", "2", "3"}, l_obj_navegador.Opciones("drpFamilia"))
        Assert.Equal({"1", "2", "3"}, l_obj_navegador.Opciones("drpMarca"))

        l_obj_navegador.Enviar("txt_referencia", "FIL-0202", "txt_descripcion", "Filtro de aire", "drpFamilia", "2", "drpMarca", "3", "btnCrear", "Crear")
        Assert.Equal("/mob/app/item.aspx?doc=15", l_obj_navegador.Url.PathAndQuery)
        Assert.Contains("Filtro de aire (FIL-0202)", l_obj_navegador.Filas("grv_items")(0)(1))
        ' The join on id holds because the cat_catalogo_repuesto row reuses the cat_catalogo id;
        ' FIL-0202 fills both catalogo_codigo and codigoInventario, with family 2 and brand 3.
        Assert.Equal("3|Filtro de aire|FIL-0202|FIL-0202|2|3|Filtro de aire", Consultar("select id_subtipoCatalogo,catalogo,catalogo_codigo,codigoInventario,id_familia,id_marca,catalogo_repuesto from cat_catalogo join cat_catalogo_repuesto using (id) where codigoInventario='FIL-0202'"))
        Assert.Equal("Filtro de aire|1.0|0.0", Consultar("select itemDocumento,cantidadPlaneado,valorUnitarioPlaneado from doc_itemDocumento where id_documento=15"))
    End Sub

    <Fact>
    Public Sub UnCodigoVacioOYaUsadoNoSeGuarda()
        Dim l_obj_navegador As New Navegador("coordinador")
        l_obj_navegador.Abrir("mob/app/catalogo.aspx?doc=16")
        l_obj_navegador.Enviar("txt_referencia", "", "txt_descripcion", "Sin código", "btnCrear", "Crear")
        Assert.Contains("Campos obligatorios:", l_obj_navegador.Html)
        Assert.Contains("Código no válido: el código está vacío", l_obj_navegador.Html)
        l_obj_navegador.Enviar("txt_referencia", "ROD-6204", "txt_descripcion", "Otro rodamiento", "btnCrear", "Crear")
        ' The text comes from Catalogo.f_str_validarCodigo, which names the entry that already
        ' holds ROD-6204.
        Assert.Contains("Código no válido: el código ya es de Rodamiento 6204", l_obj_navegador.Html)
        Assert.Equal("0|0", Consultar("select (select count(*) from cat_catalogo where catalogo in ('Sin código','Otro rodamiento')),(select count(*) from doc_itemDocumento where id_documento=16)"))
    End Sub
End Class
