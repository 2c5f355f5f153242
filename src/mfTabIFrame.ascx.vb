' Shows a strip of link buttons, one for each tab record stored for this module, above an iframe
' that displays the selected tab's source. Page_Load adds a stylesheet for this module, rebuilds
' the buttons on every request and loads the first tab into the frame. Clicking a button raises
' Tab_Command, which reloads the frame for that tab and marks its button active. Buttons are found
' by an ID equal to the tab record ID. Their CSS class names depend on the IsDefaultCSS setting,
' which adds a per-module suffix when it is off. The actions menu links to three edit screens.
#Region " Namespaces "

Imports DotNetNuke
Imports DotNetNuke.Common
Imports DotNetNuke.Services
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Services.Localization
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

#End Region

Partial Public Class mfTabIFrame

    Inherits Entities.Modules.PortalModuleBase
    Implements Entities.Modules.IActionable

#Region " Public Methods "

    ''' <summary>
    ''' Builds three edit-level menu entries. Each one opens a different control key through
    ''' EditUrl, and its label comes from the local resource file.
    ''' </summary>
    Public ReadOnly Property ModuleActions() As Entities.Modules.Actions.ModuleActionCollection Implements Entities.Modules.IActionable.ModuleActions
        Get
            Dim Actions As New DotNetNuke.Entities.Modules.Actions.ModuleActionCollection
            Actions.Add(GetNextActionID, Localization.GetString("mfEditIFrameTabs", LocalResourceFile), DotNetNuke.Entities.Modules.Actions.ModuleActionType.AddContent, "", "", EditUrl("EditTab"), False, Security.SecurityAccessLevel.Edit, True, False)
            Actions.Add(GetNextActionID, Localization.GetString("mfEditIFrame", LocalResourceFile), DotNetNuke.Entities.Modules.Actions.ModuleActionType.AddContent, "", "", EditUrl("EditIFrame"), False, Security.SecurityAccessLevel.Edit, True, False)
            Actions.Add(GetNextActionID, Localization.GetString("mfEditIFrameTabsCSS", LocalResourceFile), DotNetNuke.Entities.Modules.Actions.ModuleActionType.AddContent, "", "", EditUrl("EditTabCSS"), False, Security.SecurityAccessLevel.Edit, True, False)
            Return Actions
        End Get
    End Property

#End Region

