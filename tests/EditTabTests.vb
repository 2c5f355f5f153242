Imports System.Text.RegularExpressions

''' <summary>The tabs screen.</summary>
Public Class EditTabTests

    ''' <summary>
    ''' xUnit builds a new instance for each Fact, so each test gets its own Site with its own
    ''' cookies and last page.
    ''' </summary>
    Private ReadOnly site As New Site
    ''' <summary>
    ''' Each instance takes its own module id, and every tab stored or read and every page opened
    ''' below is keyed by it, so tests do not see each other's tabs.
    ''' </summary>
    Private ReadOnly moduleId As Integer = Db.NewModule()

    ''' <summary>
    ''' Tabs are stored through the controller before the screen is opened, so the first render
    ''' already lists them. Each source is a fixed prefix plus the name, which the Stored()
    ''' expectations rely on.
    ''' </summary>
    Private Sub OpenWithTabs(ByVal ParamArray names As String())
        For Each name As String In names
            Call New Controller().mfTabIFrame_AddTab(New mfIFrameTabs_Entity With {.ModuleId = moduleId, .TabName = name, .TabSrc = "http://example.org/" & name})
        Next
        ' ctl=EditTab selects the tab editing screen for this module.
        site.Open("/Default.aspx?mid=" & moduleId & "&ctl=EditTab")
    End Sub

    ''' <summary>The stored tabs as "position name source" in order.</summary>
    Private Function Stored() As String
        ' Only ModuleId is set on the query entity, so all of this module's tabs come back in the
        ' collection's order.
        Dim tabs As mfIFrameTabs_Collection = New Controller().mfTabIFrame_GetTabs(New mfIFrameTabs_Entity With {.ModuleId = moduleId})
        ' TabId serves as the position, which the tests expect to stay 1..n: deleting "one" from
        ' three tabs must leave "1 two …,2 three …".
        Return String.Join(",", tabs.Cast(Of mfIFrameTabs_Entity).Select(Function(t) t.TabId & " " & t.TabName & " " & t.TabSrc))
    End Function

    ''' <summary>The grid's rows as shown: position and name.</summary>
    Private Function Shown() As String
        ' Pairs each lblTabId_ span with the span in the next cell. Group 1 is the position and
        ' group 2 the name. Any extra markup between the cells makes this return an empty string.
        Return String.Join(",", Regex.Matches(site.Html, "lblTabId_\d+"">(\d+)</span></td><td><span id=""[^""]*"">([^<]*)<").Cast(Of Match).Select(Function(m) m.Groups(1).Value & " " & m.Groups(2).Value))
    End Function

    ''' <summary>
    ''' This must be called while a row is in edit mode. Otherwise FieldName finds no field and
    ''' returns an empty name, and PostBack drops that empty key, so the values are never posted.
    ''' </summary>
    Private Function Update(ByVal name As String, ByVal source As String) As String
        Return site.Click("Update", New Dictionary(Of String, String) From {{site.FieldName("txtTabName"), name}, {site.FieldName("txtTabSource"), source}})
    End Function

    <Fact>
    Public Sub GridListsTheTabsInOrderWithoutUpFirstOrDownLast()
        OpenWithTabs("one", "two", "three")
        Assert.Matches("<th scope=""col"">Position</th><th scope=""col"">Tab Name</th><th scope=""col"">Tab Source</th>", site.Html)
        Assert.Equal("1 one,2 two,3 three", Shown())
        ' Collects the control-path suffix of every disabled image button. Grid rows are named
        ' from ctl02, so with three rows only the first row's up button and the third row's down
        ' button may be disabled.
        Dim disabled As String = String.Join(",", Regex.Matches(site.Html, "<input type=""image"" name=""[^""]*\$(ctl\d+\$img\w+)""[^>]*class=""aspNetDisabled""").Cast(Of Match).Select(Function(m) m.Groups(1).Value))
        Assert.Equal("ctl02$imgUp,ctl04$imgDn", disabled)
    End Sub

    <Fact>
    Public Sub AddStoresAtTheEndAndRefusesEmptyOrUsedNames()
        OpenWithTabs("one")
        ' Add opens a blank edit row whose source field is prefilled with the scheme only.
        site.Click("Add")
        Assert.Equal("http://", site.AttributeOf("txtTabSource", "value"))

        Update("", "http://example.org/x")
        Assert.Contains("<li>Please Provide a Tab Name.</li>", site.Html)
        Update("two", "")
        Assert.Contains("<li>Please Provide a valid Tab Source.</li>", site.Html)
        ' "ONE" against the stored "one" shows the name check ignores case. Stored() confirms that
        ' none of the three refused updates wrote anything.
        Update("ONE", "http://example.org/x")
        Assert.Contains("<li>Please Provide unique Tab Name.</li>", site.Html)
        Assert.Equal("1 one http://example.org/one", Stored())

        Update("two", "http://example.org/two")
        ' No list item at all means no validation message is left on the page.
        Assert.DoesNotContain("<li>", site.Html)
        Assert.Equal("1 one http://example.org/one,2 two http://example.org/two", Stored())
        Assert.Equal("1 one,2 two", Shown())
    End Sub

    <Fact>
    Public Sub EditRenamesKeepsItsOwnNameAndRefusesAnotherTabsName()
        OpenWithTabs("one", "two")
        ' index:=1 takes the second Edit link, which is the row for "two".
        site.Click("Edit", index:=1)
        Update("Three", "http://example.org/3")
        Assert.Equal("1 one http://example.org/one,2 Three http://example.org/3", Stored())

        site.Click("Edit", index:=1)
        ' "One" collides with the other row's "one" regardless of case. "THREE" is then accepted
        ' because the only match is the edited row's own name.
        Update("One", "http://example.org/3")
        Assert.Contains("<li>Please Provide unique Tab Name.</li>", site.Html)
        Update("THREE", "http://example.org/three")
        Assert.Equal("1 one http://example.org/one,2 THREE http://example.org/three", Stored())

        site.Click("Edit", index:=0)
        ' The name posted with Cancel must be discarded, and both the grid and the store must stay
        ' as they were.
        site.Click("Cancel", New Dictionary(Of String, String) From {{site.FieldName("txtTabName"), "changed"}})
        Assert.Equal("1 one,2 THREE", Shown())
        Assert.Equal("1 one http://example.org/one,2 THREE http://example.org/three", Stored())
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheTabAndClosesUpThePositions()
        OpenWithTabs("one", "two", "three")
        ' Removing position 1 must renumber the remaining rows, as both the grid and the store
        ' show.
        site.Click("Delete", index:=0)
        Assert.Equal("1 two,2 three", Shown())
        Assert.Equal("1 two http://example.org/two,2 three http://example.org/three", Stored())
    End Sub

    <Fact>
    Public Sub UpAndDownSwapTheTabWithItsNeighbour()
        OpenWithTabs("one", "two", "three")
        ' ctl02 is the first row, so its down button swaps "one" with "two". Then ctl04$imgUp, the
        ' third row, moves "three" above "one".
        site.ClickImage(site.FieldName("ctl02$imgDn"))
        Assert.Equal("1 two,2 one,3 three", Shown())
        site.ClickImage(site.FieldName("ctl04$imgUp"))
        Assert.Equal("1 two,2 three,3 one", Shown())
        ' Without ctl the view renders, and its tab links must follow the new order.
        site.Open("/Default.aspx?mid=" & moduleId)
        Assert.Matches(">two</a><a [^>]*>three</a><a [^>]*>one</a>", site.Html)
    End Sub

End Class
