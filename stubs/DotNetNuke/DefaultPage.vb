' Stand-in for the host program's page: for ?mid=N&ctl=Key it loads the control that a module manifest
' registers under that key, else the view of the page's modules (or of module N), each with its actions as links.
Imports System.IO
Imports System.Xml
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Entities.Modules

Namespace Framework

    Public Class DefaultPage
        Inherits Page

        Protected ContentPane As PlaceHolder

        Protected Overrides Sub OnInit(ByVal e As EventArgs)
            MyBase.OnInit(e)
            Dim controlKey As String = If(Request.QueryString("ctl"), "")
            Dim controlSrc As String = Nothing
            For Each manifest As String In Directory.GetFiles(Server.MapPath("~/DesktopModules"), "*.dnn", SearchOption.AllDirectories)
                Dim document As New XmlDocument
                document.Load(manifest)
                For Each control As XmlNode In document.SelectNodes("//control")
                    Dim key As XmlNode = control.SelectSingleNode("key")
                    ' The last control with this key in any manifest wins for every module,
                    ' whereas DotNetNuke looks the key up only in each module's own definition.
                    If If(key Is Nothing, "", key.InnerText) = controlKey Then
                        controlSrc = "~/DesktopModules/" & Path.GetFileName(Path.GetDirectoryName(manifest)) & "/" & control.SelectSingleNode("src").InnerText
                    End If
                Next
            Next
            Using dr As IDataReader = SqlHelper.ExecuteReader(Config.GetConnectionString(), "GetModules")
                While dr.Read
                    If Request.QueryString("mid") Is Nothing OrElse Request.QueryString("mid") = dr.GetInt32(0).ToString() Then
                        AddModule(dr.GetInt32(0), dr.GetInt32(1), controlSrc)
                    End If
                End While
            End Using
        End Sub

        Private Sub AddModule(ByVal moduleId As Integer, ByVal portalId As Integer, ByVal controlSrc As String)
            Dim objModule As PortalModuleBase = CType(LoadControl(controlSrc), PortalModuleBase)
            objModule.ID = "Module" & moduleId
            objModule.ModuleId = moduleId
            objModule.PortalId = portalId
            ContentPane.Controls.Add(objModule)
            If TypeOf objModule Is IActionable Then
                For Each action As Actions.ModuleAction In CType(objModule, IActionable).ModuleActions
                    If action.Visible Then ContentPane.Controls.Add(New HyperLink With {.Text = action.Title, .NavigateUrl = action.Url, .CssClass = "ModuleAction"})
                Next
            End If
        End Sub

    End Class

End Namespace
