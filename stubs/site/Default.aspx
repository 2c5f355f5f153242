<%@ Page Language="C#" Inherits="DotNetNuke.Framework.DefaultPage" %>
<!DOCTYPE html>
<html>
<head runat="server">
  <title>mfTabIFrame</title>
  <link href="DesktopModules/mfTabIFrame/Module.css" type="text/css" rel="stylesheet" />
</head>
<body>
  <form id="Form" runat="server">
    <asp:PlaceHolder ID="ContentPane" runat="server" />
  </form>
</body>
</html>
