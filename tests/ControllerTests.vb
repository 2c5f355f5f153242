''' <summary>The tab rules, through Controller -> DataProvider.Instance (chosen from config) -> SqlDataProvider -> PostgreSQL.</summary>
Public Class ControllerTests

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets a fresh module whose tab list
    ''' starts empty.
    ''' </summary>
    Private ReadOnly controller As New Controller
    Private ReadOnly moduleId As Integer = Db.NewModule()

    ''' <summary>
    ''' Builds an entity for this test's module. Called with no arguments, it serves as the query
    ''' for the module's tab list and its last tab number.
    ''' </summary>
    Private Function Tab(Optional ByVal name As String = Nothing, Optional ByVal source As String = "http://example.org/") As mfIFrameTabs_Entity
        Return New mfIFrameTabs_Entity With {.ModuleId = moduleId, .TabName = name, .TabSrc = source}
    End Function

    Private Function AddTabs(ByVal ParamArray names As String()) As mfIFrameTabs_Collection
        For Each name As String In names
            controller.mfTabIFrame_AddTab(Tab(name, "http://example.org/" & name))
        Next
        Return controller.mfTabIFrame_GetTabs(Tab())
    End Function

    ''' <summary>
    ''' Joins each tab's position number and name, so three tabs give "1one,2two,3three" and one
    ''' string check covers order, numbering and names.
    ''' </summary>
    Private Function Names() As String
        Return String.Join(",", controller.mfTabIFrame_GetTabs(Tab()).Cast(Of mfIFrameTabs_Entity).Select(Function(t) t.TabId & t.TabName))
    End Function

    <Fact>
    Public Sub AddPutsEachTabAtTheEndAndGetReadsItBack()
        ' An empty module has last tab 0, and the three adds that follow are numbered 1 to 3.
        Assert.Equal(0, controller.mfTabIFrame_LastTab(Tab()))
        Dim tabs As mfIFrameTabs_Collection = AddTabs("one", "two", "three")
        Assert.Equal("1one,2two,3three", Names())
        Assert.Equal(3, controller.mfTabIFrame_LastTab(Tab()))

        Dim query As mfIFrameTabs_Entity = Tab()
        ' tabs is zero-based, so tabs(1) is "two". GetTab is queried by the row ID, and TabId is
        ' left unset in the query.
        query.ID = tabs(1).ID
        Dim found As mfIFrameTabs_Entity = controller.mfTabIFrame_GetTab(query)
        Assert.Equal("two", found.TabName)
        Assert.Equal(tabs(1).ID, found.ID)
        Assert.Equal("http://example.org/two", found.TabSrcView)
        ' Another module's ID finds nothing.
        query.ModuleId = Db.NewModule()
        ' The lookup still returns an entity, with no name, rather than Nothing, so a caller has
        ' to test the fields and not the result.
        Assert.Null(controller.mfTabIFrame_GetTab(query).TabName)
    End Sub

    <Fact>
    Public Sub UpdateChangesNameAndSourceOnly()
        Dim tabs As mfIFrameTabs_Collection = AddTabs("one", "two")
        Dim edited As mfIFrameTabs_Entity = Tab("renamed", "https://example.org/new")
        edited.ID = tabs(0).ID
        ' The edited entity sets only ID, module, name and source, and "1renamed" shows that the
        ' tab keeps its position number 1.
        controller.mfTabIFrame_UpdateTab(edited)
        Assert.Equal("1renamed,2two", Names())
        Assert.Equal("https://example.org/new", controller.mfTabIFrame_GetTabs(Tab())(0).TabSrcView)
    End Sub

    <Fact>
    Public Sub DeleteClosesTheGap()
        Dim tabs As mfIFrameTabs_Collection = AddTabs("one", "two", "three", "four")
        ' Removing the second of four renumbers the tabs after it: three and four move from 3 and
        ' 4 to 2 and 3, and the last tab number becomes 3.
        controller.mfTabIFrame_DeleteTab(tabs(1))
        Assert.Equal("1one,2three,3four", Names())
        Assert.Equal(3, controller.mfTabIFrame_LastTab(Tab()))
    End Sub

    <Fact>
    Public Sub UpAndDownSwapWithTheNeighbourAndStopAtTheEnds()
        Dim tabs As mfIFrameTabs_Collection = AddTabs("one", "two", "three")
        ' "three" at position 3 swaps with position 2. tabs still holds the entities read before
        ' the move, so the next line moves "one" from 1 to 2.
        controller.mfTabIFrame_TabUp(tabs(2))
        Assert.Equal("1one,2three,3two", Names())
        controller.mfTabIFrame_TabDown(tabs(0))
        Assert.Equal("1three,2one,3two", Names())

        ' Reloaded so the entities match the new order. Moving the first tab up or the last tab
        ' down leaves the order as it was.
        tabs = controller.mfTabIFrame_GetTabs(Tab())
        controller.mfTabIFrame_TabUp(tabs(0))
        controller.mfTabIFrame_TabDown(tabs(2))
        Assert.Equal("1three,2one,3two", Names())
    End Sub

    <Fact>
    Public Sub NameCheckIgnoresCaseAndStaysWithinTheModule()
        AddTabs("Home")
        ' Gives 1 for a name already used in this module, matched regardless of case, and 0 for
        ' "Homes" or for the same name in another module.
        Assert.Equal(1, controller.mfTabIFrame_GetValidTab(Tab("hOME")))
        Assert.Equal(0, controller.mfTabIFrame_GetValidTab(Tab("Homes")))
        Dim other As mfIFrameTabs_Entity = Tab("Home")
        other.ModuleId = Db.NewModule()
        Assert.Equal(0, controller.mfTabIFrame_GetValidTab(other))
    End Sub

    <Fact>
    Public Sub FileSourceIsLookedUpInTheFileStore()
        Dim fileId As Integer = Db.NewFile("docs/", "page.htm")
        ' A source of the form FileID=n is not shown as it is: TabSrcView gives the stored file's
        ' folder followed by its file name, for both the single and the list read.
        controller.mfTabIFrame_AddTab(Tab("file", "FileID=" & fileId))
        Dim query As mfIFrameTabs_Entity = Tab()
        query.ID = controller.mfTabIFrame_GetTabs(query)(0).ID
        Assert.Equal("docs/page.htm", controller.mfTabIFrame_GetTab(query).TabSrcView)
        Assert.Equal("docs/page.htm", controller.mfTabIFrame_GetTabs(query)(0).TabSrcView)
        ' A file no longer in the store leaves the source empty; the tab still loads.
        controller.mfTabIFrame_AddTab(Tab("gone", "FileID=0"))
        ' Index 1 is the second tab added, "gone", because tabs come back in position order.
        query.ID = controller.mfTabIFrame_GetTabs(query)(1).ID
        Assert.Null(controller.mfTabIFrame_GetTab(query).TabSrcView)
        Assert.Equal("gone", controller.mfTabIFrame_GetTabs(query)(1).TabName)
    End Sub

End Class
