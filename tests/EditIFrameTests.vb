''' <summary>The iframe settings screen.</summary>
Public Class EditIFrameTests

    Private ReadOnly site As New Site
    Private ReadOnly moduleId As Integer = Db.NewModule()

    <Fact>
    Public Sub SaveStoresTheSettingsWhichTheViewAndTheScreenShow()
        Call New Controller().mfTabIFrame_AddTab(New mfIFrameTabs_Entity With {.ModuleId = moduleId, .TabName = "Tab", .TabSrc = "http://example.org/"})
        site.Open("/Default.aspx?mid=" & moduleId & "&ctl=EditIFrame")
        ' Posting cbAutoheight as Nothing leaves the box unticked, so the save stores "False" and
        ' the view keeps the posted height.
        site.Click("Save", New Dictionary(Of String, String) From {
            {site.FieldName("txtHeaderText"), "Hello <b>world</b>"}, {site.FieldName("txtFooterText"), "Bottom"},
            {site.FieldName("txtHeight"), "420"}, {site.FieldName("txtWidth"), "640"}, {site.FieldName("cbAutoheight"), Nothing},
            {site.FieldName("cboScrolling"), "no"}, {site.FieldName("cboBorder"), "1"}})

        ' Save redirects to NavigateURL, which drops ctl and keeps mid, so the browser lands on
        ' the module's view.
        Assert.Equal("/Default.aspx?mid=" & moduleId, site.Url)
        ' The header reaches the view unencoded, so its b tag is live markup. On the edit screen
        ' below, the same text appears encoded inside the textarea.
        Assert.Contains(">Hello <b>world</b></span>", site.Html)
        Assert.Contains(">Bottom</span>", site.Html)
        Assert.Equal("420", site.AttributeOf("htmIFrame", "height"))
        Assert.Equal("640", site.AttributeOf("htmIFrame", "width"))
        Assert.Equal("no", site.AttributeOf("htmIFrame", "scrolling"))
        Assert.Equal("1", site.AttributeOf("htmIFrame", "frameborder"))
        ' allowtransparency is saved as an empty string, so its row exists with an empty value
        ' instead of being absent, which would read as Nothing.
        Assert.Equal("", Db.Setting(moduleId, "allowtransparency"))

        ' Reopening the screen runs BindSettings, which fills the text boxes, both lists and the
        ' checkbox back from the stored settings.
        site.Open("/Default.aspx?mid=" & moduleId & "&ctl=EditIFrame")
        Assert.Equal("420", site.AttributeOf("txtHeight", "value"))
        Assert.Equal("640", site.AttributeOf("txtWidth", "value"))
        Assert.Matches("Hello &lt;b&gt;world&lt;/b&gt;\s*</textarea>", site.Html)
        Assert.Contains("<option selected=""selected"" value=""no"">", site.Html)
        Assert.Contains("<option selected=""selected"" value=""1"">", site.Html)
        Assert.DoesNotContain("checked", site.AttributeOf("cbAutoheight", "checked"))

        ' With auto height on, the view shows 300 whatever the stored height.
        site.Click("Save", New Dictionary(Of String, String) From {{site.FieldName("cbAutoheight"), "on"}})
        Assert.Equal("300", site.AttributeOf("htmIFrame", "height"))
        ' The checked state is stored as the text "True" from CType(Boolean, String).
        Assert.Equal("True", Db.Setting(moduleId, "x-autoheight"))
    End Sub

    <Fact>
    Public Sub CancelReturnsToThePageAndStoresNothing()
        site.Open("/Default.aspx?mid=" & moduleId & "&ctl=EditIFrame")
        ' A changed height is posted, but Cancel only redirects, so no height row is written and
        ' Setting returns Nothing.
        site.Click("Cancel", New Dictionary(Of String, String) From {{site.FieldName("txtHeight"), "420"}})
        Assert.Equal("/Default.aspx?mid=" & moduleId, site.Url)
        Assert.Null(Db.Setting(moduleId, "height"))
    End Sub

End Class
