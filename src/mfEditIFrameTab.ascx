<%@ Control AutoEventWireup="false" Inherits="DotNetNuke.Modules.mfTabIFrame.mfEditIFrameTab" %>
<%@ Register TagPrefix="dnn" Namespace="DotNetNuke.UI.UserControls" Assembly="DotNetNuke" %>
<dnn:SectionHeadControl ID="SectionHead1" runat="server" Text="Tabs" CssClass="Head" />
<div id="pnlTabGrid" runat="server">
  <asp:GridView ID="grdTabbedIframe" runat="server" AutoGenerateColumns="false">
    <Columns>
      <asp:TemplateField HeaderText="TabId">
        <ItemTemplate><asp:HiddenField ID="hdnID" runat="server" Value='<%# Eval("ID") %>' /><asp:Label ID="lblTabId" runat="server" Text='<%# Eval("TabId") %>' /></ItemTemplate>
      </asp:TemplateField>
      <asp:TemplateField HeaderText="TabName">
        <ItemTemplate><asp:Label ID="lblTabName" runat="server" Text='<%# Eval("TabName") %>' /></ItemTemplate>
        <EditItemTemplate><asp:TextBox ID="txtTabName" runat="server" Text='<%# Eval("TabName") %>' /></EditItemTemplate>
      </asp:TemplateField>
      <asp:TemplateField HeaderText="TabSource">
        <ItemTemplate><asp:Label ID="lblTabSource" runat="server" Text='<%# Eval("TabSrc") %>' /></ItemTemplate>
        <EditItemTemplate><dnn:UrlControl ID="txtTabSource" runat="server" Url='<%# Eval("TabSrc") %>' /></EditItemTemplate>
      </asp:TemplateField>
      <asp:TemplateField HeaderText="Up">
        <ItemTemplate><asp:ImageButton ID="imgUp" runat="server" AlternateText="Up" ImageUrl="~/images/up.gif" OnClick="grdRowUp" /></ItemTemplate>
      </asp:TemplateField>
      <asp:TemplateField HeaderText="Down">
        <ItemTemplate><asp:ImageButton ID="imgDn" runat="server" AlternateText="Down" ImageUrl="~/images/dn.gif" OnClick="grdRowDown" /></ItemTemplate>
      </asp:TemplateField>
      <asp:CommandField ShowEditButton="true" ShowDeleteButton="true" />
    </Columns>
  </asp:GridView>
</div>
<ul id="ulError" runat="server" class="NormalRed"></ul>
<asp:LinkButton ID="cmdAddParam" runat="server" Text="Add" CssClass="CommandButton" />
<asp:LinkButton ID="cmdCancel" runat="server" Text="Cancel" CssClass="CommandButton" />
<div id="mfDisplay" runat="server"></div>
