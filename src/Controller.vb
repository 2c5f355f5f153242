' Gives module code one entry point for tab storage: each method hands its mfIFrameTabs_Entity
' unchanged to DataProvider.Instance, the shared provider created once by reflection from the
' "data" setting, and returns its result as is. Nothing is checked, cached or altered here, so
' which entity fields matter is decided by the provider. The nested Properties class holds string
' constants for iframe attributes, stored settings and CSS text.
#Region " Namespaces "

Imports System
Imports System.Web
Imports DotNetNuke
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Entities
Imports DotNetNuke.Services
Imports DotNetNuke.Services.Search
Imports DotNetNuke.Services.Cache
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Services.FileSystem
Imports DotNetNuke.Entities.Portals


#End Region

#Region " ListItem Controller "

Public Class Controller

#Region " Optional Interfaces "

#Region "Core Methods"

    ''' <summary>
    ''' mfTabIFrame_AddTab
    ''' </summary>
    Public Sub mfTabIFrame_AddTab(ByVal param As mfIFrameTabs_Entity)
        ' The SQL provider reads only ModuleId, TabId, TabName and TabSrc here and writes nothing
        ' back, so param.ID stays as the caller set it after the insert.
        DataProvider.Instance.mfTabIFrame_AddTab(param)
    End Sub

    ''' <summary>
    ''' mfTabIFrame_UpdateTab
    ''' </summary>
    Public Sub mfTabIFrame_UpdateTab(ByVal param As mfIFrameTabs_Entity)
        ' Needs ID as well as the add fields; the SQL provider sends ID first.
        DataProvider.Instance.mfTabIFrame_UpdateTab(param)
    End Sub

    ''' <summary>
    ''' mfTabIFrame_GetTab
    ''' </summary>
    Public Function mfTabIFrame_GetTab(ByVal param As mfIFrameTabs_Entity) As mfIFrameTabs_Entity
        ' Set ID, ModuleId and PortalId; PortalId only serves to turn a stored FileID source into
        ' a folder and file path. The SQL provider returns a default entity with ID -1 when no row
        ' matches.
        Return DataProvider.Instance.mfTabIFrame_GetTab(param)
    End Function

    ''' <summary>
    ''' mfTabIFrame_GetTabs
    ''' </summary>
    Public Function mfTabIFrame_GetTabs(ByVal param As mfIFrameTabs_Entity) As mfIFrameTabs_Collection
        ' Only ModuleId and PortalId are read, and the result keeps the row order the data store
        ' returns.
        Return DataProvider.Instance.mfTabIFrame_GetTabs(param)
    End Function

    ''' <summary>
    ''' mfTabIFrame_DeleteTab
    ''' </summary>
    Public Sub mfTabIFrame_DeleteTab(ByVal param As mfIFrameTabs_Entity)
        ' The SQL provider picks the row by ID alone.
        DataProvider.Instance.mfTabIFrame_DeleteTab(param)
    End Sub

#End Region

#Region "Move Tab"

    ''' <summary>
    ''' mfTabIFrame_TabUp
    ''' </summary>
    Public Sub mfTabIFrame_TabUp(ByVal param As mfIFrameTabs_Entity)
        ' ID, ModuleId and TabId are passed; the position change itself is left to the stored
        ' procedure, and TabDown works the same way.
        DataProvider.Instance.mfTabIFrame_TabUp(param)
    End Sub

    ''' <summary>
    ''' mfTabIFrame_TabDown
    ''' </summary>
    Public Sub mfTabIFrame_TabDown(ByVal param As mfIFrameTabs_Entity)
        DataProvider.Instance.mfTabIFrame_TabDown(param)
    End Sub
#End Region

#Region "Valid Tab"

    ''' <summary>
    ''' mfTabIFrame_GetValidTab
    ''' </summary>
    ''' Returns 1 or 0
    ''' <remarks>When 1, valid tab name</remarks>
    Public Function mfTabIFrame_GetValidTab(ByVal param As mfIFrameTabs_Entity) As Integer
        ' The SQL provider checks the pair ModuleId and TabName.
        Return DataProvider.Instance.mfTabIFrame_GetValidTab(param)
    End Function

#End Region

