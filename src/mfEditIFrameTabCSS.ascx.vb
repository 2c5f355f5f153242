' Lets a user style a module's tabs in three states, normal, hover and active, and writes the
' result as a stylesheet for that module alone. On first load it fills the font family, size,
' style and weight lists, then fills the inputs either from saved module settings or from built-in
' defaults, depending on whether the IsDefaultCSS setting has ever been stored. Applying saves
' every input as a module setting, reads the settings back and, only when the default box is
' unchecked, builds CSS rules scoped by the module id and writes them to a file named after that
' id. Cancel and apply both finish by redirecting to the page's normal view.
Imports System.Text
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Drawing
Imports System.Drawing.Text
Imports DotNetNuke
Imports DotNetNuke.Common
Imports DotNetNuke.Entities
Imports DotNetNuke.Entities.Modules
Imports DotNetNuke.Services
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Services.Localization
Imports System.IO

Partial Class mfEditIFrameTabCSS
    Inherits Entities.Modules.PortalModuleBase

#Region " Private Members "

    ''' <summary>
    ''' Binding runs only on the first request, so postbacks keep the user's edited values and do
    ''' not add the list items a second time. A ModuleId of zero or less skips everything. The Bind
    ''' calls come before any value is assigned, so the lists already hold items when their Text is
    ''' set afterwards.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Only on the first load and when the module has been added
            If Not Page.IsPostBack AndAlso ModuleId > 0 Then
                BindColorPicker()
                BindFonts()
                BindFontSize()
                BindFontStyle()
                BindFontWeight()
                ' IsDefaultCSS is written on every apply, so a non-empty value means the settings
                ' were saved at least once. In that case the stored values are shown, whatever the
                ' checkbox state. Otherwise the box starts checked and the hard-coded defaults are
                ' shown.
                If CStr(Settings("IsDefaultCSS")) <> String.Empty Then
                    chkDefault.Checked = CBool(Settings("IsDefaultCSS"))
                    GetAllTabCssProperty()
                Else
                    chkDefault.Checked = True
                    GetTabCssProperty()
                    GetHoverTabCssProperty()
                    GetActiveTabCssProperty()
                End If
                ' The display element always gets the same fixed credit text.
                mfDisplay.InnerHtml = "mfTabIFrame Powered By Obdanor Solutions"
            End If
        Catch exc As Exception    'Module failed to load
            ProcessModuleLoadException(Me, exc)
        End Try
    End Sub

    Protected Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            ' NavigateURL with no arguments leads back to the current page's view, and nothing is
            ' saved on this path.
            Response.Redirect(NavigateURL(), True)
        Catch exc As Exception    'Module failed to load
            ProcessModuleLoadException(Me, exc)
        End Try
    End Sub

    Private ReadOnly Property IsAdmin() As Boolean
        Get
            ' Or is not short-circuit, so both role checks run. The result is true for members of
            ' the portal's administrator role and for superusers.
            Return (UserInfo.IsInRole(PortalSettings.AdministratorRoleName) Or UserInfo.IsSuperUser)
        End Get
    End Property
#End Region

#Region " Private Methods "
    ''' <summary>
    ''' Order matters here: IsDefaultCSS and all eighteen style values are stored before anything is
    ''' generated, so they persist even when no stylesheet is written.
    ''' </summary>
    Protected Sub cmdApplyCSS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApplyCSS.Click
        Try
            Dim objModules As New ModuleController
            objModules.UpdateModuleSetting(ModuleId, "IsDefaultCSS", chkDefault.Checked.ToString)
            Dim strScript As New StringBuilder()
            ' The stylesheet is built from Settings, not from the controls, so Settings is read
            ' again once the values are saved.
            SaveCssProperty()
            ' This local Hashtable hides the inherited Settings property for the rest of the
            ' method. The inherited one still holds the values loaded when the request began.
            Dim Settings As Hashtable = objModules.GetModuleSettings(ModuleId)
            ' When the default box is checked, no file is written, and any per-module stylesheet
            ' written earlier stays as it was. For example, ModuleId 42 produces the selectors
            ' a.mfTabs_42, a.mfTabs_42:hover and a.mfTabsActive_42, written to 42_Module.css.
            If chkDefault.Checked = False Then

                strScript.Append("a.mfTabs_" + ModuleId.ToString() + "{" + vbCrLf)
                strScript.Append(vbTab + "Font-Family : " + CStr(Settings("tabFontFamily")) + ";" + vbCrLf)
                strScript.Append(vbTab + "Font-Style : " + CStr(Settings("tabFontStyle")) + ";" + vbCrLf)
                strScript.Append(vbTab + "Font-Size : " + CStr(Settings("tabFontSize")) + ";" + vbCrLf)
                strScript.Append(vbTab + "Font-Weight : " + CStr(Settings("tabFontWeight")) + ";" + vbCrLf)
                ' Colors are stored without a leading hash, which is added here, so the default
                ' 70A2D5 is written as #70A2D5.
                strScript.Append(vbTab + "Color : #" + CStr(Settings("tabFontColor")) + ";" + vbCrLf)
                strScript.Append(vbTab + "Background-Color : #" + CStr(Settings("tabBackColor")) + ";" + vbCrLf)
                strScript.Append("}" + vbCrLf + vbCrLf)
                strScript.Append("a.mfTabs_" + ModuleId.ToString() + ":hover{" + vbCrLf)
                strScript.Append(vbTab + "Font-Family : " + CStr(Settings("hTabFontFamily")) + ";" + vbCrLf)
                strScript.Append(vbTab + "Font-Style : " + CStr(Settings("hTabFontStyle")) + ";" + vbCrLf)
                strScript.Append(vbTab + "Font-Size : " + CStr(Settings("hTabFontSize")) + ";" + vbCrLf)
                strScript.Append(vbTab + "Font-Weight : " + CStr(Settings("hTabFontWeight")) + ";" + vbCrLf)
                strScript.Append(vbTab + "Color : #" + CStr(Settings("hTabFontColor")) + ";" + vbCrLf)
                strScript.Append(vbTab + "Background-Color : #" + CStr(Settings("hTabBackColor")) + ";" + vbCrLf)
                strScript.Append("}" + vbCrLf + vbCrLf)
                strScript.Append("a.mfTabsActive_" + ModuleId.ToString() + "{" + vbCrLf)
                strScript.Append(vbTab + "Font-Family : " + CStr(Settings("aTabFontFamily")) + ";" + vbCrLf)
                strScript.Append(vbTab + "Font-Style : " + CStr(Settings("aTabFontStyle")) + ";" + vbCrLf)
                strScript.Append(vbTab + "Font-Size : " + CStr(Settings("aTabFontSize")) + ";" + vbCrLf)
                strScript.Append(vbTab + "Font-Weight : " + CStr(Settings("aTabFontWeight")) + ";" + vbCrLf)
                ' Only the active rule's color carries !important. It therefore beats color
                ' declarations of normal importance that match the same link, such as the hover
                ' rule.
                strScript.Append(vbTab + "Color : #" + CStr(Settings("aTabFontColor")) + " !important;" + vbCrLf)
                strScript.Append(vbTab + "Background-Color : #" + CStr(Settings("aTabBackColor")) + ";" + vbCrLf)
                strScript.Append("}" + vbCrLf + vbCrLf)
                ' The shared Module.css is copied to the per-module name, overwriting any earlier
                ' copy. The StreamWriter opened next on the same path replaces the contents, so
                ' the file ends up holding only the generated rules.
                File.Copy(Server.MapPath(".\\DesktopModules\\mfTabIFrame\\Module.css"), Server.MapPath(".\\DesktopModules\\mfTabIFrame\\" + ModuleId.ToString() + "_Module.css"), True)
                Dim str As New StreamWriter(Server.MapPath(".\\DesktopModules\\mfTabIFrame\\" + ModuleId.ToString() + "_Module.css"))
                str.Write(strScript.ToString())
                str.Close()
            End If
            Response.Redirect(NavigateURL(), True)
        Catch exc As Exception
            ProcessModuleLoadException(Me, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Each input goes to its own key. The tab, hTab and aTab prefixes mark the normal, hover and
    ''' active states. These keys must match the ones read in GetAllTabCssProperty and in
    ''' cmdApplyCSS_Click, or values will be lost or written as empty. List inputs give their
    ''' selected Text, while the color inputs give their raw Value.
    ''' </summary>
    Private Sub SaveCssProperty()
        Dim objModules As New ModuleController
        'Save Tab CSS
        objModules.UpdateModuleSetting(ModuleId, "tabFontFamily", txtFontFamily.Text)
        objModules.UpdateModuleSetting(ModuleId, "tabFontSize", txtFontSize.Text)
        objModules.UpdateModuleSetting(ModuleId, "tabFontStyle", txtFontStyle.Text)
        objModules.UpdateModuleSetting(ModuleId, "tabFontWeight", txtFontWeight.Text)
        objModules.UpdateModuleSetting(ModuleId, "tabFontColor", txtFontColor.Value)
        objModules.UpdateModuleSetting(ModuleId, "tabBackColor", txtBackColor.Value)

        'Save Tab Hover CSS
        objModules.UpdateModuleSetting(ModuleId, "hTabFontFamily", txtHFontFamily.Text)
        objModules.UpdateModuleSetting(ModuleId, "hTabFontSize", txtHFontSize.Text)
        objModules.UpdateModuleSetting(ModuleId, "hTabFontStyle", txtHFontStyle.Text)
        objModules.UpdateModuleSetting(ModuleId, "hTabFontWeight", txtHFontWeight.Text)
        objModules.UpdateModuleSetting(ModuleId, "hTabFontColor", txtHFontColor.Value)
        objModules.UpdateModuleSetting(ModuleId, "hTabBackColor", txtHBackColor.Value)

        'Save Tab Active CSS
        objModules.UpdateModuleSetting(ModuleId, "aTabFontFamily", txtAFontFamily.Text)
        objModules.UpdateModuleSetting(ModuleId, "aTabFontSize", txtAFontSize.Text)
        objModules.UpdateModuleSetting(ModuleId, "aTabFontStyle", txtAFontStyle.Text)
        objModules.UpdateModuleSetting(ModuleId, "aTabFontWeight", txtAFontWeight.Text)
        objModules.UpdateModuleSetting(ModuleId, "aTabFontColor", txtAFontColor.Value)
        objModules.UpdateModuleSetting(ModuleId, "aTabBackColor", txtABackColor.Value)
    End Sub
    ''' <summary>
    ''' These are the normal-state defaults, used only before IsDefaultCSS has been saved. They are
    ''' assigned after the lists are bound, so each one selects the item with a matching value.
    ''' </summary>
    Private Sub GetTabCssProperty()
        txtFontFamily.Text = "Verdana"
        txtFontSize.Text = "12px"
        txtFontStyle.Text = "Normal"
        txtFontWeight.Text = "Normal"
        txtFontColor.Value = "70A2D5"
        txtBackColor.Value = "F3F3F3"
    End Sub
    ''' <summary>
    ''' The hover defaults match the normal ones except for the font color.
    ''' </summary>
    Private Sub GetHoverTabCssProperty()
        txtHFontFamily.Text = "Verdana"
        txtHFontSize.Text = "12px"
        txtHFontStyle.Text = "Normal"
        txtHFontWeight.Text = "Normal"
        txtHFontColor.Value = "008000"
        txtHBackColor.Value = "F3F3F3"
    End Sub
    ''' <summary>
    ''' The active defaults differ from hover only in the Bold weight.
    ''' </summary>
    Private Sub GetActiveTabCssProperty()
        txtAFontFamily.Text = "Verdana"
        txtAFontSize.Text = "12px"
        txtAFontStyle.Text = "Normal"
        txtAFontWeight.Text = "Bold"
        txtAFontColor.Value = "008000"
        txtABackColor.Value = "F3F3F3"
    End Sub
    ''' <summary>
    ''' All eighteen values come from the settings loaded with the request. A key that was never
    ''' saved gives Nothing, which CStr turns into an empty string.
    ''' </summary>
    Private Sub GetAllTabCssProperty()
        txtFontFamily.Text = CStr(Settings("tabFontFamily"))
        txtFontSize.Text = CStr(Settings("tabFontSize"))
        txtFontStyle.Text = CStr(Settings("tabFontStyle"))
        txtFontWeight.Text = CStr(Settings("tabFontWeight"))
        txtFontColor.Value = CStr(Settings("tabFontColor"))
        txtBackColor.Value = CStr(Settings("tabBackColor"))


        txtHFontFamily.Text = CStr(Settings("hTabFontFamily"))
        txtHFontSize.Text = CStr(Settings("hTabFontSize"))
        txtHFontStyle.Text = CStr(Settings("hTabFontStyle"))
        txtHFontWeight.Text = CStr(Settings("hTabFontWeight"))
        txtHFontColor.Value = CStr(Settings("hTabFontColor"))
        txtHBackColor.Value = CStr(Settings("hTabBackColor"))

        txtAFontFamily.Text = CStr(Settings("aTabFontFamily"))
        txtAFontSize.Text = CStr(Settings("aTabFontSize"))
        txtAFontStyle.Text = CStr(Settings("aTabFontStyle"))
        txtAFontWeight.Text = CStr(Settings("aTabFontWeight"))
        txtAFontColor.Value = CStr(Settings("aTabFontColor"))
        txtABackColor.Value = CStr(Settings("aTabBackColor"))
    End Sub

    Protected Sub BindColorPicker()
        ' The include is registered under this control's type and the jscolor.js key, so repeated
        ' calls add the script tag only once per page. The relative path is resolved to a client
        ' URL.
        Page.ClientScript.RegisterClientScriptInclude(Me.GetType(), "jscolor.js", ResolveClientUrl("JsColor/jscolor.js"))
    End Sub

    Protected Sub BindFonts()
        ' The font names come from the fonts installed on the web server, not on the browser's
        ' machine. Each name is added to all three family lists, so the three lists stay
        ' identical.
        Dim installedFonts As New InstalledFontCollection()
        Dim fonts() As FontFamily = installedFonts.Families
        Dim family As FontFamily
        For Each family In fonts
            txtFontFamily.Items.Add(family.Name)
            txtHFontFamily.Items.Add(family.Name)
            txtAFontFamily.Items.Add(family.Name)
        Next
    End Sub

    Protected Sub BindFontSize()
        ' The dictionary key becomes the item value, which is what gets saved and written into the
        ' CSS. The dictionary value is only the displayed text.
        Dim Sizes As Dictionary(Of String, String) = CommonClass.BindFontSize()
        For Each item As KeyValuePair(Of String, String) In Sizes
            Dim strText As String = item.Value
            Dim strValue As String = item.Key
            txtFontSize.Items.Add(New ListItem(strText, strValue))
            txtHFontSize.Items.Add(New ListItem(strText, strValue))
            txtAFontSize.Items.Add(New ListItem(strText, strValue))
        Next
    End Sub

    Protected Sub BindFontStyle()
        ' Keys and values are used the same way as for sizes, and the same items go into all three
        ' style lists.
        Dim styles As Dictionary(Of String, String) = CommonClass.BindFontStyle()
        For Each item As KeyValuePair(Of String, String) In styles
            Dim strText As String = item.Value
            Dim strValue As String = item.Key
            txtFontStyle.Items.Add(New ListItem(strText, strValue))
            txtHFontStyle.Items.Add(New ListItem(strText, strValue))
            txtAFontStyle.Items.Add(New ListItem(strText, strValue))
        Next
    End Sub

    Protected Sub BindFontWeight()
        ' The weights come from CommonClass.BindWeight and fill the three weight lists in the same
        ' key-to-value way.
        Dim weights As Dictionary(Of String, String) = CommonClass.BindWeight()
        For Each item As KeyValuePair(Of String, String) In weights
            Dim strText As String = item.Value
            Dim strValue As String = item.Key
            txtFontWeight.Items.Add(New ListItem(strText, strValue))
            txtHFontWeight.Items.Add(New ListItem(strText, strValue))
            txtAFontWeight.Items.Add(New ListItem(strText, strValue))

        Next
    End Sub


    ''' <summary>
    ''' Holds constant name strings grouped into tab, hover and active sections.
    ''' </summary>
    Private NotInheritable Class ControlNames
        'Tab Section
        Public Const Tab As String = "Tab"
        Public Const TabHover As String = "Hover"
        Public Const TabActive As String = "Active"
        Public Const TabCSSID As String = "hdnID"
        Public Const TabCSSProperty As String = "txtCSSProperty"
        Public Const TabCSSProperty1 As String = "txtCSSProperty1"
        Public Const TabCSSValue As String = "txtCSSValue"
        Public Const TabCSSValue1 As String = "txtCSSValue1"
        Public Const TabCSSValue2 As String = "inpHide"
        Public Const TabCSSIDHover As String = "hdnIDHover"
        Public Const TabCSSPropertyHover As String = "txtCSSPropertyHover"
        Public Const TabCSSPropertyHover1 As String = "txtCSSPropertyHover1"
        Public Const TabCSSValueHover As String = "txtCSSValueHover"
        Public Const TabCSSValueHover1 As String = "txtCSSValueHover1"
        Public Const TabCSSIDActive As String = "hdnIDActive"
        Public Const TabCSSPropertyActive As String = "txtCSSPropertyActive"
        Public Const TabCSSPropertyActive1 As String = "txtCSSPropertyActive1"
        Public Const TabCSSValueActive As String = "txtCSSValueActive"
        Public Const TabCSSValueActive1 As String = "txtCSSValueActive1"
    End Class

#End Region

End Class
