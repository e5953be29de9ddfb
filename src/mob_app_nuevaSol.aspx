<%@ Page AutoEventWireup="false" Inherits="samm_mobile.mob_app_nuevaSol" %>
<!DOCTYPE html>
<html><head><meta charset="utf-8" /><meta name="viewport" content="width=device-width" /><title>Nueva solicitud</title></head>
<body><form id="form1" runat="server">
<asp:HyperLink ID="hpl_menu" runat="server" NavigateUrl="~/" /><br />
<asp:RadioButtonList ID="rbl_buscar" runat="server" RepeatDirection="Horizontal">
<asp:ListItem Value="0" Text="Cliente" Selected="True" /><asp:ListItem Value="1" Text="Equipo" />
</asp:RadioButtonList>
<asp:TextBox ID="txt_buscar" runat="server" /> <asp:Button ID="btn_buscar" runat="server" Text="Buscar" CausesValidation="false" /><br />
<asp:Label ID="lbl_cliente" runat="server" /><br />
<asp:DropDownList ID="drpCliente" runat="server" AutoPostBack="true" />
<asp:RequiredFieldValidator ID="rfv_cliente" runat="server" ControlToValidate="drpCliente" ErrorMessage="Cliente" Text="*" /><br />
<asp:Label ID="lbl_sucursal" runat="server" /><br />
<asp:DropDownList ID="drpSucursal" runat="server" AutoPostBack="true" />
<asp:RequiredFieldValidator ID="rfv_sucursal" runat="server" ControlToValidate="drpSucursal" ErrorMessage="Sucursal" Text="*" /><br />
<asp:Label ID="lbl_equipo" runat="server" /><br />
<asp:DropDownList ID="drpEquipo" runat="server" AutoPostBack="true" />
<asp:Image ID="img_garantia" runat="server" ImageUrl="~/images/garantia.png" AlternateText="Garantía" Visible="false" />
<asp:Image ID="img_contrato" runat="server" ImageUrl="~/images/contrato.png" AlternateText="Contrato" Visible="false" /><br />
<asp:Label ID="lbl_subtipo" runat="server" /><br />
<asp:DropDownList ID="drpSubtipo" runat="server" /><br />
<asp:Label ID="lbl_prioridad" runat="server" /><br />
<asp:DropDownList ID="drpPrioridad" runat="server" /><br />
<asp:Label ID="lbl_depto" runat="server" /><br />
<asp:DropDownList ID="drpDepartamento" runat="server" /><br />
<asp:Label ID="lbl_motivo" runat="server" /><br />
<asp:DropDownList ID="drpMotivoServicio" runat="server" AutoPostBack="true" /><br />
<asp:Label ID="lbl_observaciones" runat="server" /><br />
<asp:TextBox ID="txtMotivo" runat="server" TextMode="MultiLine" Rows="4" />
<asp:RequiredFieldValidator ID="rfv_motivo" runat="server" ControlToValidate="txtMotivo" ErrorMessage="Observaciones" Text="*" /><br />
<asp:Button ID="btnCrear" runat="server" Text="Crear" /><br />
<asp:Label ID="lbl_mensaje" runat="server" ForeColor="Red" />
<asp:ValidationSummary ID="vsm_sol" runat="server" />
<asp:Label ID="lbl_nuevaSOL" runat="server" Font-Bold="true" /><br />
<asp:HyperLink ID="hyp_nuevaSOL" runat="server" NavigateUrl="~/mob_app_nuevaSol.aspx" Visible="false" />
<asp:HyperLink ID="hyp_imprimir" runat="server" Visible="false" />
<asp:HyperLink ID="hyp_nuevaOT" runat="server" Visible="false" />
</form></body></html>
