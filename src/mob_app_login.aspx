<%@ Page AutoEventWireup="false" Inherits="samm_mobile.mob_app_login" %>
<!DOCTYPE html>
<html><head><meta charset="utf-8" /><meta name="viewport" content="width=device-width" /><title>Ingreso</title></head>
<body><form id="form1" runat="server">
Usuario: <asp:TextBox ID="txt_usuario" runat="server" /><br />
Clave: <asp:TextBox ID="txt_clave" runat="server" TextMode="Password" /><br />
<asp:Button ID="btn_ingresar" runat="server" Text="Ingresar" />
<asp:Label ID="lbl_mensaje" runat="server" ForeColor="Red" />
</form></body></html>
