Imports System.Net.Http

''' <summary>The tab colours and fonts screen.</summary>
Public Class EditTabCssTests

    Private ReadOnly site As New Site
    Private ReadOnly moduleId As Integer = Db.NewModule()

    ''' <summary>
    ''' Each test adds one tab to its fresh module and opens the tab style screen for that module.
    ''' </summary>
    Private Sub OpenScreen()
        Call New Controller().mfTabIFrame_AddTab(New mfIFrameTabs_Entity With {.ModuleId = moduleId, .TabName = "Tab", .TabSrc = "http://example.org/"})
        site.Open("/Default.aspx?mid=" & moduleId & "&ctl=EditTabCSS")
    End Sub

    ''' <summary>
    ''' Finds the list by the end of its posted name ("$" + id + quote) and returns the value of the
    ''' nearest selected option after it. Singleline lets .*? cross lines, and with no match the
    ''' group gives "".
    ''' </summary>
    Private Function Selected(ByVal list As String) As String
        Return Text.RegularExpressions.Regex.Match(site.Html, "\$" & list & """.*?<option selected=""selected"" value=""([^""]*)""", Text.RegularExpressions.RegexOptions.Singleline).Groups(1).Value
    End Function

    <Fact>
    Public Sub FirstLoadShowsTheBuiltInDefaultsAndFilledLists()
        OpenScreen()
        Assert.Contains("<script src=""DesktopModules/mfTabIFrame/JsColor/jscolor.js""", site.Html)
        Assert.Equal("70A2D5", site.AttributeOf("txtFontColor", "value"))
        Assert.Equal("F3F3F3", site.AttributeOf("txtBackColor", "value"))
        Assert.Equal("008000", site.AttributeOf("txtHFontColor", "value"))
        Assert.Equal("008000", site.AttributeOf("txtAFontColor", "value"))
        ' hash:false is the jscolor option that keeps "#" out of the field, so colours are stored
        ' as bare hex and the stylesheet adds the "#".
        Assert.Equal("{hash:false}", site.AttributeOf("txtABackColor", "data-jscolor"))
        Assert.Equal("Verdana", Selected("txtFontFamily"))
        Assert.Equal("12px", Selected("txtHFontSize"))
        Assert.Equal("Normal", Selected("txtFontStyle"))
        Assert.Equal("Bold", Selected("txtAFontWeight"))
        ' Size options carry the px unit in their value but show only the number.
        Assert.Contains("<option value=""22px"">22</option>", site.Html)
        Assert.Contains("<option value=""DejaVu Sans"">", site.Html)
        Assert.Equal("checked", site.AttributeOf("chkDefault", "checked"))
    End Sub

    <Fact>
    Public Sub ApplyWritesTheModuleStylesheetWhichTheViewUses()
        OpenScreen()
        ' Posting chkDefault as Nothing unticks Default, which makes Apply write a module
        ' stylesheet. The next test leaves Default ticked and gets no stylesheet.
        site.Click("Apply", New Dictionary(Of String, String) From {
            {site.FieldName("chkDefault"), Nothing}, {site.FieldName("txtFontColor"), "FF0000"}, {site.FieldName("txtFontSize"), "16px"},
            {site.FieldName("txtHFontFamily"), "DejaVu Sans"}, {site.FieldName("txtABackColor"), "0000FF"}})

        Assert.Equal("/Default.aspx?mid=" & moduleId, site.Url)
        ' The view links the file named after the module id, and the tab list carries both the
        ' per-module class and the plain mfTabs class.
        Assert.Contains("href=""DesktopModules/mfTabIFrame/" & moduleId & "_Module.css""", site.Html)
        Assert.Contains("class=""mfTabs_" & moduleId & " mfTabs""", site.Html)
        ' The stylesheet is fetched over HTTP from the running site, so it has to exist under the
        ' module's folder.
        Dim css As String = New HttpClient().GetStringAsync(Site.Root & "/DesktopModules/mfTabIFrame/" & moduleId & "_Module.css").Result
        ' The first rule lists family, style, size, weight, colour and background in that order.
        ' Fields not posted keep the first-load defaults, such as style Normal and background
        ' F3F3F3.
        Assert.Matches("^a\.mfTabs_" & moduleId & "\{\s+Font-Family : [^;]+;\s+Font-Style : Normal;\s+Font-Size : 16px;\s+Font-Weight : Normal;\s+Color : #FF0000;\s+Background-Color : #F3F3F3;\s+\}", css)
        Assert.Matches("a\.mfTabs_" & moduleId & ":hover\{\s+Font-Family : DejaVu Sans;", css)
        ' The active-tab rule keeps the default Bold weight and 008000 colour, marked !important,
        ' and takes the posted blue background.
        Assert.Matches("a\.mfTabsActive_" & moduleId & "\{[^}]+Font-Weight : Bold;\s+Color : #008000 !important;\s+Background-Color : #0000FF;", css)
        ' The unticked Default box is stored as the text "False".
        Assert.Equal("False", Db.Setting(moduleId, "IsDefaultCSS"))

        ' Reopening the screen shows the applied values, and Default stays unticked.
        site.Open("/Default.aspx?mid=" & moduleId & "&ctl=EditTabCSS")
        Assert.Equal("FF0000", site.AttributeOf("txtFontColor", "value"))
        Assert.Equal("16px", Selected("txtFontSize"))
        Assert.Equal("", site.AttributeOf("chkDefault", "checked"))
    End Sub

    <Fact>
    Public Sub ApplyWithDefaultStoresTheValuesWritesNoStylesheetAndTheViewUsesThePlainClasses()
        OpenScreen()
        ' Only the colour is posted, so Default stays ticked as it was first loaded.
        site.Click("Apply", New Dictionary(Of String, String) From {{site.FieldName("txtFontColor"), "FF0000"}})
        Assert.Equal("True", Db.Setting(moduleId, "IsDefaultCSS"))
        Assert.Equal("FF0000", Db.Setting(moduleId, "tabFontColor"))
        ' Values that were not posted are stored too, so aTabFontSize holds the default 12px.
        Assert.Equal("12px", Db.Setting(moduleId, "aTabFontSize"))
        Assert.Contains("class=""mfTabs""", site.Html)
        ' With Default on, no per-module stylesheet exists, so fetching it gives 404.
        Assert.Equal(Net.HttpStatusCode.NotFound, New HttpClient().GetAsync(Site.Root & "/DesktopModules/mfTabIFrame/" & moduleId & "_Module.css").Result.StatusCode)
    End Sub

    <Fact>
    Public Sub CancelReturnsToThePage()
        OpenScreen()
        site.Click("Cancel")
        Assert.Equal("/Default.aspx?mid=" & moduleId, site.Url)
        ' Cancel stores nothing, so there is no IsDefaultCSS row and Setting returns Nothing.
        Assert.Null(Db.Setting(moduleId, "IsDefaultCSS"))
    End Sub

End Class
