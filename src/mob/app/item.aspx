<%@ Page AutoEventWireup="false" Inherits="samm_mobile.mob_app_item" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>Líneas del documento</title>
</head>
<body>
    <form id="frm_item" runat="server">
        <asp:HyperLink ID="hpl_menu" runat="server" NavigateUrl="../menu.aspx" />
        | <asp:HyperLink ID="hpl_volver" runat="server" />
        | <asp:HyperLink ID="hyp_Estado" runat="server" />
        <table>
            <tr>
                <td><asp:Label ID="lbl_ot" runat="server" Text="Documento:" /></td>
                <td><asp:Label ID="lbl_nuevoDOC" runat="server" /></td>
            </tr>
            <tr>
                <td>Cliente:</td>
                <td><asp:Label ID="lbl_cliente" runat="server" /></td>
            </tr>
            <tr>
                <td>Equipo:</td>
                <td><asp:Label ID="lbl_equipo" runat="server" /></td>
            </tr>
            <tr id="tr_bodega" runat="server">
                <td><asp:Label ID="lbl_bodega" runat="server" /></td>
                <td><asp:DropDownList ID="drpBodega" runat="server" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="lbl_repuesto" runat="server" /></td>
                <td><asp:TextBox ID="txt_buscarCatalogo" runat="server" />
                    <asp:Button ID="btn_buscarCatalogo" runat="server" Text="Buscar" /></td>
            </tr>
            <tr>
                <td></td>
                <td><asp:DropDownList ID="drpCatalogo" runat="server" AutoPostBack="True" /></td>
            </tr>
        </table>
        <asp:HyperLink ID="hyp_nuevoRepuesto" runat="server" />
        <asp:GridView ID="grv_items" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:TemplateField HeaderText="Id">
                    <ItemTemplate><asp:Label ID="lbl_id" runat="server" Text='<%# Eval("id") %>' /></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Ítem">
                    <ItemTemplate><%# Server.HtmlEncode(String.Concat(Eval("item_espacio"), Eval("item"), " (", Eval("catalogo"), ")")) %></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Cantidad">
                    <ItemTemplate><asp:TextBox ID="txt_cantidad" runat="server" Columns="6" Text='<%# Eval("cantidad") %>' /></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Urgente">
                    <ItemTemplate><asp:CheckBox ID="chb_urg" runat="server" Checked='<%# Convert.ToBoolean(Eval("esurgente")) %>' /></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="Incoterm">
                    <ItemTemplate><asp:DropDownList ID="drp_incoterm" runat="server" /></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField>
                    <ItemTemplate><asp:ImageButton ID="imbEliminar" runat="server" CommandName="Delete" AlternateText="Eliminar" /></ItemTemplate>
                </asp:TemplateField>
            </Columns>
        </asp:GridView>
        <asp:Button ID="btnCrear" runat="server" Text="Guardar" />
        <asp:Label ID="lbl_mensaje" runat="server" />
        <asp:ValidationSummary ID="vsm_ot" runat="server" />
    </form>
</body>
</html>
