<%@ Page AutoEventWireup="false" Inherits="samm_mobile.mob_app_consultaRef" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>Consulta de referencias</title>
</head>
<body>
    <form id="frm_consultaRef" runat="server">
        <asp:HyperLink ID="lnk_menu" runat="server" NavigateUrl="../menu.aspx" />
        <table>
            <tr>
                <td><asp:Label ID="lbl_tipo" runat="server" /></td>
                <td><asp:DropDownList ID="drp_tipo" runat="server" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="lbl_catalogo" runat="server" /></td>
                <td><asp:TextBox ID="txt_catalogo" runat="server" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="lbl_bodega" runat="server" /></td>
                <td><asp:DropDownList ID="drpBodega" runat="server" /></td>
            </tr>
        </table>
        <asp:Button ID="btn_buscar" runat="server" Text="Buscar" />
        <asp:GridView ID="grvRef" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundField HeaderText="Referencia" DataField="catalogo" />
                <asp:BoundField HeaderText="Lista" DataField="lista" />
                <asp:BoundField HeaderText="Precio" DataField="precio" DataFormatString="{0:N2}" />
                <asp:BoundField HeaderText="Existencia" DataField="existencia" />
            </Columns>
        </asp:GridView>
    </form>
</body>
</html>