#Region "Last Tab"
    ''' <summary>
    ''' mfTabIFrame_LastTab
    ''' </summary>
    ''' Returns Last Sort Key
    ''' <remarks>When Null/0, return 0</remarks>
    Public Function mfTabIFrame_LastTab(ByVal param As mfIFrameTabs_Entity) As Integer
        ' Only ModuleId is sent.
        Return DataProvider.Instance.mfTabIFrame_LastTab(param)
    End Function
#End Region

#End Region

#Region "Place Holders"

    ''' <summary>
    ''' Holds string constants; the first group are standard HTML iframe attribute names such as
    ''' src, frameborder and scrolling.
    ''' </summary>
    Public Class Properties
        Public Const NotAnAttributePrefix As String = "x-"

        Public Const Name As String = "name"
        Public Const Source As String = "src"

        Public Const Height As String = "height"
        ''' <summary>
        ''' Evaluates to "x-autoheight", distinct from every attribute name above.
        ''' </summary>
        Public Const Autoheight As String = NotAnAttributePrefix & "autoheight"
        Public Const Width As String = "width"

        Public Const CssStyle As String = "style"
        Public Const OnLoad As String = "onload"

        Public Const ToolTip As String = "title"
        Public Const Scrolling As String = "scrolling"
        Public Const Border As String = "frameborder"
        Public Const AllowTransparency As String = "allowtransparency"

        Public Const HeaderText As String = "headertext"
        Public Const FooterText As String = "footertext"

        ' tab values
        Public Const TabName As String = "tabname"
        Public Const EditTabName As String = "editTabName"
        Public Const IsDefaultCSS As String = "IsDefaultCSS"

        ' css properties
        Public Const CSSNormalMfTabs As String = "mfTabs"
        Public Const CSSActiveMfTabs As String = "mfTabsActive"
        Public Const CSSActiveImportant As String = " !important"
        ''' <summary>
        ''' URL-style relative path with forward slashes; CSSPath names the same folder in
        ''' file-system form, and because VB does not treat the backslash as an escape, each pair
        ''' there stays two characters.
        ''' </summary>
        Public Const CSSIncludePath As String = "DesktopModules/mfTabIFrame/"
        Public Const CSSPath As String = ".\\DesktopModules\\mfTabIFrame\\"
        Public Const CSSModule As String = "Module.css"


        ' css formats
        Public Const AnchorPrefix As String = "a."
        ''' <summary>
        ''' Fragments for assembling CSS rule text: for example AnchorPrefix &amp; CSSActiveMfTabs
        ''' &amp; HoverClass gives "a.mfTabsActive:hover", and Colon carries a space on each side.
        ''' </summary>
        Public Const Semicolon As String = ";"
        Public Const Colon As String = " : "
        Public Const Underscore As String = "_"
        Public Const StartBrace As String = "{"
        Public Const CloseBrace As String = "}"
        Public Const HoverClass As String = ":hover"

        ' tabs

        ''' <summary>
        ''' Tab express
        ''' </summary>
        Public Const TabFontColor As String = "tabFontColor"
        ''' <summary>
        ''' Base tab style keys; the hover and active groups below repeat the same six names with an
        ''' h or a prefix, e.g. tabFontColor, hTabFontColor, aTabFontColor.
        ''' </summary>
        Public Const TabBackColor As String = "tabBackColor"
        Public Const TabFontStyle As String = "tabFontStyle"
        Public Const TabFontWeight As String = "tabFontWeight"
        Public Const TabFontSize As String = "tabFontSize"
        Public Const TabFontFamily As String = "tabFontFamily"

        ''' <summary>
        ''' Hover tab express
        ''' </summary>
        Public Const HTabFontColor As String = "hTabFontColor"
        Public Const HTabBackColor As String = "hTabBackColor"
        Public Const HTabFontStyle As String = "hTabFontStyle"
        Public Const HTabFontWeight As String = "hTabFontWeight"
        Public Const HTabFontSize As String = "hTabFontSize"
        Public Const HTabFontFamily As String = "hTabFontFamily"

        ''' <summary>
        ''' Active tab express
        ''' </summary>
        Public Const ATabFontColor As String = "aTabFontColor"
        Public Const ATabBackColor As String = "aTabBackColor"
        Public Const ATabFontStyle As String = "aTabFontStyle"
        Public Const ATabFontWeight As String = "aTabFontWeight"
        Public Const ATabFontSize As String = "aTabFontSize"
        Public Const ATabFontFamily As String = "aTabFontFamily"

        ' end tabs

    End Class

#End Region

End Class

#End Region
