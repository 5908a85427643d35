''' <summary>
''' The rules that the jobs rest on: filtering, the node limit, icons and colours, dragging and expansion.
''' </summary>
<Collection("site")>
Public Class RuleTests
    Private ReadOnly site As SiteFixture

    Public Sub New(site As SiteFixture)
        Me.site = site
    End Sub

    ''' <summary>
    ''' Signs in as user 1 with the given session changes, types the text into the combo box by
    ''' posting it back, and returns the matching list values (root excluded) in rendered order,
    ''' joined by commas, or an empty string when nothing matches.
    ''' </summary>
    Private Function Search(text As String, Optional changes As String = "") As String
        Return New Browser(site).SignIn(changes).PostBack("RadComboBox1", "", "RadComboBox1=" & Uri.EscapeDataString(text)).Lists()
    End Function

    <Fact>
    Public Sub SearchMatchesEveryWordInAnyOrderOrTheWholePhrase()
        Assert.Equal("6", Search("SITES web"))
        Assert.Equal("6", Search("""web sites"""))
        ' A quoted phrase must appear in order, so the reversed words match no list.
        Assert.Equal("", Search("""sites web"""))
        ' List 9 has no permission row for user 1, so it only turns up when all lists are shown.
        Assert.Equal("9", Search("other", "ShowAllPasswordLists=True"))
        Assert.Equal("13", Search("équipe", "UserID=2"))
    End Sub

    <Fact>
    Public Sub SearchExpandsTheMatchingFolders()
        Dim tree = New Browser(site).SignIn().PostBack("RadComboBox1", "", "RadComboBox1=network").Tree()

        Assert.Equal("True", tree("3").Attribute("data-expanded"))
    End Sub

    <Fact>
    Public Sub NodeLimitCapsTheRowsAndPutsAnOrphanUnderTheRoot()
        Dim user = New Browser(site).SignIn("NavTreeNodeLimit=2")
        Dim tree = user.Tree()

        Assert.Equal("Passwords Home (max 2 nodes)", tree("0").Text)
        Assert.StartsWith("You have limited", tree("0").Attribute("title"))
        ' With a limit of 2 only lists 7 and 11 render, and folder 11's parent 10 is not among
        ' them, so 11 hangs under the root node "0".
        Assert.Equal("7,11", user.Lists())
        Assert.Equal("0", tree("11").Parent.Value)
    End Sub

    <Fact>
    Public Sub IconsFollowTheFolderFlagsAndListImagesAndFirebrickMarksNoPermission()
        Dim tree = New Browser(site).SignIn().Tree()

        ' Folder 1 is manual, 3 and 10 propagate, and 7 has neither flag. Folder 3 also carries no
        ' permission for user 1.
        Assert.Contains("/images/folder_m.png", tree("1").Tag)
        Assert.Contains("/images/folder_p.png", tree("3").Tag)
        Assert.Contains("/images/folder_p.png", tree("10").Tag)
        Assert.Contains("/images/folder_i.png", tree("7").Tag)
        Assert.Contains("/images/LookupImages/server.png", tree("2").Tag)
        Assert.Contains("/images/bullet_key.png", tree("4").Tag)
        Assert.Contains("color:#B22222", tree("3").Tag)
        Assert.DoesNotContain("color:", tree("1").Tag)
    End Sub

    <Fact>
    Public Sub PreventDragDropHoldsUnlessTheUserIsAdminAndDraggingNeedsTheFeature()
        Dim tree = New Browser(site).SignIn().Tree()
        Assert.Equal("True", tree("2").Attribute("data-draggable"))
        ' User 1 is admin on list 2 but only viewer on list 4, and both have PreventDragDrop set.
        Assert.Equal("False", tree("4").Attribute("data-draggable"))

        ' User 2 has no FeatureAccess row for dragging.
        Assert.Contains("data-dragdrop=""False""", New Browser(site).SignIn("UserID=2").Html)
    End Sub

    <Fact>
    Public Sub FoldersFollowTheSavedStateUnlessTheTreeIsCollapsed()
        Dim tree = New Browser(site).SignIn().Tree()
        Assert.Equal("True", tree("1").Attribute("data-expanded"))
        Assert.Equal("False", tree("7").Attribute("data-expanded"))
        ' Folder 3 has no saved setting, so it stays closed.
        Assert.Equal("False", tree("3").Attribute("data-expanded"))

        Assert.Equal("False", New Browser(site).SignIn("CollapseTree=True").Tree()("1").Attribute("data-expanded"))
    End Sub

End Class
