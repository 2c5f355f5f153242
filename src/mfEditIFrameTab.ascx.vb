' Lets an editor manage a module's list of named iframe tabs in a GridView, where each tab has a
' name, a source URL and a position. Every grid event reads values from the row's template
' controls, passes an mfIFrameTabs_Entity keyed by ModuleId to Controller, and then calls BindData
' to reload the grid from storage. Adding a tab appends a blank entity and opens it in edit mode.
' RowEditing stores the original tab name in the "editTabName" module setting, and isValidEntry
' reads it back on update so a tab can keep its own name.
Imports System
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports DotNetNuke
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Entities
Imports DotNetNuke.Security
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Services.Localization
Imports DotNetNuke.UI

Partial Public Class mfEditIFrameTab
    Inherits Entities.Modules.PortalModuleBase

#Region " Control Names "

    ''' <summary>
    ''' IDs passed to FindControl in the grid's row templates. Each must match the control ID in the
    ''' markup, or the CType casts fail on Nothing.
    ''' </summary>
    Private NotInheritable Class ControlNames
        Public Const IFrameTabName As String = "txtTabName"
        Public Const IFrameTabSrc As String = "txtTabSource"
        Public Const IFrameID As String = "hdnID"
        Public Const IFrameTabId As String = "lblTabId"
        Public Const IFrameTabIdTextBox As String = "txtTabId"

        Public Const IFrameImgUp As String = "imgUp"
        Public Const IFrameImgDown As String = "imgDn"

        Public Const IFrameISInternalSRCView As String = "chkIsInternalSrcView"
        Public Const IFrameISInternalSRC As String = "chkIsInternalSrc"

    End Class

#End Region

#Region "Event Handlers"

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Only the first request binds the grid. Postbacks rely on the grid's view state until
            ' an event handler calls BindData.
            If Not Page.IsPostBack AndAlso ModuleId > 0 Then
                Localization.LocalizeGridView(grdTabbedIframe, LocalResourceFile)
                BindData()
                mfDisplay.InnerHtml = "mfTabIFrame Powered By Obdanor Solutions"
            End If
            ' Cleared on every request before any postback event runs, so a message set by
            ' RowUpdating shows only on the response that produced it.
            ulError.InnerHtml = String.Empty
        Catch exc As Exception
            ProcessModuleLoadException(Me, exc)

        End Try
    End Sub

    Protected Sub cmdAddParam_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAddParam.Click
        Try
            SaveEditRow(sender, cmdAddParam)
            grdTabbedIframe.EditIndex = -1
            ' Any current edit is dropped first, then BindData(True) appends a blank row and puts
            ' the grid's edit index on it.
            BindData(True)
        Catch exc As Exception
            ProcessModuleLoadException(Me, exc)

        End Try
    End Sub

