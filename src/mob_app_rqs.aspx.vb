' Mobile page that lists requisitions belonging to work orders coordinated by the current user,
' leaving out the CER and CAN status codes. On first load it sets labels, fills the group dropdown
' with the user's own group preselected, and binds the grid once. Only after that does it fill the
' status dropdown. f_str_filtroOT_COO builds the WHERE clause from the status, the group and an
' optional "fec" query-string date. s_bindRqs runs the query and replaces a placeholder column
' with each creator's name. The search button rebinds with a freshly built filter.
Imports capadatos
Imports capadatos.samm_datos
Partial Class mob_app_rqs
    Inherits FormularioMobile

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            s_inicializarControles()
            ' This runs after the first bind inside s_inicializarControles, so that first query
            ' sees an empty status list and applies no status filter.
            s_cargarEstados()
        End If
    End Sub

    Sub s_inicializarControles()
        lbl_estado.Text = samm_web.web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "doc_documento_id_estadotipodocumento") & ":"
        lnk_menu.Text = samm_web.web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "lnk_menu")
        lnk_programacion.Text = samm_web.web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "lnk_programacion")
        ' The group must be bound before s_bindRqs, because the filter reads
        ' drp_grupo.SelectedValue.
        s_bindGrupo(f_int_grupoUsuarioActual(samm_web.web.f_int_usuarioActual))
        s_bindRqs(f_str_filtroOT_COO())
    End Sub

    Private Sub s_cargarEstados()
        With drp_estado
            ' The list is restricted to the requisition document type, drops the same CER and CAN
            ' codes the grid filter excludes, and is sorted by "orden".
            .DataSource = capadatos.samm_datos.doc_estadoTipoDocumento.f_dttdoc_estadoTipoDocumentos("estadoTipoDocumento_codigo<>'CER' and estadoTipoDocumento_codigo<>'CAN' and id_tipoDocumento=" & enu_tiposDocumentos.Requisicion, "orden", "id,estadoTipoDocumento", samm_web.web.f_str_empresaActual("doc_estadoTipoDocumento"))
            .DataTextField = "estadoTipoDocumento"
            .DataValueField = "id"
            .DataBind()
            .Items.Add(New ListItem("-seleccione-", "0"))
            .SelectedValue = "0"
        End With
    End Sub

    Private Function f_str_filtroOT_COO() As String
        ' The year 1900 serves as the "no date" marker, and the filter tests it through fecha.Year
        ' = 1900.
        Dim fecha As Date = New Date(1900, 1, 1)
        If Request.QueryString("fec") <> "" Then
            ' The conversion throws if "fec" is not a parseable date.
            fecha = CType(Request.QueryString("fec"), DateTime)
        End If
        Dim l_str_filtro As String = ""
        Dim l_int_estado As Integer = 0
        Dim l_int_grupo As Integer = 0

        If drp_estado.SelectedValue <> "" Then
            If CType(drp_estado.SelectedValue, Integer) > 0 Then
                l_int_estado = CType(drp_estado.SelectedValue, Integer)
            End If
        End If

        If drp_grupo.SelectedValue <> "" Then
            If CType(drp_grupo.SelectedValue, Integer) > 0 Then
                l_int_grupo = CType(drp_grupo.SelectedValue, Integer)
            End If
        End If

        ' This keeps requisitions whose parent work order is active, coordinated by the current
        ' user, and has at least one ort_programacion row. With a date, that row's desde_fh must
        ' fall between the date and the next day, both ends included. With a group, the row's user
        ' must be an active member of that group.
        l_str_filtro = "doc_documento_requisicion_id_documento in (select id from [doc_documento.ot] where active=1 and id_usuario_coordinador=" & samm_web.web.f_int_usuarioActual & " and id in (select [id_documento.ot] from ort_programacion where 1=1 " & IIf(fecha.Year = 1900, "", " and ort_programacion.desde_fh>=" & samm_datos.Idae.f_str_fechaBD(fecha)) & IIf(fecha.Year = 1900, "", " and ort_programacion.desde_fh<=" & samm_datos.Idae.f_str_fechaBD(fecha.AddDays(1))) & IIf(l_int_grupo = 0, "", " and ort_programacion.id_usuario in (select id from seg_usuario where active=1 and id_grupo=" & l_int_grupo & ")") & "))"
        ' The exclusion of CER and CAN is always appended. The status clause is added only when a
        ' positive status is selected.
        l_str_filtro &= IIf(l_int_estado = 0, "", " and doc_documento_requisicion_id_estadoTipoDocumento=" & l_int_estado) & " and doc_documento_requisicion_doc_estadoTipodocumento_estadotipodocumento_codigo<>'CER' and doc_documento_requisicion_doc_estadoTipodocumento_estadotipodocumento_codigo<>'CAN'"

        Return l_str_filtro
    End Function


    Private Function f_int_grupoUsuarioActual(p_int_idUsuario As Integer) As Integer
        Dim l_ousuario As New seg_usuario(p_int_idUsuario, -1)

        Return l_ousuario.a_int_id_grupo
    End Function

    Private Sub s_bindGrupo(p_int_grupoUsuarioActual As Integer)
        Dim dtt_grupos As DataTable = seg_grupo.f_dttseg_grupos("", "", "id,grupo", samm_web.web.f_str_empresaActual("seg_grupo"))

        With drp_grupo
            .DataSource = dtt_grupos
            .DataTextField = "grupo"
            .DataValueField = "id"
            .DataBind()
            .Items.Add(New ListItem("-seleccione-", "0"))
            ' s_bindGrupo is only reached on first load, so the Else branch in practice covers
            ' users whose group id is 0 or less.
            If Not IsPostBack And p_int_grupoUsuarioActual > 0 Then
                ' If the user's group id is not among the bound items, ASP.NET throws when
                ' SelectedValue is set.
                .SelectedValue = p_int_grupoUsuarioActual
            Else
                .SelectedValue = "0"
            End If

        End With
    End Sub

    Sub s_bindRqs(p_str_filtro As String)
        ' "'a' as usuario" only reserves a string column that the loop below overwrites. Rows are
        ' sorted by requisition date, oldest first.
        Dim dtt_datos As DataTable = capadatos.samm_datos.doc_documento_requisicion.f_dttdoc_documento_requisiciones(p_str_filtro, "doc_documento_requisicion_fecha_fh asc", "id,id_usuario_creo,'a' as usuario,doc_documento_requisicion_prefijo as [rq],doc_documento_requisicion_fecha_fh as [fecha],doc_documento_requisicion_doc_estadoTipoDocumento_estadoTipoDocumento as [estado],doc_documento_requisicion_documento_numero as [#],doc_documento_requisicion_ter_tercero_cliente_tercero as Cliente,ter_sucursal_sucursal as sucursal,doc_documento_requisicion_id_documento as id_ot,doc_documento_requisicion_doc_documento_padre_documento_numero as [#ot],doc_documento_requisicion_doc_documento_padre_prefijo as ott", samm_web.web.f_str_empresaActual("doc_documento.ot"))
        ' A separate seg_usuario lookup runs for every row, so the cost grows with the number of
        ' requisitions.
        For Each l_row As DataRow In dtt_datos.Rows
            ' recorre las filas de la consulta
            l_row("usuario") = New capadatos.samm_datos.seg_usuario(l_row("id_usuario_creo"), -1).a_str_nombre
        Next
        With grvRqs
            .DataSource = dtt_datos
            .DataBind()
        End With
    End Sub
#Region "Búsqueda"
    Protected Sub btn_buscar_Click(sender As Object, e As EventArgs) Handles btn_buscar.Click
        ' Each search re-reads the status, group and query-string date from scratch.
        s_bindRqs(f_str_filtroOT_COO())
    End Sub
#End Region

End Class
