''' <summary>
''' Exercises the line-item page of sample documents through a signed-in Navegador and checks both
''' the rendered HTML and the doc_itemDocumento rows read back with Consultar. Each test opens
''' item.aspx for one document, posts changes with Enviar or Pulsar, then compares grid cells, list
''' values or database rows; the adding and saving tests leave those changes in the shared database.
''' </summary>
Public Class ItemTests
    Private Shared Function Lineas(ByVal p_int_documento As Integer) As String
        ' sqlite3 prints one row per line with its columns joined by "|", in the order selected
        ' here. A row therefore reads catalog|quantity|unit value|warehouse|urgent|incoterm, and
        ' ordering by id puts the newest line last.
        Return Consultar("select id_catalogo,cantidadPlaneado,valorUnitarioPlaneado,id_bodega,esUrgente,id_incoterm from doc_itemDocumento where id_documento=" & p_int_documento & " order by id")
    End Function

    <Fact>
    Public Sub MuestraLasLineasYAgregaLaReferenciaElegida()
        Dim l_obj_navegador As New Navegador("coordinador")
        Dim l_str_html As String = l_obj_navegador.Abrir("mob/app/item.aspx?doc=11")
        ' These are matched against the raw HTML, so entities such as &#160; stay encoded in the
        ' expected text.
        For Each l_str_texto As String In {">RQ - 1<", ">Textiles Andinos S.A.<", ">Compresor C-12<", "href=""../srv/OT.aspx?id=1""", "href=""../app/cambiarEstado.aspx?doc=11""", "href=""catalogo.aspx?doc=11""", "&#160;&#160;&#160;Grasa de litio", "value=""2.00"""}
            Assert.Contains(l_str_texto, l_str_html)
        Next
        Assert.Equal({"1", "2", "4", "3"}, l_obj_navegador.Filas("grv_items").Select(Function(f) f(0)))
        ' i from 2 to 5 builds the names ctl02 to ctl05 of the four grid rows; Opciones puts the
        ' chosen value first, so element 0 is each row's chosen incoterm.
        Assert.Equal({"2", "0", "1", "3"}, {2, 3, 4, 5}.Select(Function(i) l_obj_navegador.Opciones("grv_items$ctl0" & i & "$drp_incoterm")(0)))
        Assert.Equal("1", l_obj_navegador.Opciones("drpBodega")(0))

        l_obj_navegador.Enviar("txt_buscarCatalogo", "ROD", "btn_buscarCatalogo", "Buscar")
        Assert.Equal({"0", "1", "2"}, l_obj_navegador.Opciones("drpCatalogo"))
        ' Setting __EVENTTARGET to drpCatalogo posts the form as the list's own change would, with
        ' warehouse 2 chosen in the same post.
        l_obj_navegador.Enviar("drpBodega", "2", "drpCatalogo", "2", "__EVENTTARGET", "drpCatalogo")
        Assert.Equal("Rodamiento 6305 (ROD-6305)", l_obj_navegador.Filas("grv_items")(4)(1))
        ' The new last row holds catalog 2, quantity 1.0, unit value 32000.0, warehouse 2 from
        ' drpBodega, urgent 0 and incoterm 0.
        Assert.EndsWith("2|1.0|32000.0|2|0|0", Lineas(11))

        ' Another type of document: no warehouse row, no incoterm column.
        l_str_html = l_obj_navegador.Abrir("mob/app/item.aspx?doc=21")
        Assert.DoesNotContain("drp_incoterm", l_str_html)
        Assert.DoesNotContain("tr_bodega", l_str_html)
    End Sub

    <Fact>
    Public Sub BuscaPorCodigoDeInventarioLuegoCodigoDeCatalogoLuegoNombre()
        Dim l_obj_navegador As New Navegador("coordinador")
        l_obj_navegador.Abrir("mob/app/item.aspx?doc=11")
        For Each l_arr_caso As String() In {({"W712", "3"}), ({"grasa", "7"}), ({"Revisión", ""})}
            l_obj_navegador.Enviar("txt_buscarCatalogo", l_arr_caso(0), "btn_buscarCatalogo", "Buscar")
            ' Skip(1) drops the first value Opciones returns, the chosen one, leaving the matches
            ' joined by commas; the empty string means the search found nothing.
            Assert.Equal(l_arr_caso(1), String.Join(",", l_obj_navegador.Opciones("drpCatalogo").Skip(1)))
        Next
    End Sub

    <Fact>
    Public Sub UnaReferenciaQueYaEsLineaNoSeAgrega()
        Dim l_obj_navegador As New Navegador("coordinador")
        l_obj_navegador.Abrir("mob/app/item.aspx?doc=11")
        l_obj_navegador.Enviar("txt_buscarCatalogo", "6204", "btn_buscarCatalogo", "Buscar")
        ' Catalog 1 is already a line of document 11, so the page shows a warning and the count
        ' below must stay at one.
        l_obj_navegador.Enviar("drpCatalogo", "1", "__EVENTTARGET", "drpCatalogo")
        Assert.Contains("Ya existe en el documento", l_obj_navegador.Html)
        Assert.Equal("1", Consultar("select count(*) from doc_itemDocumento where id_documento=11 and id_catalogo=1"))
    End Sub

    <Fact>
    Public Sub GuardarAlmacenaLasLineasYTotalizaElDocumento()
        Dim l_obj_navegador As New Navegador("coordinador")
        l_obj_navegador.Abrir("mob/app/item.aspx?doc=12")
        ' Row ctl02 gets quantity 4, the urgent box and incoterm 3, and row ctl03 gets quantity 2;
        ' both rows take warehouse 1.
        l_obj_navegador.Enviar("drpBodega", "1", "grv_items$ctl02$txt_cantidad", "4", "grv_items$ctl02$chb_urg", "on", "grv_items$ctl02$drp_incoterm", "3", "grv_items$ctl03$txt_cantidad", "2", "btnCrear", "Guardar")
        Assert.Equal("1|4.0|25000.0|1|1|3" & vbLf & "3|2.0|18000.0|1|0|0", Lineas(12))
        ' valorPlaneado sums quantity times unit value over the lines: 4 × 25000 + 2 × 18000 =
        ' 136000.
        Assert.Equal("136000.0|18000.0", Consultar("select valorPlaneado,valorReal from doc_documento where id=12"))
    End Sub

    <Fact>
    Public Sub BorrarQuitaLaLineaYSusSublineasSoloConPermiso()
        Dim l_obj_tecnico As New Navegador("tecnico")
        Dim l_str_html As String = l_obj_tecnico.Abrir("mob/app/item.aspx?doc=13")
        Assert.DoesNotContain("imbEliminar", l_str_html)
        Assert.DoesNotContain("hyp_nuevoRepuesto", l_str_html)
        ' The permission is for the lines of one type of document: the técnico's is for quotations.
        Assert.Contains("imbEliminar", l_obj_tecnico.Abrir("mob/app/item.aspx?doc=21"))

        Dim l_obj_navegador As New Navegador("coordinador")
        l_obj_navegador.Abrir("mob/app/item.aspx?doc=13")
        ' Pulsar posts the .x and .y coordinates a browser sends for an image button; ctl02 is the
        ' first grid row.
        l_obj_navegador.Pulsar("grv_items$ctl02$imbEliminar")
        Assert.Contains("Línea eliminada", l_obj_navegador.Html)
        Assert.Equal({"9"}, l_obj_navegador.Filas("grv_items").Select(Function(f) f(0)))
        Assert.Equal("9", Consultar("select group_concat(id) from doc_itemDocumento where id_documento=13"))
    End Sub

    <Fact>
    Public Sub UnDocumentoCerradoNoSeEdita()
        Dim l_str_html As String = New Navegador("coordinador").Abrir("mob/app/item.aspx?doc=14")
        Assert.Contains(">RQ - 4<", l_str_html)
        ' The names are searched in the whole HTML, so each control must not be rendered at all,
        ' not merely disabled.
        For Each l_str_control As String In {"btn_buscarCatalogo", "drpCatalogo", "hyp_nuevoRepuesto", "btnCrear", "imbEliminar"}
            Assert.DoesNotContain(l_str_control, l_str_html)
        Next
    End Sub
End Class
