' Lets an editor view and change the stored settings that the mfTabIFrame display control reads:
' header and footer text, frame height and width, scrolling, border and the x-autoheight flag. On
' the first request the stored values are loaded into the form. Save writes every field back under
' the same setting keys and redirects to the module's page. Cancel only redirects.
#Region " Namespaces "
Imports System
Imports System.Web.UI.WebControls

Imports DotNetNuke
Imports DotNetNuke.Common.Globals
Imports DotNetNuke.Entities
Imports DotNetNuke.Services
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Services.Exceptions.Exceptions
Imports DotNetNuke.Services.Localization
Imports DotNetNuke.Entities.Modules

#End Region

Partial Public Class mfEditIFrame
    Inherits Entities.Modules.PortalModuleBase

#Region " Private Members "

#End Region

#Region " Event Handlers "

#End Region

#Region " Base Method Implementations "

    ''' <summary>
    ''' Fields load only on the first request and only when there is a real module ID. On a postback
    ''' the controls keep the values the user posted, so Save stores what was typed. Any failure
    ''' goes to ProcessModuleLoadException.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If (Not Page.IsPostBack) AndAlso (ModuleId > 0) Then
                'load data
                BindData()
                mfDisplay.InnerHtml = "mfTabIFrame Powered By Brightway Studio"
            End If
        Catch exc As Exception
            ProcessModuleLoadException(Me, exc)
        End Try
    End Sub
    ''' <summary>
    ''' Stored settings are bound only on the first request, so posted edits are not overwritten.
    ''' BindParameters runs on every call.
    ''' </summary>
    Private Sub BindData(Optional ByVal ShowAddParamRow As Boolean = False)
        If Not IsPostBack Then
            BindSettings()
        End If
        BindParameters(ShowAddParamRow)
    End Sub
    ''' <summary>
    ''' A missing setting key comes back as Nothing, and CType turns it into Nothing, so the text
    ''' box shows as empty.
    ''' </summary>
    Private Sub BindSettings()
        txtHeaderText.Text = CType(Settings.Item("headertext"), String)
        txtFooterText.Text = CType(Settings.Item("footertext"), String)

        txtHeight.Text = CType(Settings.Item("height"), String)
        txtWidth.Text = CType(Settings.Item("width"), String)

        ' A selection is tried only for a non-empty stored value. A value that matches no list
        ' item throws, and the empty Catch keeps the list's default selection.
        If CType(Settings.Item("scrolling"), String) <> "" Then
            Try
                cboScrolling.SelectedValue = CType(Settings.Item("scrolling"), String)
            Catch
            End Try
        End If
        If CType(Settings.Item("frameborder"), String) <> "" Then
            Try
                cboBorder.SelectedValue = CType(Settings.Item("frameborder"), String)
            Catch
            End Try
        End If

        ' TryParse writes its result straight into Checked. Text that is missing or not a boolean
        ' leaves the box unchecked.
        Boolean.TryParse(CType(Settings.Item("x-autoheight"), String), cbAutoheight.Checked)

    End Sub
    Private Sub BindParameters(Optional ByVal ShowAddRow As Boolean = False)

    End Sub

    Protected Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try

            ' If validation fails, nothing is saved and there is no redirect, so the form shows
            ' again with its messages.
            If Page.IsValid Then
                Dim oModules As New ModuleController

                oModules.UpdateModuleSetting(ModuleId, "headertext", txtHeaderText.Text)
                oModules.UpdateModuleSetting(ModuleId, "footertext", txtFooterText.Text)

                oModules.UpdateModuleSetting(ModuleId, "height", txtHeight.Text)
                ' The checkbox is stored as "True" or "False". The display side tests for the
                ' exact text "False" to decide whether to use the stored height.
                oModules.UpdateModuleSetting(ModuleId, "x-autoheight", CType(cbAutoheight.Checked, String))
                oModules.UpdateModuleSetting(ModuleId, "width", txtWidth.Text)
                oModules.UpdateModuleSetting(ModuleId, "scrolling", cboScrolling.SelectedValue)
                oModules.UpdateModuleSetting(ModuleId, "frameborder", cboBorder.SelectedValue)

                oModules.UpdateModuleSetting(ModuleId, "allowtransparency", "")

                ' redirect back to the page
                Response.Redirect(NavigateURL(), True)

            End If
        Catch exc As Exception
            ProcessModuleLoadException(Me, exc)
        End Try
    End Sub

    Protected Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try

            ' redirect back to the page
            Response.Redirect(NavigateURL(), True)

        Catch exc As Exception
            ProcessModuleLoadException(Me, exc)
        End Try
    End Sub


    ''' <summary>
    ''' True for members of the portal's administrator role or for super users.
    ''' </summary>
    Private ReadOnly Property IsAdmin() As Boolean
        Get
            Return UserInfo.IsInRole(PortalSettings.AdministratorRoleName) Or UserInfo.IsSuperUser
        End Get
    End Property

#End Region

End Class
