' Mobile page that looks up catalog items by text and optional type, showing each item's price and
' stock, optionally limited to one warehouse. On first load it sets labels and fills the type and
' warehouse dropdowns, each ending with a selected "0" placeholder that the filter builders treat
' as "no filter". The search button builds a WHERE clause from the type and text, plus a warehouse
' clause. s_bindCatalogo then queries matching items and inserts each item's price-list rows
' directly beneath it before binding the grid.
Partial Class mob_app_consultaRef
    Inherits FormularioMobile


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            s_inicializarControles()
            s_cargarTipos()
            s_cargarBodegas()
        End If
    End Sub

    Sub s_inicializarControles()
        lbl_tipo.Text = Resources.res_metadata.cat_tipocatalogo_tipocatalogo
        lbl_catalogo.Text = Resources.res_metadata.cat_catalogo_catalogo
        lbl_bodega.Text = Resources.res_metadata.gen_bodega_bodega
        lnk_menu.Text = samm_web.web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "lnk_menu")
    End Sub

    Private Sub s_cargarTipos()
        With drp_tipo
            .DataSource = capadatos.samm_datos.cat_tipoCatalogo.f_dttcat_tipoCatalogos("", "", "id,tipoCatalogo", samm_web.web.f_str_empresaActual("cat_tipoCatalogo"))
            .DataTextField = "tipoCatalogo"
            .DataValueField = "id"
            .DataBind()
            ' The placeholder is added after DataBind, so it sits last in the list and survives
            ' the bind.
            .Items.Add(New ListItem("-seleccione-", "0"))
            .SelectedValue = "0"
        End With
    End Sub

#Region "Búsqueda"
    Protected Sub btn_buscar_Click(sender As Object, e As EventArgs) Handles btn_buscar.Click
        ' An empty search text runs no query, so the grid keeps whatever it showed before.
        If txt_catalogo.Text <> "" Then
            s_bindCatalogo(f_str_filtroCat(), f_str_filtroBodega())
        End If
    End Sub

    Private Function f_str_filtroCat() As String
        ' The always-true "1=1" seed lets every later clause start with " and", whether or not
        ' earlier clauses were added.
        Dim l_str_filtro As String = "1=1"
        If drp_tipo.SelectedValue <> "" Then
            ' Only a positive id adds a clause, so the "0" placeholder leaves the type unfiltered.
            If CType(drp_tipo.SelectedValue, Integer) > 0 Then
                l_str_filtro += " and cat_subtipoCatalogo_id_tipocatalogo=" & CInt(drp_tipo.SelectedValue)
            End If
        End If

        If txt_catalogo.Text <> "" Then
            ' Single quotes are doubled so the typed text stays inside the SQL literal. For
            ' example, O'Ring becomes like '%O''Ring%', matched against both the name and the
            ' inventory code.
            l_str_filtro += " and (catalogo like '%" + txt_catalogo.Text.Replace("'", "''") + "%' or codigoInventario like '%" & txt_catalogo.Text.Replace("'", "''") + "%')"
        End If
        Return l_str_filtro
    End Function

    ''' <summary>
    ''' The caller passes the result of f_str_filtroBodega, which is either empty or starts with "
    ''' and", because it is appended inside the stock subquery.
    ''' </summary>
    Private Sub s_bindCatalogo(p_str_filtro As String, Optional p_str_bodega As String = "1=1")
        ' Stock is a correlated subquery that sums active cat_catalogo_bodega rows for each item.
        ' The "lista" column is empty on item rows and only filled on the inserted price-list
        ' rows.
        Dim dtt_datos As DataTable = capadatos.samm_datos.cat_catalogo.f_dttcat_catalogos(p_str_filtro, "", "id,catalogo,precioVenta as precio,'' as lista,(select sum(existencia) from cat_catalogo_bodega where active=1 and id_catalogo=view_cat_catalogo.id " & p_str_bodega & ") as existencia", samm_web.web.f_str_empresaActual("cat_catalogo"))
        Dim l_row_producto As DataRow
        Dim l_row_listas As DataRow
        Dim dtt_listas As DataTable
        Dim l_int_contador As Integer = 0
        Dim l_row_nueva As DataRow
        ' A While loop over an index is used because rows are inserted during the loop, and
        ' Rows.Count is re-read on every pass.
        While l_int_contador < dtt_datos.Rows.Count
            l_row_producto = dtt_datos.Rows(l_int_contador)
            dtt_listas = capadatos.samm_datos.cat_catalogo_listaPrecio.f_dttcat_catalogo_listaPrecios("id_catalogo=" & l_row_producto("id"), "", "cat_listaPrecio_listaPrecio as lista,precioventa as precio", samm_web.web.f_str_empresaActual("cat_listaPrecio"))
            For Each l_row_listas In dtt_listas.Rows
                l_row_nueva = dtt_datos.NewRow
                ' Price-list rows carry id 0 and stock 0, so only their list name and price
                ' describe them.
                l_row_nueva("id") = 0
                l_row_nueva("precio") = l_row_listas("precio")
                l_row_nueva("existencia") = 0
                l_row_nueva("lista") = samm_logica.Miscelanea.f_str_espacios(3) & l_row_listas("lista")
                l_int_contador += 1
                dtt_datos.Rows.InsertAt(l_row_nueva, l_int_contador)
            Next
            l_int_contador += 1
        End While

        With grvRef
            .DataSource = dtt_datos
            .DataBind()
        End With
    End Sub


    Private Sub s_cargarBodegas()
        With drpBodega
            .DataSource = capadatos.samm_datos.gen_bodega.f_dttgen_bodegas("", "", "id,bodega", samm_web.web.f_str_empresaActual("gen_bodega"))
            .DataTextField = "bodega"
            .DataValueField = "id"
            .DataBind()
            .Items.Add(New ListItem("-seleccione-", "0"))
            .SelectedValue = "0"
        End With
    End Sub

    Private Function f_str_filtroBodega() As String
        Dim l_str_filtro_bodega As String = ""
        If drpBodega.SelectedValue <> "" Then
            If CType(drpBodega.SelectedValue, Integer) > 0 Then
                ' The clause filters cat_catalogo_bodega rows inside the stock subquery, so it
                ' narrows the stock total rather than the item list.
                l_str_filtro_bodega += " and id_bodega=" & CInt(drpBodega.SelectedValue)
            End If
        End If

        Return l_str_filtro_bodega
    End Function
#End Region
End Class
