Imports System.Data.Common
Imports capadatos
Imports capadatos.samm_datos
Imports samm_logica
Imports samm_web


Partial Class mob_app_item
    Inherits FormularioMobile
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' View over the item rows fetched in s_cargarItems; s_estructuraItem keeps changing its
    ''' RowFilter to walk the item tree one parent at a time. Like every field here, it is rebuilt
    ''' on each request that calls s_cargarItems and is not kept between postbacks.
    ''' </summary>
    Dim m_dtv_items As DataView
    ''' <summary>
    ''' Flattened item tree bound to grv_items, in display order, so row N of the grid is row N of
    ''' this table, which s_cargarItems relies on when it reads ids through DataItemIndex.
    ''' </summary>
    Dim m_dtt_items As DataTable

#Region "./Propiedades"

    ''' <summary>
    ''' Kept in ViewState because Page_Load sets it only on the first request, while the button,
    ''' dropdown and delete handlers run on postbacks and still need the document id; if it was
    ''' never set, the Nothing read back converts to 0.
    ''' </summary>
    Private Property m_int_idDOC() As Integer
        Get
            Return ViewState("m_int_idDOC")
        End Get
        Set(ByVal value As Integer)
            ViewState("m_int_idDOC") = value
        End Set
    End Property
#End Region

#Region "./Eventos Pagina"
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' All loading happens on the first request only; on postbacks the grid and dropdowns keep
        ' their contents through ViewState, and handlers reload the items themselves when needed.
        If Not IsPostBack Then
            s_inicializarControles()

            If Request.QueryString("doc") <> "" Then
                m_int_idDOC = Request.QueryString("doc")

                Dim odoc As New samm_datos.doc_documento(m_int_idDOC, -1)

                ' The back link uses a_int_id_documento, the related document that s_cargarInfo
                ' also loads as a work order, while the state link passes this document's own
                ' a_int_id.
                hpl_volver.NavigateUrl = "../srv/OT.aspx?id=" & odoc.a_int_id_documento
                hyp_Estado.NavigateUrl = "../app/cambiarEstado.aspx?doc=" & odoc.a_int_id
                lbl_nuevoDOC.Text = odoc.a_str_prefijo & " - " & odoc.a_int_documento_numero


                ' s_cargarBodegas must run before s_cargarItems, which reads tr_bodega.Visible and
                ' sets drpBodega.SelectedValue, so the dropdown must already be bound.
                s_cargarInfo(odoc)
                s_cargarBodegas(odoc)
                s_cargarItems()

                hyp_nuevoRepuesto.NavigateUrl = "catalogo.aspx?doc=" & m_int_idDOC

                ' The catalog link's visibility is set from the "crear" permission here, then
                ' narrowed by s_controlesEdicion, so this check has to come first.
                Dim v_obj_seguridad As New samm_logica.Seguridad
                v_obj_seguridad.s_setPermisos(samm_web.web.f_str_rolActual)
                hyp_nuevoRepuesto.Visible = v_obj_seguridad.f_bln_tienePermiso("cat_catalogo_repuesto", "crear")

                ' Runs last because it walks grv_items.Rows, which exist only after s_cargarItems
                ' has bound the grid.
                s_controlesEdicion(odoc, samm_logica.Documento.f_bln_puedeEditar(odoc))
            End If

        End If
    End Sub
#End Region

