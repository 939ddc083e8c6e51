''' <summary>
''' Checks the requisition list as the coordinator and the técnico see it, reading the grvRqs grid
''' and its filter lists through Navegador. Filters are posted with Enviar and btn_buscar, so each
''' result also depends on the values the previous page left in its form.
''' </summary>
Public Class RqsTests
    ''' <summary>
    ''' First cell of each row, in grid order.
    ''' </summary>
    Private Shared Function Numeros(ByVal p_obj_navegador As Navegador) As String()
        Return p_obj_navegador.Filas("grvRqs").Select(Function(f) f(0)).ToArray()
    End Function

    <Fact>
    Public Sub ElCoordinadorVeLasRequisicionesDeSusOTsProgramadasDeSuGrupo()
        Dim l_obj_navegador As New Navegador("coordinador")
        ' No page is opened here: Filas reads the page reached right after sign-in, which already
        ' holds grvRqs.
        Dim l_lst_filas As List(Of String()) = l_obj_navegador.Filas("grvRqs")
        Assert.Equal({"1", "2"}, l_lst_filas.Select(Function(f) f(0)))
        Assert.Equal({"2", "2026-12-02", "Aprobada", "Ana Pérez", "Textiles Andinos S.A.", "Planta Norte", "100"}, l_lst_filas(1))
        Assert.Contains("href=""item.aspx?doc=12""", l_obj_navegador.Html)
        Assert.Equal("1", l_obj_navegador.Opciones("drp_grupo")(0))

        Assert.Empty(Numeros(New Navegador("tecnico")))
    End Sub

    <Fact>
    Public Sub LaFechaGuardaLasEntradasDeEseDiaAlSiguiente()
        Dim l_obj_navegador As New Navegador("coordinador")
        l_obj_navegador.Abrir("mob/app/rqs.aspx?fec=2026-12-10")
        Assert.Equal({"1", "2"}, Numeros(l_obj_navegador))
        l_obj_navegador.Abrir("mob/app/rqs.aspx?fec=2026-12-09")
        Assert.Empty(Numeros(l_obj_navegador))
        l_obj_navegador.Abrir("mob/app/rqs.aspx?fec=2026-12-11")
        Assert.Empty(Numeros(l_obj_navegador))
        ' Widening the group to 0 brings up requisition 3 for this date; the preselected group had
        ' hidden it.
        l_obj_navegador.Enviar("drp_grupo", "0", "btn_buscar", "Buscar")
        Assert.Equal({"3"}, Numeros(l_obj_navegador))
    End Sub

    <Fact>
    Public Sub ElEstadoFiltraYNuncaOfreceCerradasNiCanceladas()
        Dim l_obj_navegador As New Navegador("coordinador")
        ' The values are sorted because Opciones puts the chosen one first; only these three are
        ' offered.
        Assert.Equal({"0", "1", "2"}, l_obj_navegador.Opciones("drp_estado").OrderBy(Function(v) v))
        l_obj_navegador.Enviar("drp_estado", "2", "btn_buscar", "Buscar")
        Assert.Equal({"2"}, Numeros(l_obj_navegador))
        l_obj_navegador.Enviar("drp_estado", "1", "btn_buscar", "Buscar")
        Assert.Equal({"1"}, Numeros(l_obj_navegador))
    End Sub

    <Fact>
    Public Sub ElGrupoFiltraPorLosUsuariosDeLaProgramacion()
        Dim l_obj_navegador As New Navegador("coordinador")
        l_obj_navegador.Enviar("drp_grupo", "2", "btn_buscar", "Buscar")
        Assert.Equal({"3"}, Numeros(l_obj_navegador))
        l_obj_navegador.Enviar("drp_grupo", "0", "btn_buscar", "Buscar")
        ' With group 0 the group filter is lifted, so all three requisitions show.
        Assert.Equal({"1", "2", "3"}, Numeros(l_obj_navegador))
    End Sub
End Class