#Region " GridView Events "
    Protected Sub grdTabbedIframe_RowDeleting(ByVal sender As Object, _
      ByVal e As System.Web.UI.WebControls.GridViewDeleteEventArgs) Handles grdTabbedIframe.RowDeleting
        Try
            Dim objmfIFrameTabs_Entity As New mfIFrameTabs_Entity
            Dim row As GridViewRow = grdTabbedIframe.Rows(e.RowIndex)

            ' The hidden field holds the stored record ID, which is separate from the displayed
            ' TabId position.
            objmfIFrameTabs_Entity.ID = CType(CType(row.FindControl(ControlNames.IFrameID), HiddenField).Value, Integer)
            objmfIFrameTabs_Entity.ModuleId = ModuleId

            Dim objController As New Controller()
            objController.mfTabIFrame_DeleteTab(objmfIFrameTabs_Entity)

            BindData()

        Catch exc As Exception
            ProcessModuleLoadException(Me, exc)

        End Try
    End Sub

    Protected Sub grdTabbedIframe_RowUpdating(ByVal sender As Object, ByVal e As GridViewUpdateEventArgs) Handles grdTabbedIframe.RowUpdating
        Try
            Dim objmfIFrameTabs_Entity As New mfIFrameTabs_Entity
            Dim row As GridViewRow = grdTabbedIframe.Rows(e.RowIndex)

            objmfIFrameTabs_Entity.ID = CType(CType(row.FindControl(ControlNames.IFrameID), HiddenField).Value, Integer)
            objmfIFrameTabs_Entity.ModuleId = ModuleId
            objmfIFrameTabs_Entity.TabName = CType(row.FindControl(ControlNames.IFrameTabName), TextBox).Text
            objmfIFrameTabs_Entity.TabSrc = CType(row.FindControl(ControlNames.IFrameTabSrc), UI.UserControls.UrlControl).Url

            ' An empty string means the entry passed validation. Otherwise it holds one or more
            ' <li> items for the error list.
            Dim strValidEntry As String = isValidEntry(objmfIFrameTabs_Entity)
            If strValidEntry.CompareTo(String.Empty) <> 0 Then
                ulError.InnerHtml = strValidEntry
                ' Leaves without rebinding, so the row stays in edit mode with the user's input
                ' still in it.
                Exit Sub
            End If
            ulError.InnerHtml = strValidEntry

            If objmfIFrameTabs_Entity.IsValid Then
                Dim objController As New Controller()
                ' The blank entity added by BindParameters(True) reaches this point as a new
                ' record, so it is inserted rather than updated.
                If objmfIFrameTabs_Entity.IsNew Then
                    objController.mfTabIFrame_AddTab(objmfIFrameTabs_Entity)
                Else
                    objController.mfTabIFrame_UpdateTab(objmfIFrameTabs_Entity)
                End If
            End If
            grdTabbedIframe.EditIndex = -1
            BindData()

        Catch exc As Exception
            ProcessModuleLoadException(Me, exc)

        End Try
    End Sub

    Protected Sub grdTabbedIframe_RowCancelingEdit(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCancelEditEventArgs) Handles grdTabbedIframe.RowCancelingEdit
        grdTabbedIframe.EditIndex = -1
        BindData()
    End Sub

    Protected Sub grdTabbedIframe_RowEditing(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewEditEventArgs) Handles grdTabbedIframe.RowEditing
        Dim objModuleController As Entities.Modules.ModuleController = New Entities.Modules.ModuleController
        ' Saves the name shown before editing starts. isValidEntry compares against it so that
        ' keeping the same name does not count as a duplicate.
        objModuleController.UpdateModuleSetting(ModuleId, "editTabName", CType(grdTabbedIframe.Rows(e.NewEditIndex).FindControl("lblTabName"), Label).Text)
        Try
            SaveEditRow(sender, grdTabbedIframe)
            grdTabbedIframe.EditIndex = e.NewEditIndex
            grdTabbedIframe.SelectedIndex = -1
            BindData()
        Catch exc As Exception
            ProcessModuleLoadException(Me, exc)

        End Try
    End Sub

    Protected Sub grdTabbedIframe_RowDataBound(ByVal sender As Object, ByVal e As GridViewRowEventArgs) Handles grdTabbedIframe.RowDataBound
        Dim objmfIFrameTabs_Entity As New mfIFrameTabs_Entity
        objmfIFrameTabs_Entity.ModuleId = ModuleId
        Dim objController As New Controller()


        ' Header and footer rows have no tab controls, so only data rows are checked.
        If (e.Row.RowType = DataControlRowType.DataRow) Then

            Dim tabId As Integer = CType(CType(e.Row.FindControl(ControlNames.IFrameTabId), Label).Text, Integer)

            ' Position 1 is treated as the first tab, so it cannot move up.
            If (tabId = 1) Then
                Dim imgUp As ImageButton = CType(e.Row.FindControl(ControlNames.IFrameImgUp), ImageButton)
                imgUp.Enabled = False
            End If

            ' The controller is queried once for each data row to find the last position. The
            ' matching row cannot move down.
            If (objController.mfTabIFrame_LastTab(objmfIFrameTabs_Entity) = tabId) Then
                Dim imgDown As ImageButton = CType(e.Row.FindControl(ControlNames.IFrameImgDown), ImageButton)
                imgDown.Enabled = False
            End If
        End If
    End Sub

    Protected Sub grdRowUp(ByVal sender As Object, ByVal e As ImageClickEventArgs)
        Try
            ' Assumes the image button sits directly inside a cell of the row, so two Parent steps
            ' reach the GridViewRow.
            Dim row As GridViewRow = DirectCast(DirectCast(sender, Control).Parent.Parent, GridViewRow)

            Dim objmfIFrameTabs_Entity As New mfIFrameTabs_Entity()

            objmfIFrameTabs_Entity.ID = CType(CType(row.FindControl(ControlNames.IFrameID), HiddenField).Value, Integer)
            objmfIFrameTabs_Entity.ModuleId = ModuleId
            objmfIFrameTabs_Entity.TabId = CType(CType(row.FindControl(ControlNames.IFrameTabId), Label).Text, Integer)

            Dim objController As New Controller()

            ' The controller swaps the position using the tab's ID and current TabId. The rebind
            ' then shows the new order and refreshes which arrows are disabled.
            objController.mfTabIFrame_TabUp(objmfIFrameTabs_Entity)
            BindData()

        Catch exc As Exception
            ProcessModuleLoadException(Me, exc)

        End Try
    End Sub

    Protected Sub grdRowDown(ByVal sender As Object, ByVal e As ImageClickEventArgs)
            Try
                Dim row As GridViewRow = DirectCast(DirectCast(sender, Control).Parent.Parent, GridViewRow)

                Dim objmfIFrameTabs_Entity As New mfIFrameTabs_Entity
                objmfIFrameTabs_Entity.ID = CType(CType(row.FindControl(ControlNames.IFrameID), HiddenField).Value, Integer)
                objmfIFrameTabs_Entity.ModuleId = ModuleId
                objmfIFrameTabs_Entity.TabId = CType(CType(row.FindControl(ControlNames.IFrameTabId), Label).Text, Integer)

                Dim objController As New Controller()

                objController.mfTabIFrame_TabDown(objmfIFrameTabs_Entity)

                BindData()

            Catch exc As Exception
                ProcessModuleLoadException(Me, exc)

            End Try
        End Sub

