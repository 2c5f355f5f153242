<%@ Control AutoEventWireup="false" Inherits="DotNetNuke.Modules.mfTabIFrame.mfTabIFrame" %>
<asp:Label ID="lblHeaderText" runat="server" />
<table cellpadding="0" cellspacing="0">
  <tr><td id="spnTab" runat="server"></td></tr>
</table>
<iframe id="htmIFrame" runat="server"></iframe>
<asp:Label ID="lblFooterText" runat="server" />
<div id="mfDisplay" runat="server"></div>
