' Stand-in for the host program's module base class, actions, settings store, user and portal.
Imports System.IO
Imports DotNetNuke.Common.Utilities

Namespace Security
    Public Enum SecurityAccessLevel
        Edit = 1
    End Enum
End Namespace

Namespace Entities.Users
    ''' <summary>The stand-in host has no sign-in: its one user is the host.</summary>
    Public Class UserInfo
        Public ReadOnly Property IsSuperUser As Boolean = True
        Public Function IsInRole(ByVal role As String) As Boolean
            ' Any role name gives True, whereas DotNetNuke checks the user's actual roles.
            Return True
        End Function
    End Class
End Namespace

Namespace Entities.Portals
    Public Class PortalSettings
        Public Property HomeDirectory As String
        Public ReadOnly Property AdministratorRoleName As String = "Administrators"
    End Class
End Namespace

Namespace Entities.Modules

    Public Interface IActionable
        ReadOnly Property ModuleActions As Actions.ModuleActionCollection
    End Interface

    Public Class ModuleController
        Public Sub UpdateModuleSetting(ByVal ModuleId As Integer, ByVal SettingName As String, ByVal SettingValue As String)
            SqlHelper.ExecuteNonQuery(Config.GetConnectionString(), "UpdateModuleSetting", ModuleId, SettingName, SettingValue)
        End Sub

        Public Function GetModuleSettings(ByVal ModuleId As Integer) As Hashtable
            Dim settings As New Hashtable
            Using dr As IDataReader = SqlHelper.ExecuteReader(Config.GetConnectionString(), "GetModuleSettings", ModuleId)
                While dr.Read
                    settings(dr.GetString(0)) = dr.GetString(1)
                End While
            End Using
            Return settings
        End Function
    End Class

    Public Class PortalModuleBase
        Inherits UserControl

        Private _nextActionId As Integer = -1

        Public Property ModuleId As Integer = -1
        Public Property PortalId As Integer

        ''' <summary>Read from the host's settings table once a request, when the host loads the module (Init).</summary>
        Public ReadOnly Property Settings As Hashtable

        Protected Overrides Sub OnInit(ByVal e As EventArgs)
            _Settings = New ModuleController().GetModuleSettings(ModuleId)
            MyBase.OnInit(e)
        End Sub

        Public ReadOnly Property LocalResourceFile As String
            Get
                Return TemplateSourceDirectory & "/App_LocalResources/" & Path.GetFileName(AppRelativeVirtualPath)
            End Get
        End Property

        Public ReadOnly Property UserInfo As New Users.UserInfo

        Public ReadOnly Property PortalSettings As Portals.PortalSettings
            Get
                Return New Portals.PortalSettings With {.HomeDirectory = ResolveUrl("~/Portals/" & PortalId & "/")}
            End Get
        End Property

        Public Function EditUrl(ByVal ControlKey As String) As String
            ' Only mid and ctl go into the address, whereas DotNetNuke's EditUrl also carries the
            ' page's tabid.
            Return ResolveUrl("~/Default.aspx") & "?mid=" & ModuleId & "&ctl=" & ControlKey
        End Function

        Public Function GetNextActionID() As Integer
            _nextActionId += 1
            Return _nextActionId
        End Function
    End Class

End Namespace

Namespace Entities.Modules.Actions

    Public NotInheritable Class ModuleActionType
        Public Const AddContent As String = "AddContent.Action"
    End Class

    Public Class ModuleAction
        Public Property ID As Integer
        Public Property Title As String
        Public Property CommandName As String
        Public Property Url As String
        Public Property Visible As Boolean
    End Class

    Public Class ModuleActionCollection
        Inherits CollectionBase

        ''' <summary>
        ''' CmdArg, Icon, UseActionEvent, Secure and NewWindow are dropped, while DotNetNuke keeps
        ''' them on the action and uses Secure to decide who may see it.
        ''' </summary>
        Public Function Add(ByVal ID As Integer, ByVal Title As String, ByVal CmdName As String, ByVal CmdArg As String, ByVal Icon As String, ByVal Url As String, ByVal UseActionEvent As Boolean, ByVal Secure As Security.SecurityAccessLevel, ByVal Visible As Boolean, ByVal NewWindow As Boolean) As ModuleAction
            Dim action As New ModuleAction With {.ID = ID, .Title = Title, .CommandName = CmdName, .Url = Url, .Visible = Visible}
            List.Add(action)
            Return action
        End Function
    End Class

End Namespace
