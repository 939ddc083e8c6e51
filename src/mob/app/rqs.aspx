<%@ Page AutoEventWireup="false" Inherits="samm_mobile.mob_app_rqs" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>Requisiciones</title>
</head>
<body>
    <form id="frm_rqs" runat="server">
        <asp:HyperLink ID="lnk_menu" runat="server" NavigateUrl="../menu.aspx" />
        | <asp:HyperLink ID="lnk_programacion" runat="server" NavigateUrl="../srv/programacion.aspx" />
        <table>
            <tr>
                <td><asp:Label ID="lbl_estado" runat="server" /></td>
                <td><asp:DropDownList ID="drp_estado" runat="server" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="lbl_grupo" runat="server" Text="Grupo:" /></td>
                <td><asp:DropDownList ID="drp_grupo" runat="server" /></td>
            </tr>
        </table>
        <asp:Button ID="btn_buscar" runat="server" Text="Buscar" />
        <asp:GridView ID="grvRqs" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:HyperLinkField HeaderText="RQ" DataTextField="#" DataNavigateUrlFields="id" DataNavigateUrlFormatString="item.aspx?doc={0}" />
                <asp:BoundField HeaderText="Fecha" DataField="fecha" DataFormatString="{0:yyyy-MM-dd}" />
                <asp:BoundField HeaderText="Estado" DataField="estado" />
                <asp:BoundField HeaderText="Creó" DataField="usuario" />
                <asp:BoundField HeaderText="Cliente" DataField="Cliente" />
                <asp:BoundField HeaderText="Sucursal" DataField="sucursal" />
                <asp:BoundField HeaderText="OT" DataField="#ot" />
            </Columns>
        </asp:GridView>
    </form>
</body>
</html>
