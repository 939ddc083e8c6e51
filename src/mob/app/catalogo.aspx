<%@ Page AutoEventWireup="false" Inherits="samm_mobile.mob_app_catalogo" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>Nuevo repuesto</title>
</head>
<body>
    <form id="frm_catalogo" runat="server">
        <asp:ValidationSummary ID="vsm_cat" runat="server" ValidationGroup="cat" />
        <table>
            <tr>
                <td><asp:Label ID="lbl_referencia" runat="server" /></td>
                <td><asp:TextBox ID="txt_referencia" runat="server" />
                    <asp:RequiredFieldValidator runat="server" ControlToValidate="txt_referencia" ValidationGroup="cat" ErrorMessage='<%$ Resources:res_etiquetas_mobile, cat_catalogo_codigoinventario %>' Text="*" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="lbl_descripcion" runat="server" /></td>
                <td><asp:TextBox ID="txt_descripcion" runat="server" />
                    <asp:RequiredFieldValidator runat="server" ControlToValidate="txt_descripcion" ValidationGroup="cat" ErrorMessage='<%$ Resources:res_etiquetas_mobile, cat_catalogo_catalogo %>' Text="*" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="lbl_familia" runat="server" /></td>
                <td><asp:DropDownList ID="drpFamilia" runat="server" />
                    <asp:RequiredFieldValidator runat="server" ControlToValidate="drpFamilia" ValidationGroup="cat" ErrorMessage='<%$ Resources:res_etiquetas_mobile, gen_familia_familia %>' Text="*" /></td>
            </tr>
            <tr>
                <td><asp:Label ID="lbl_marca" runat="server" /></td>
                <td><asp:DropDownList ID="drpMarca" runat="server" />
                    <asp:RequiredFieldValidator runat="server" ControlToValidate="drpMarca" ValidationGroup="cat" ErrorMessage='<%$ Resources:res_etiquetas_mobile, cat_marca_marca %>' Text="*" /></td>
            </tr>
        </table>
        <asp:Button ID="btnCrear" runat="server" Text="Crear" ValidationGroup="cat" />
        <asp:Label ID="lbl_mensaje" runat="server" />
    </form>
</body>
</html>
