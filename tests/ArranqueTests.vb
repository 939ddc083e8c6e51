''' <summary>
''' A Navegador for coordinador must land on rqs.aspx, the sign-in redirect target; then each of
''' four mobile pages, two with doc=11, must contain __VIEWSTATE.
''' </summary>
Public Class ArranqueTests
    <Fact>
    Public Sub LasCuatroPaginasAbrenParaElCoordinador()
        Dim l_obj_navegador As New Navegador("coordinador")
        Assert.EndsWith("/mob/app/rqs.aspx", l_obj_navegador.Url.AbsolutePath)
        For Each l_str_pagina As String In {"rqs.aspx", "consultaRef.aspx", "item.aspx?doc=11", "catalogo.aspx?doc=11"}
            Assert.Contains("__VIEWSTATE", l_obj_navegador.Abrir("mob/app/" & l_str_pagina))
        Next
    End Sub
End Class
