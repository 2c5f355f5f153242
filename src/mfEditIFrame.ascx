<%@ Control AutoEventWireup="false" Inherits="DotNetNuke.Modules.mfTabIFrame.mfEditIFrame" %>
<%@ Register TagPrefix="dnn" Namespace="DotNetNuke.UI.UserControls" Assembly="DotNetNuke" %>
<dnn:SectionHeadControl ID="dshOptions" runat="server" Text="IFrame Options" CssClass="Head" />
<div id="pnlOptions" runat="server">
  <table>
    <tr><td><dnn:LabelControl ID="Header" runat="server" Text="Header Text" /></td>
        <td><dnn:TextEditor ID="txtHeaderText" runat="server" TextMode="MultiLine" Rows="4" Columns="60" /></td></tr>
    <tr><td><dnn:LabelControl ID="Footer" runat="server" Text="Footer Text" /></td>
        <td><dnn:TextEditor ID="txtFooterText" runat="server" TextMode="MultiLine" Rows="4" Columns="60" /></td></tr>
    <tr><td><dnn:LabelControl ID="plWidth" runat="server" Text="Width" /></td>
        <td><asp:TextBox ID="txtWidth" runat="server" /></td></tr>
    <tr><td><dnn:LabelControl ID="plHeight" runat="server" Text="Height" /></td>
        <td><asp:TextBox ID="txtHeight" runat="server" /></td></tr>
    <tr><td><dnn:LabelControl ID="plAutoHeight" runat="server" Text="Auto Height" /></td>
        <td><asp:CheckBox ID="cbAutoheight" runat="server" /></td></tr>
    <tr><td><dnn:LabelControl ID="plScrolling" runat="server" Text="Scrolling" /></td>
        <td><asp:DropDownList ID="cboScrolling" runat="server">
              <asp:ListItem Value="auto">Auto</asp:ListItem>
              <asp:ListItem Value="yes">Yes</asp:ListItem>
              <asp:ListItem Value="no">No</asp:ListItem>
            </asp:DropDownList></td></tr>
    <tr><td><dnn:LabelControl ID="plBorder" runat="server" Text="Border" /></td>
        <td><asp:DropDownList ID="cboBorder" runat="server">
              <asp:ListItem Value="0">No</asp:ListItem>
              <asp:ListItem Value="1">Yes</asp:ListItem>
            </asp:DropDownList></td></tr>
  </table>
</div>
<asp:LinkButton ID="cmdSave" runat="server" Text="Save" CssClass="CommandButton" />
<asp:LinkButton ID="cmdCancel" runat="server" Text="Cancel" CssClass="CommandButton" CausesValidation="false" />
<div id="mfDisplay" runat="server"></div>
