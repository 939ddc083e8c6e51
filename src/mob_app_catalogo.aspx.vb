' Mobile page that creates a spare-part catalog entry and adds it straight away as an item to the
' document whose id comes in the "doc" query string. On first load it fills the family and brand
' drop-downs and sets the labels from resource files. On the create click it validates the code,
' inserts the record, adds one unit to the document and redirects to the item page for that
' document. Any validation or insert message is shown in lbl_mensaje and the user stays on the
' page.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.Common
Imports capadatos
Imports samm_web.web

Partial Public Class mob_app_catalogo
    Inherits samm_web.FormularioMobile
    Implements System.Web.SessionState.IRequiresSessionState

#Region "formularios"

    Public Sub s_cargarFamilias()
        With drpFamilia
            ' The list values are record ids, so the create handler can convert SelectedValue with
            ' CInt.
            .DataSource = samm_datos.gen_familia.f_dttgen_familias("", "", "id,familia", f_str_empresaActual("gen_familia"))
            .DataValueField = "id"
            .DataTextField = "familia"
            .DataBind()
        End With
    End Sub

    Public Sub s_cargarMarcas()
        With drpMarca
            .DataSource = samm_datos.cat_marca.f_dttcat_marcas("", "", "id,marca", f_str_empresaActual("cat_marca"))
            .DataValueField = "id"
            .DataTextField = "marca"
            .DataBind()
        End With
    End Sub

#End Region


#Region "Page"

    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        ' Binding only on the first request keeps the user's drop-down selections across
        ' postbacks; rebinding would reset them.
        If Not IsPostBack Then
            s_cargarFamilias()
            s_cargarMarcas()
            s_inicializarControles()

            vsm_cat.HeaderText = f_str_textoDesdeArchivoRecurso("res_mensajes", "camposObligatorios")

        End If
    End Sub

    Sub s_inicializarControles()

        lbl_referencia.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "cat_catalogo_codigoinventario") & ":"
        lbl_descripcion.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "cat_catalogo_catalogo") & ":"
        lbl_familia.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "gen_familia_familia") & ":"
        lbl_marca.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "cat_marca_marca") & ":"

    End Sub

    Protected Sub btnCrear_Click(sender As Object, e As System.EventArgs) Handles btnCrear.Click
        Dim strError As String

        strError = samm_logica.Catalogo.f_str_validarCodigo(txt_referencia.Text, 0, f_str_empresaActual("cat_catalogo"))
        ' The validator returns an empty string when the code is acceptable; any other text is
        ' shown after the localized invalid-code prefix.
        If strError = "" Then
            Dim cat As New samm_datos.cat_catalogo_repuesto(f_int_usuarioActual())
            With cat
                .a_int_id_subTipoCatalogo = 3
                .a_str_catalogo = txt_descripcion.Text
                .a_str_catalogo_repuesto = txt_descripcion.Text
                .a_str_catalogo_codigo = txt_referencia.Text
                .a_str_codigoInventario = txt_referencia.Text
                .a_int_id_familia = CInt(drpFamilia.SelectedValue)
                .a_int_id_marca = CInt(drpMarca.SelectedValue)
                ' An empty result means the insert succeeded; any other text is the message shown
                ' to the user.
                lbl_mensaje.Text = .f_strInsertar(f_str_licencia(True), f_str_empresaActual("cat_catalogo"), Nothing)
                ' The new id is read from the object after the insert, so the insert must finish
                ' first.
                If lbl_mensaje.Text = "" Then
                    'Creado. Se puede agregar a la nota
                    s_insertarItem(.a_int_id)
                    ' Sends the same document id back so the item page reopens that document.
                    Response.Redirect("item.aspx?doc=" & Request.QueryString("doc"))
                End If
            End With
        Else
            lbl_mensaje.Text = f_str_textoDesdeArchivoRecurso("res_mensajes", "codigoNoValido") & ": " & strError
        End If
    End Sub

    Private Sub s_insertarItem(p_int_idCatalogo As Integer)
        ' The catalog record is reloaded to get its name and sale price for the new item.
        Dim catalogo As New capadatos.samm_datos.cat_catalogo(p_int_idCatalogo, -1)
        Dim doc_item As New samm_datos.doc_itemDocumento(f_int_usuarioActual)

        doc_item.a_str_itemDocumento = catalogo.a_str_catalogo
        doc_item.a_int_id_catalogo = p_int_idCatalogo
        ' CInt throws if "doc" is missing or not numeric.
        doc_item.a_int_id_documento = CInt(Request.QueryString("doc"))
        doc_item.a_dbl_cantidadPlaneado = 1
        doc_item.a_dbl_valorUnitarioPlaneado = catalogo.a_dbl_precioVenta

        samm_logica.Documento.f_str_guardarItemDocumento(doc_item, True, f_str_licencia(True), f_str_empresaActual("doc_itemDocumwento"), f_int_usuarioActual(), True, 0, "")

    End Sub


#End Region

End Class