#Region " Event Handlers "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init

        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The Page_Load Event handles setting up the Module
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">A <see cref="System.EventArgs">EventArgs</see> instance containing the event data.</param>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Dim previousID As Integer = 0
            Dim objmfIFrameTabs_Entity As New mfIFrameTabs_Entity
            Dim objmfIFrameTabs_Collection As mfIFrameTabs_Collection
            Dim mfController As New Controller

            ' Register style sheet
            Dim cssLink As New HtmlLink()
            ' The relative path is built from the module ID, so module 42 links
            ' DesktopModules/mfTabIFrame/42_Module.css. A link tag is added on every request.
            cssLink.Href = "DesktopModules/mfTabIFrame/" & Me.ModuleId.ToString & "_Module.css"
            cssLink.Attributes.Add("type", "text/css")
            cssLink.Attributes.Add("rel", "stylesheet")
            Page.Header.Controls.Add(cssLink)

            objmfIFrameTabs_Entity.ModuleId = ModuleId
            objmfIFrameTabs_Collection = mfController.mfTabIFrame_GetTabs(objmfIFrameTabs_Entity)
            Dim tabInstance As mfIFrameTabs_Entity
            Dim lb As LinkButton

            ' Buttons are rebuilt on every request, postbacks included, so a clicked tab's
            ' Command event can still be raised after Load. previousID holds the last tab ID
            ' seen; while it is zero, the next tab also loads the frame.
            For Each tabInstance In objmfIFrameTabs_Collection

                lb = New LinkButton()

                ' The button ID is the tab record ID as text. Populate_tab_iframe and
                ' Populate_tab_css look buttons up by this ID, so the two must stay the same.
                lb.ID = CStr(tabInstance.ID)
                lb.Text = tabInstance.TabName
                ' CommandArgument carries the tab's TabId, but Tab_Command reads only CommandName,
                ' which holds the record ID.
                lb.CommandArgument = CStr(tabInstance.TabId)
                lb.CommandName = CStr(tabInstance.ID)

                ' A missing IsDefaultCSS setting converts to False and so takes the suffixed form.
                ' For module 42 that gives "mfTabs_42 mfTabs".
                If CType(Settings("IsDefaultCSS"), Boolean) = True Then
                    lb.Attributes.Add("class", "mfTabs")
                Else
                    lb.Attributes.Add("class", "mfTabs" & CSS_Class_Suffix() & " mfTabs")
                End If

                AddHandler lb.Command, AddressOf Tab_Command

                spnTab.Controls.Add(lb)

                ' Only the first tab fills the frame during Load. When a tab is clicked,
                ' Tab_Command runs after Load and replaces the frame source.
                If previousID = 0 Then
                    Populate_tab_iframe(tabInstance.ID)
                End If
                previousID = tabInstance.ID

            Next

        Catch exc As Exception
            ProcessModuleLoadException(Me, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Turns the clicked button's CommandName back into the record ID. It then reloads the frame
    ''' and refreshes every button's class for that record.
    ''' </summary>
    Sub Tab_Command(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.CommandEventArgs)
        Dim intID As Integer = CType(e.CommandName, Integer)
        Populate_tab_iframe(intID)
        Populate_tab_css(intID)
    End Sub

#End Region

#Region "Member Functions"

    Public Sub Populate_tab_iframe(ByVal intID As Integer)

        Try
            Dim lb As LinkButton
            ' If no button has this ID, lb is Nothing. The Attributes call below then throws, and
            ' the Catch passes the error to ProcessModuleLoadException.
            lb = CType(Me.FindControl(intID.ToString), LinkButton)

            ' Sets the inactive class here. When called from Tab_Command, Populate_tab_css
            ' afterwards gives the clicked button the active class.
            If CType(Settings("IsDefaultCSS"), Boolean) = True Then
                lb.Attributes.Add("class", "mfTabs")
            Else
                lb.Attributes.Add("class", "mfTabs" & CSS_Class_Suffix() & " mfTabs")
            End If

            Dim objQueryIFrameTabs_Entity As New mfIFrameTabs_Entity
            Dim objmfIFrameTabs_Entity As mfIFrameTabs_Entity
            Dim mfController As New Controller
            Dim strSrcView As String = String.Empty
            objQueryIFrameTabs_Entity.ID = intID
            objQueryIFrameTabs_Entity.ModuleId = ModuleId
            objQueryIFrameTabs_Entity.PortalId = PortalId
            ' The record is looked up by record ID together with the current module and portal.
            objmfIFrameTabs_Entity = mfController.mfTabIFrame_GetTab(objQueryIFrameTabs_Entity)
            strSrcView = objmfIFrameTabs_Entity.TabSrcView
            ' Header and footer are HTML-decoded before they go into the labels.
            lblHeaderText.Text = System.Web.HttpUtility.HtmlDecode(Convert.ToString(Settings("headertext")))
            lblFooterText.Text = System.Web.HttpUtility.HtmlDecode(Convert.ToString(Settings("footertext")))

            ' Absolute URLs and root-relative paths are used as they are. Any other path is
            ' treated as relative to the portal's home directory, so "docs/a.htm" becomes
            ' HomeDirectory followed by "docs/a.htm".
            If strSrcView.IndexOf("://") >= 0 OrElse strSrcView.StartsWith("/") Then
            Else
                strSrcView = PortalSettings.HomeDirectory & strSrcView
            End If

            htmIFrame.Attributes.Add("src", strSrcView)

            ' The stored height is used only when x-autoheight is exactly "False". "True" or a
            ' missing setting (which converts to empty text) gives 300.
            If Convert.ToString(Settings("x-autoheight")) = "False" Then
                htmIFrame.Attributes.Add("height", Convert.ToString(Settings("height")))
            Else
                htmIFrame.Attributes.Add("height", "300")
            End If

            ' An empty or missing width falls back to 500.
            If Convert.ToString(Settings("width")) = String.Empty Then
                htmIFrame.Attributes.Add("width", "500")
            Else
                htmIFrame.Attributes.Add("width", Convert.ToString(Settings("width")))
            End If
            ' The autoheight flag is also written onto the iframe as an attribute, so the rendered
            ' markup carries it.
            htmIFrame.Attributes.Add("x-autoheight", Convert.ToString(Settings("x-autoheight")))
            htmIFrame.Attributes.Add("scrolling", Convert.ToString(Settings("scrolling")))
            htmIFrame.Attributes.Add("frameborder", Convert.ToString(Settings("frameborder")))
        Catch exc As Exception
            ProcessModuleLoadException(Me, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the module's tab list again and visits each tab's button. The button whose ID matches
    ''' intid gets the active class, and every other button is reset to the normal class.
    ''' </summary>
    Private Sub Populate_tab_css(ByVal intid As Integer)
        Dim objmfIFrameTabs_Entity As New mfIFrameTabs_Entity
        Dim objmfIFrameTabs_Collection As mfIFrameTabs_Collection
        Dim mfController As New Controller

        objmfIFrameTabs_Entity.ModuleId = ModuleId
        objmfIFrameTabs_Collection = mfController.mfTabIFrame_GetTabs(objmfIFrameTabs_Entity)
        Dim tabInstance As mfIFrameTabs_Entity
        Dim lb As LinkButton


        For Each tabInstance In objmfIFrameTabs_Collection

            If tabInstance.ID = intid Then
                lb = CType(Me.FindControl(tabInstance.ID.ToString), LinkButton)

                If CType(Settings("IsDefaultCSS"), Boolean) = True Then
                    lb.Attributes.Add("class", "mfTabsActive")
                Else
                    lb.Attributes.Add("class", "mfTabsActive" & CSS_Class_Suffix() & " mfTabsActive")
                End If
            Else
                lb = CType(Me.FindControl(tabInstance.ID.ToString), LinkButton)

                If CType(Settings("IsDefaultCSS"), Boolean) = True Then
                    lb.Attributes.Add("class", "mfTabs")
                Else
                    lb.Attributes.Add("class", "mfTabs" & CSS_Class_Suffix() & " mfTabs")
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns an empty string when IsDefaultCSS is True. Otherwise it returns an underscore and
    ''' the module ID, for example "_42", to make class names unique to each module.
    ''' </summary>
    Private Function CSS_Class_Suffix() As String
        Dim myval As String = String.Empty
        If CType(Settings("IsDefaultCSS"), Boolean) = True Then
            myval = ""
        Else
            myval = "_" & ModuleId.ToString
        End If
        Return myval
    End Function

#End Region

End Class
