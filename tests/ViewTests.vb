''' <summary>The view control on the started host site.</summary>
Public Class ViewTests

    ''' <summary>
    ''' As in EditTabTests, each test has its own browser and its own module id.
    ''' </summary>
    Private ReadOnly site As New Site
    Private ReadOnly moduleId As Integer = Db.NewModule()

    Private Sub AddTab(ByVal name As String, ByVal source As String)
        ' The source is stored exactly as given, so tests can use other schemes or a FileID
        ' reference.
        Call New Controller().mfTabIFrame_AddTab(New mfIFrameTabs_Entity With {.ModuleId = moduleId, .TabName = name, .TabSrc = source})
    End Sub

    Private Sub SetSetting(ByVal name As String, ByVal value As String)
        ' Settings are written straight to the module, so the view reads them the next time the
        ' page is opened.
        Call New Entities.Modules.ModuleController().UpdateModuleSetting(moduleId, name, value)
    End Sub

    <Fact>
    Public Sub ViewShowsTheTabsAndTheFirstTabWithTheSettings()
        AddTab("First", "http://example.org/first")
        AddTab("Second", "https://example.org/second")
        ' The header text is stored HTML-encoded, and the page must show it decoded, as the check
        ' on "Above <b>all</b>" asserts.
        For Each setting As String() In {({"headertext", "Above &lt;b&gt;all&lt;/b&gt;"}), ({"footertext", "Below"}), ({"height", "420"}),
                                          ({"x-autoheight", "False"}), ({"width", "640"}), ({"scrolling", "no"}), ({"frameborder", "1"})}
            SetSetting(setting(0), setting(1))
        Next
        site.Open("/Default.aspx?mid=" & moduleId)

        Assert.Matches(">First</a><a [^>]*>Second</a>", site.Html)
        ' The last "$" segment of the link's postback target is the end of its element id, which
        ' AttributeOf uses to read the link's class.
        Assert.Equal("mfTabs_" & moduleId & " mfTabs", site.AttributeOf(CStr(site.Link("First")(0).Split("$"c).Last()), "class"))
        ' The stylesheet path includes the module id, so each module instance has its own CSS
        ' file.
        Assert.Contains("href=""DesktopModules/mfTabIFrame/" & moduleId & "_Module.css""", site.Html)
        Assert.Contains("Above <b>all</b>", site.Html)
        Assert.Contains("Below", site.Html)
        Assert.Equal("http://example.org/first", site.AttributeOf("htmIFrame", "src"))
        Assert.Equal("420", site.AttributeOf("htmIFrame", "height"))
        Assert.Equal("640", site.AttributeOf("htmIFrame", "width"))
        Assert.Equal("no", site.AttributeOf("htmIFrame", "scrolling"))
        Assert.Equal("1", site.AttributeOf("htmIFrame", "frameborder"))

        ' Auto height shows 300 whatever the stored height; an empty width shows 500.
        SetSetting("x-autoheight", "True")
        SetSetting("width", "")
        site.Open("/Default.aspx?mid=" & moduleId)
        Assert.Equal("300", site.AttributeOf("htmIFrame", "height"))
        Assert.Equal("500", site.AttributeOf("htmIFrame", "width"))
    End Sub

    <Fact>
    Public Sub ClickingATabShowsItsSourceAndMarksItActive()
        AddTab("First", "http://example.org/first")
        AddTab("Second", "http://example.org/second")
        site.Open("/Default.aspx?mid=" & moduleId)
        ' The id suffixes are captured before clicking so the same links can be checked on later
        ' pages.
        Dim first As String = site.Link("First")(0).Split("$"c).Last()
        Dim second As String = site.Link("Second")(0).Split("$"c).Last()

        site.Click("Second")
        Assert.Equal("http://example.org/second", site.AttributeOf("htmIFrame", "src"))
        ' The clicked tab takes the active classes, and the other tab keeps the plain ones.
        Assert.Equal("mfTabsActive_" & moduleId & " mfTabsActive", site.AttributeOf(second, "class"))
        Assert.Equal("mfTabs_" & moduleId & " mfTabs", site.AttributeOf(first, "class"))

        site.Click("First")
        Assert.Equal("http://example.org/first", site.AttributeOf("htmIFrame", "src"))
        ' Clicking First moves the active class back, so Second returns to the plain classes.
        Assert.Equal("mfTabs_" & moduleId & " mfTabs", site.AttributeOf(second, "class"))
    End Sub

    <Fact>
    Public Sub ActionsLinkToTheThreeEditScreens()
        site.Open("/Default.aspx?mid=" & moduleId)
        ' Each entry holds the link text, the ctl value, and a field suffix used to check that the
        ' opened page is that screen.
        For Each action As String() In {({"Edit Tabs", "EditTab", "cmdAddParam"}), ({"Edit IFrame", "EditIFrame", "txtHeight"}), ({"Edit Tab CSS", "EditTabCSS", "chkDefault"})}
            Dim url As String = "/Default.aspx?mid=" & moduleId & "&ctl=" & action(1)
            ' The href is checked with ampersands HTML-encoded, as they appear in the markup.
            Assert.Contains("href=""" & url.Replace("&", "&amp;") & """>" & action(0) & "</a>", site.Html)
            ' A separate Site opens each screen, so site.Html still holds the view for the next
            ' iteration.
            Dim screen As New Site
            Assert.Contains("_" & action(2) & """", screen.Open(url))
        Next
    End Sub

    <Fact>
    Public Sub FileSourceIsShownFromThePortalHomeDirectory()
        ' A source of the form FileID=n refers to a stored file instead of a URL.
        AddTab("File", "FileID=" & Db.NewFile("docs/", "page.htm"))
        site.Open("/Default.aspx?mid=" & moduleId)
        ' The view resolves the file to the portal's home directory plus its folder and file name.
        Assert.Equal("/Portals/0/docs/page.htm", site.AttributeOf("htmIFrame", "src"))
    End Sub

End Class