#Region "./Metodos Propios"

    ''' <summary>
    ''' Hides or shows every editing control; the new-item link stays visible only when both the
    ''' earlier permission check and p_bol_editar allow it.
    ''' </summary>
    Private Sub s_controlesEdicion(ByVal p_obj_doc_documento As doc_documento, ByVal p_bol_editar As Boolean)
        btnCrear.Visible = p_bol_editar
        drpCatalogo.Visible = p_bol_editar
        btn_buscarCatalogo.Visible = p_bol_editar
        hyp_nuevoRepuesto.Visible = hyp_nuevoRepuesto.Visible And p_bol_editar

        Dim dgi_celda As Control
        For Each dgr_item As GridViewRow In grv_items.Rows
            '//////////////////////////////////////////////////////////////////////////
            'AQUI SE HABILITAN O DESHABILITAN LOS BOTONES PARA ELIMINAR LAS ACTIVIDADES
            '/////////////////////////////////////////////////////////////////////////
            dgi_celda = dgr_item.FindControl("imbEliminar")
            ' Per-row delete buttons follow the edit flag, separately from the whole delete
            ' column, which s_cargarItems shows or hides by permission; a button is seen only when
            ' both allow it.
            dgi_celda.Visible = p_bol_editar
        Next dgr_item

    End Sub

    ''' <summary>
    ''' Labels come from the "res_etiquetas_mobile" resource file; the new-item link starts hidden
    ''' so it appears only when Page_Load grants it.
    ''' </summary>
    Public Sub s_inicializarControles()
        hpl_menu.Text = samm_web.web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "lnk_menu")
        hpl_volver.Text = samm_web.web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "lnk_volver")
        hyp_Estado.Text = samm_web.web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "lnk_estado")

        lbl_bodega.Text = samm_web.web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "gen_bodega_bodega") & ":"

        lbl_repuesto.Text = samm_web.web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "repuesto") & ":"
        hyp_nuevoRepuesto.Text = samm_web.web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "lnk_nuevoRepuesto")
        hyp_nuevoRepuesto.Visible = False
    End Sub


    ''' <summary>
    ''' The client name comes from the document's client party, while the equipment comes from the
    ''' work-order record loaded with a_int_id_documento, not from the document itself.
    ''' </summary>
    Public Sub s_cargarInfo(ByVal p_obj_doc_documento As doc_documento)
        Dim odoc_ot As New samm_datos.doc_documento_ot(p_obj_doc_documento.a_int_id_documento, -1)

        lbl_cliente.Text = (New samm_datos.ter_tercero(p_obj_doc_documento.a_int_id_tercero_cliente, -1)).a_str_tercero
        lbl_equipo.Text = (New samm_datos.equ_equipo(odoc_ot.a_int_id_equipo, -1)).a_str_equipo
    End Sub

    ''' <summary>
    ''' The warehouse row is shown only when the document type's a_bol_mostrarBodega flag is set,
    ''' and the dropdown is bound only then; other code reads drpBodega only after checking
    ''' tr_bodega.Visible.
    ''' </summary>
    Private Sub s_cargarBodegas(ByVal p_obj_doc_documento As samm_datos.doc_documento)
        Dim v_obj_tipoDocumento As New samm_datos.doc_tipoDocumento(p_obj_doc_documento.a_int_id_tipodocumento, -1)
        tr_bodega.Visible = v_obj_tipoDocumento.a_bol_mostrarBodega

        If tr_bodega.Visible Then
            With drpBodega
                .DataSource = samm_datos.gen_bodega.f_dttgen_bodegas("", "", "id,bodega", web.f_str_empresaActual("gen_bodega"))
                .DataTextField = "bodega"
                .DataValueField = "id"
                .DataBind()
            End With
        End If
    End Sub

#Region "Items"

    ''' <summary>
    ''' Rebuilds the grid from the database; called on first load, after an item is inserted and
    ''' after one is deleted.
    ''' </summary>
    Private Sub s_cargarItems()
        Dim v_dtt_items As DataTable
        Dim v_obj_doc_documento As New samm_datos.doc_documento(m_int_idDOC, -1)
        ' For requisitions only items whose catalog subtype belongs to a catalog type with
        ' afectaInventario=1 are listed; for any other document type every item of the document is
        ' listed.
        If v_obj_doc_documento.a_int_id_tipodocumento = enu_tiposDocumentos.Requisicion Then
            v_dtt_items = samm_datos.doc_itemDocumento.f_dttdoc_itemDocumentos("cat_catalogo_id_subtipoCatalogo in (select id from cat_subtipoCatalogo where id_tipoCatalogo in (select id from cat_tipoCatalogo where afectaInventario=1)) and id_documento=" & m_int_idDOC, "", _
            "id,itemDocumento as item,cantidadPlaneado,cat_catalogo_codigoInventario as catalogo,id_bodega,esUrgente,id_incoterm,id_itemdocumento_superior,id_catalogo,cat_catalogo_id_subtipoCatalogo as id_subtipoCatalogo", web.f_str_empresaActual("doc_itemdocumento"))
        Else
            v_dtt_items = samm_datos.doc_itemDocumento.f_dttdoc_itemDocumentos("id_documento=" & m_int_idDOC, "", _
            "id,itemDocumento as item,cantidadPlaneado,cat_catalogo_codigoInventario as catalogo,id_bodega,esUrgente,id_incoterm,id_itemdocumento_superior,id_catalogo,cat_catalogo_id_subtipoCatalogo as id_subtipoCatalogo", web.f_str_empresaActual("doc_itemdocumento"))
        End If

        ' Display table: these columns are untyped, while id_catalogo and esurgente get types and
        ' defaults below.
        m_dtt_items = New DataTable()
        m_dtt_items.Columns.Add("id")
        m_dtt_items.Columns.Add("item")
        m_dtt_items.Columns.Add("item_espacio")
        m_dtt_items.Columns.Add("catalogo")
        m_dtt_items.Columns.Add("cantidad")
        m_dtt_items.Columns.Add("id_itemDoc_sup")

        Dim v_dtc_catalogo As New DataColumn("id_catalogo", GetType(Integer))
        v_dtc_catalogo.DefaultValue = 0
        m_dtt_items.Columns.Add(v_dtc_catalogo)

        Dim v_dtc_esurgente As New DataColumn("esurgente", GetType(Boolean))
        v_dtc_esurgente.DefaultValue = False
        m_dtt_items.Columns.Add(v_dtc_esurgente)

        m_dtv_items = New DataView(v_dtt_items)
        ' Starts the tree at parent 0, so top-level items are those whose
        ' id_itemdocumento_superior is 0; an item whose parent chain does not reach 0 is not
        ' shown.
        s_estructuraItem(0, "")

        grv_items.DataSource = m_dtt_items
        grv_items.DataBind()

        ' The warehouse is preselected from the first fetched item only; AndAlso keeps Rows(0)
        ' from being read on an empty table. Example: first item with id_bodega 5 and the row
        ' visible selects warehouse 5.
        If v_dtt_items.Rows.Count > 0 AndAlso v_dtt_items.Rows(0)("id_bodega") > 0 And tr_bodega.Visible Then
            drpBodega.SelectedValue = v_dtt_items.Rows(0)("id_bodega")
        End If

        Dim v_dtt_incoterm As DataTable = doc_incoterm.f_dttdoc_incotermes("", "", "id,incoterm", web.f_str_empresaActual("doc_incoterm"))

        Dim v_obj_documento As New samm_datos.doc_documento(m_int_idDOC, -1)
        Dim v_obj_tipodocumento As New samm_datos.doc_tipoDocumento(v_obj_documento.a_int_id_tipodocumento, 1)
        If v_obj_tipodocumento.a_bol_mostrarIncoterm Then

            For Each row As GridViewRow In grv_items.Rows
                Dim v_drp_incoterm As DropDownList = row.FindControl("drp_incoterm")
                v_drp_incoterm.DataSource = v_dtt_incoterm
                v_drp_incoterm.DataTextField = "incoterm"
                v_drp_incoterm.DataValueField = "id"
                v_drp_incoterm.DataBind()

                ' Placeholder with value 0 lets items whose id_incoterm is 0 select it.
                v_drp_incoterm.Items.Insert(0, New ListItem("-seleccione-", 0))
                ' DataItemIndex maps the grid row back to the same-position row of m_dtt_items to
                ' get the item id, then the raw row is found by that id to read id_incoterm.
                ' Example: grid row 2 → m_dtt_items.Rows(2) with id 57 →
                ' v_dtt_items.Select("id=57")(0).
                v_drp_incoterm.SelectedValue = v_dtt_items.Select("id=" & m_dtt_items.Rows(row.DataItemIndex)("id"))(0).Item("id_incoterm")
            Next
            ' Takes the second-to-last grid column as the incoterm column and the last one as the
            ' delete column, so column order in the grid matters.
            grv_items.Columns(grv_items.Columns.Count - 2).Visible = True
        Else
            grv_items.Columns(grv_items.Columns.Count - 2).Visible = False
        End If

        'Seguridad
        Dim v_obj_seguridad As New samm_logica.Seguridad
        v_obj_seguridad.s_setPermisos(samm_web.web.f_str_rolActual)
        ' The delete column is shown only if the current role has "borrarLinea" for this document
        ' type.
        If v_obj_seguridad.f_bol_tienePermisoItemDocumento(v_obj_documento.a_int_id_tipodocumento, "borrarLinea") Then
            grv_items.Columns(grv_items.Columns.Count - 1).Visible = True
        Else
            grv_items.Columns(grv_items.Columns.Count - 1).Visible = False
        End If
    End Sub

    Protected Sub btnCrear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCrear.Click
        ' Saves whatever quantities, urgency flags and incoterms are currently typed into the
        ' grid.
        s_guardarItems(m_int_idDOC)
    End Sub

    Protected Sub btn_buscarCatalogo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_buscarCatalogo.Click
        s_cargarCatalogos(txt_buscarCatalogo.Text)

    End Sub

    ''' <summary>
    ''' Tries three searches in turn, by codigoInventario, then catalogo_codigo, then catalogo name,
    ''' keeping the first that returns rows; all are limited to inventory-affecting subtypes. Single
    ''' quotes are doubled so the text stays inside the SQL literal.
    ''' </summary>
    Private Sub s_cargarCatalogos(ByVal p_str_texto As String)
        p_str_texto = Replace(p_str_texto, "'", "''")
        Dim v_dtt_catalogos As DataTable = samm_datos.cat_catalogo.f_dttcat_catalogos("codigoInventario like '%" & p_str_texto & "%' and id_subtipoCatalogo in (select id from cat_subtipoCatalogo where id_tipoCatalogo in (select id from cat_tipoCatalogo where afectaInventario=1))", "", "id,codigoInventario + ' - ' + catalogo as catalogo", web.f_str_empresaActual("cat_catalogo"))

        If v_dtt_catalogos.Rows.Count = 0 Then
            v_dtt_catalogos = samm_datos.cat_catalogo.f_dttcat_catalogos("catalogo_codigo like '%" & p_str_texto & "%' and id_subtipoCatalogo in (select id from cat_subtipoCatalogo where id_tipoCatalogo in (select id from cat_tipoCatalogo where afectaInventario=1))", "", "id,codigoInventario + ' - ' + catalogo as catalogo", web.f_str_empresaActual("cat_catalogo"))

            If v_dtt_catalogos.Rows.Count = 0 Then
                v_dtt_catalogos = samm_datos.cat_catalogo.f_dttcat_catalogos("catalogo like '%" & p_str_texto & "%' and id_subtipoCatalogo in (select id from cat_subtipoCatalogo where id_tipoCatalogo in (select id from cat_tipoCatalogo where afectaInventario=1))", "", "id,codigoInventario + ' - ' + catalogo as catalogo", web.f_str_empresaActual("cat_catalogo"))
            End If
        End If


        With drpCatalogo
            .DataSource = v_dtt_catalogos
            .DataTextField = "catalogo"
            .DataValueField = "id"
            .DataBind()

            ' The "-seleccione-" entry with value 0 is selected so that picking any real entry
            ' changes the selection and reaches drpCatalogo_SelectedIndexChanged.
            .Items.Insert(0, New ListItem("-seleccione-", 0))
            .SelectedValue = 0

        End With
    End Sub
    Protected Sub drpCatalogo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles drpCatalogo.SelectedIndexChanged
        s_insertarItem(drpCatalogo.SelectedValue)
    End Sub

    ''' <summary>
    ''' Adds the chosen catalog entry as a new line only if the document has no line with that
    ''' catalog id yet; the new line gets quantity 1, the catalog's sale price as unit price, and
    ''' the page warehouse when shown, else 0.
    ''' </summary>
    Private Sub s_insertarItem(ByVal p_int_idCatalogo As Integer)
        Dim v_dtt_itemsDocumento As DataTable = samm_datos.doc_itemDocumento.f_dttdoc_itemDocumentos("id_documento=" & m_int_idDOC & " and id_catalogo=" & p_int_idCatalogo, "", "id", web.f_str_empresaActual("doc_itemDocumento"))
        If v_dtt_itemsDocumento.Rows.Count = 0 Then
            Dim v_obj_catalogo As New samm_datos.cat_catalogo(p_int_idCatalogo, -1)


            Dim v_obj_item As New samm_datos.doc_itemDocumento(web.f_int_usuarioActual)
            v_obj_item.a_str_itemDocumento = v_obj_catalogo.a_str_catalogo
            v_obj_item.a_int_id_catalogo = p_int_idCatalogo
            v_obj_item.a_int_id_documento = m_int_idDOC
            v_obj_item.a_int_id_bodega = IIf(tr_bodega.Visible, drpBodega.SelectedValue, 0)
            v_obj_item.a_dbl_cantidadPlaneado = 1
            v_obj_item.a_dbl_valorUnitarioPlaneado = v_obj_catalogo.a_dbl_precioVenta
            v_obj_item.f_strInsertar(web.f_str_licencia(True), web.f_str_empresaActual("doc_itemDocumwento"), Nothing)

            s_cargarItems()

        Else
            ' Duplicate catalog lines are refused with this message and nothing is inserted.
            lbl_mensaje.Text = "$$$Ya existe en el documento"
        End If
    End Sub

    ''' <summary>
    ''' For each grid row, reloads the item by the id in its lbl_id label, overwrites quantity,
    ''' warehouse, urgency and, when the type shows incoterms, the incoterm, and saves it; totals
    ''' are then recomputed, once with True and once with False.
    ''' </summary>
    Private Sub s_guardarItems(ByVal p_int_idDOC As Integer)
        Dim v_obj_doc_documento As New samm_datos.doc_documento(m_int_idDOC, -1)
        Dim v_obj_tipodocumento As New samm_datos.doc_tipoDocumento(v_obj_doc_documento.a_int_id_tipodocumento, 1)
        For Each v_dgr_Item As GridViewRow In Me.grv_items.Rows
            Dim v_drp_incoterm As DropDownList

            Dim v_obj_id As Label = CType(v_dgr_Item.FindControl("lbl_id"), Label)
            Dim v_txt_cantidad As TextBox = CType(v_dgr_Item.FindControl("txt_cantidad"), TextBox)
            v_drp_incoterm = CType(v_dgr_Item.FindControl("drp_incoterm"), DropDownList)
            Dim v_obj_chb_urgente As CheckBox = CType(v_dgr_Item.FindControl("chb_urg"), CheckBox)

            Dim v_obj_fila As New samm_datos.doc_itemDocumento(v_obj_id.Text, web.f_int_usuarioActual)

            ' The text is converted to Double under the current culture, the same one FormatNumber
            ' used when s_estructuraItem displayed it.
            v_obj_fila.a_dbl_cantidadPlaneado = v_txt_cantidad.Text
            ' Every line gets the same warehouse, taken from the single page-level dropdown.
            v_obj_fila.a_int_id_bodega = IIf(tr_bodega.Visible, drpBodega.SelectedValue, 0)
            v_obj_fila.a_bol_esUrgente = v_obj_chb_urgente.Checked
            If v_obj_tipodocumento.a_bol_mostrarIncoterm Then
                v_obj_fila.a_int_id_incoterm = v_drp_incoterm.SelectedValue
            End If

            v_obj_fila.f_strActualizar(Nothing)

        Next

        samm_logica.Documento.f_str_totalizarDocumento(p_int_idDOC, True, web.f_str_empresaActual("doc_documento"), web.f_int_usuarioActual)
        samm_logica.Documento.f_str_totalizarDocumento(p_int_idDOC, False, web.f_str_empresaActual("doc_documento"), web.f_int_usuarioActual)
    End Sub


    Protected Sub grv_items_RowDeleting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewDeleteEventArgs) Handles grv_items.RowDeleting
        ' The item id is read from the row's lbl_id label, not from grid data keys.
        Dim v_int_idItem As Integer = CInt(CType(grv_items.Rows(e.RowIndex).FindControl("lbl_id"), Label).Text)
        s_eliminarItem(v_int_idItem)
        ' Reloads so the grid shows the remaining lines and their tree positions.
        s_cargarItems()

    End Sub

    Private Sub s_eliminarItem(ByVal p_int_idItem As Integer)
        Dim v_obj_Item As New samm_datos.doc_itemDocumento(p_int_idItem, web.f_int_usuarioActual)

        ' The text returned by the delete routine is shown to the user.
        lbl_mensaje.Text = Documento.f_str_eliminarItemDocumento(v_obj_Item, web.f_int_usuarioActual)
    End Sub

    ''' <summary>
    ''' Depth-first walk: filters the view to the children of p_int_idSuperior and appends each
    ''' child followed at once by its own descendants. ToTable takes a snapshot because the
    ''' recursive call changes the RowFilter of the same view. Example: item 10 (parent 0) with
    ''' children 11 and 12 gives rows 10, 11, 12, the last two indented by one level.
    ''' </summary>
    Private Sub s_estructuraItem(ByVal p_int_idSuperior As Integer, ByVal p_str_TAB As String)
        m_dtv_items.RowFilter = "id_itemdocumento_superior=" & p_int_idSuperior
        Dim v_obj_doc_documento As New samm_datos.doc_documento(m_int_idDOC, web.f_int_usuarioActual)
        For Each v_dtr_item As DataRow In m_dtv_items.ToTable.Rows
            Dim v_dtr_nuevaFila As DataRow = m_dtt_items.NewRow()
            v_dtr_nuevaFila.Item("id") = v_dtr_item.Item("id")
            v_dtr_nuevaFila.Item("id_itemDoc_sup") = v_dtr_item.Item("id_itemDocumento_superior")
            v_dtr_nuevaFila.Item("item") = v_dtr_item.Item("item")
            v_dtr_nuevaFila.Item("item_espacio") = p_str_TAB
            v_dtr_nuevaFila.Item("catalogo") = v_dtr_item.Item("catalogo")
            v_dtr_nuevaFila.Item("id_catalogo") = v_dtr_item.Item("id_catalogo")
            ' Reads "esurgente" although the query selects esUrgente; DataTable column lookup by
            ' name falls back to a case-insensitive match.
            v_dtr_nuevaFila.Item("esurgente") = v_dtr_item.Item("esurgente")

            v_dtr_nuevaFila.Item("cantidad") = FormatNumber(v_dtr_item.Item("cantidadPlaneado"))
            m_dtt_items.Rows.Add(v_dtr_nuevaFila)

            ' Each level adds f_str_espacios(3) in front of the parent's indent, so depth 2 gets
            ' two such runs.
            s_estructuraItem(v_dtr_nuevaFila("id"), Miscelanea.f_str_espacios(3) & p_str_TAB)
        Next
    End Sub

#End Region 'Items

#End Region

End Class
