<%@ Control AutoEventWireup="false" Inherits="DotNetNuke.Modules.mfTabIFrame.mfEditIFrameTabCSS" %>
<%@ Register TagPrefix="dnn" Namespace="DotNetNuke.UI.UserControls" Assembly="DotNetNuke" %>
<dnn:SectionHeadControl ID="SectionHead1" runat="server" Text="Tab" CssClass="Head" />
<div id="pnlTabGrid" runat="server">
  <table>
    <tr><td><dnn:LabelControl ID="lblFontFamily" runat="server" Text="Font Family" /></td><td><asp:DropDownList ID="txtFontFamily" runat="server" /></td></tr>
    <tr><td><dnn:LabelControl ID="lblColor" runat="server" Text="Font Color" /></td><td><input type="text" id="txtFontColor" runat="server" data-jscolor="{hash:false}" /></td></tr>
    <tr><td><dnn:LabelControl ID="lblFontStyle" runat="server" Text="Font Style" /></td><td><asp:DropDownList ID="txtFontStyle" runat="server" /></td></tr>
    <tr><td><dnn:LabelControl ID="lblFontSize" runat="server" Text="Font Size" /></td><td><asp:DropDownList ID="txtFontSize" runat="server" /></td></tr>
    <tr><td><dnn:LabelControl ID="lblBackColor" runat="server" Text="Back Color" /></td><td><input type="text" id="txtBackColor" runat="server" data-jscolor="{hash:false}" /></td></tr>
    <tr><td><dnn:LabelControl ID="lblFontWeight" runat="server" Text="Font Weight" /></td><td><asp:DropDownList ID="txtFontWeight" runat="server" /></td></tr>
  </table>
</div>
<dnn:SectionHeadControl ID="SectionHead2" runat="server" Text="Hover Tab" CssClass="Head" />
<div id="pnlHover" runat="server">
  <table>
    <tr><td>Font Family</td><td><asp:DropDownList ID="txtHFontFamily" runat="server" /></td></tr>
    <tr><td>Font Color</td><td><input type="text" id="txtHFontColor" runat="server" data-jscolor="{hash:false}" /></td></tr>
    <tr><td><dnn:LabelControl ID="Label1" runat="server" Text="Font Style" /></td><td><asp:DropDownList ID="txtHFontStyle" runat="server" /></td></tr>
    <tr><td><dnn:LabelControl ID="Label2" runat="server" Text="Font Size" /></td><td><asp:DropDownList ID="txtHFontSize" runat="server" /></td></tr>
    <tr><td><dnn:LabelControl ID="Label3" runat="server" Text="Back Color" /></td><td><input type="text" id="txtHBackColor" runat="server" data-jscolor="{hash:false}" /></td></tr>
    <tr><td>Font Weight</td><td><asp:DropDownList ID="txtHFontWeight" runat="server" /></td></tr>
  </table>
</div>
<dnn:SectionHeadControl ID="SectionHead3" runat="server" Text="Active Tab" CssClass="Head" />
<div id="pnlActive" runat="server">
  <table>
    <tr><td>Font Family</td><td><asp:DropDownList ID="txtAFontFamily" runat="server" /></td></tr>
    <tr><td>Font Color</td><td><input type="text" id="txtAFontColor" runat="server" data-jscolor="{hash:false}" /></td></tr>
    <tr><td>Font Style</td><td><asp:DropDownList ID="txtAFontStyle" runat="server" /></td></tr>
    <tr><td>Font Size</td><td><asp:DropDownList ID="txtAFontSize" runat="server" /></td></tr>
    <tr><td>Back Color</td><td><input type="text" id="txtABackColor" runat="server" data-jscolor="{hash:false}" /></td></tr>
    <tr><td>Font Weight</td><td><asp:DropDownList ID="txtAFontWeight" runat="server" /></td></tr>
  </table>
</div>
<div id="pnlCSS" runat="server">
  <asp:CheckBox ID="chkDefault" runat="server" Text="Use default CSS" />
</div>
<input type="hidden" id="inpHide" runat="server" />
<asp:LinkButton ID="cmdApplyCSS" runat="server" Text="Apply" CssClass="CommandButton" />
<asp:LinkButton ID="cmdCancel" runat="server" Text="Cancel" CssClass="CommandButton" />
<div id="mfDisplay" runat="server"></div>