#End Region


#End Region

#Region " Private Functions "

    ''' <summary>
    ''' ShowAddParamRow is passed straight through. Only cmdAddParam_Click requests the extra blank
    ''' row.
    ''' </summary>
    Private Sub BindData(Optional ByVal ShowAddParamRow As Boolean = False)
        BindParameters(ShowAddParamRow)
    End Sub

    Private Sub BindParameters(Optional ByVal ShowAddRow As Boolean = False)
        Dim objController As New Controller()
        Dim objmfIFrameTabs_Entity As New mfIFrameTabs_Entity()
        objmfIFrameTabs_Entity.ModuleId = ModuleId
        objmfIFrameTabs_Entity.PortalId = PortalId
        Dim objmfIFrameTabs_Collection As mfIFrameTabs_Collection = objController.mfTabIFrame_GetTabs(objmfIFrameTabs_Entity)
        If ShowAddRow = True Then
            ' The blank entity goes last, and the edit index points at it. For example, with 3
            ' stored tabs the count becomes 4 and EditIndex becomes 3.
            objmfIFrameTabs_Collection.Add(New mfIFrameTabs_Entity())
            grdTabbedIframe.EditIndex = objmfIFrameTabs_Collection.Count - 1
        End If
        grdTabbedIframe.DataSource = objmfIFrameTabs_Collection
        grdTabbedIframe.DataBind()
        ' With no stored tabs the grid is hidden, unless a blank add row is being shown.
        grdTabbedIframe.Visible = (objmfIFrameTabs_Collection.Count > 0 Or ShowAddRow = True)
    End Sub
#End Region

    Protected Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Try

            ' Returns to the page's normal view. Passing True ends the current response once the
            ' redirect is issued.
            Response.Redirect(NavigateURL(), True)

        Catch exc As Exception
            ProcessModuleLoadException(Me, exc)

        End Try
    End Sub

#Region " Helper Functions "

    Private Sub SaveEditRow(ByVal originalSender As Object, ByVal trigger As Object)
        If grdTabbedIframe.EditIndex > -1 Then
            Dim ue As New System.Web.UI.WebControls.GridViewCommandEventArgs(grdTabbedIframe.Rows(grdTabbedIframe.EditIndex), trigger, New CommandEventArgs("Update", Nothing))
        End If
    End Sub

    Private ReadOnly Property IsAdmin() As Boolean
        Get
            Return UserInfo.IsInRole(PortalSettings.AdministratorRoleName) Or UserInfo.IsSuperUser
        End Get
    End Property

    Private Function isValidEntry(ByVal objmfIFrameTabsEntity As mfIFrameTabs_Entity) As String
        Dim strValidEntry As String = String.Empty
        Dim objController As New Controller()

        ' The messages build up instead of stopping at the first one, so an empty name and an
        ' empty source are both reported together.
        If objmfIFrameTabsEntity.TabName.CompareTo("") = 0 Then
            strValidEntry = "<li>Please Provide a Tab Name.</li>"
        End If

        If objmfIFrameTabsEntity.TabSrc.CompareTo("") = 0 Then
            strValidEntry += "<li>Please Provide a valid Tab Source.</li>"
        End If


        ' For a new entry, a True result from mfTabIFrame_GetValidTab is reported as a duplicate
        ' name.
        If objmfIFrameTabsEntity.IsNew Then
            If objController.mfTabIFrame_GetValidTab(objmfIFrameTabsEntity) Then
                strValidEntry += "<li>Please Provide unique Tab Name.</li>"
            End If
        Else

            ' The name is compared with the stored "editTabName" without regard to case. Renaming
            ' "Home" to "home" skips the duplicate message, while renaming it to "News" falls back
            ' to the controller check. Because And does not short-circuit, the controller is
            ' called in both cases.
            If (objmfIFrameTabsEntity.TabName.ToUpper() = Convert.ToString(Settings("editTabName")).ToUpper()) = False _
            And objController.mfTabIFrame_GetValidTab(objmfIFrameTabsEntity) Then

                strValidEntry += "<li>Please Provide unique Tab Name.</li>"
            End If
        End If

        Return strValidEntry

    End Function
#End Region
End Class
