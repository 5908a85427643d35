''' <summary>
''' One test for each of the page's jobs, through the page over HTTP.
''' </summary>
<Collection("site")>
Public Class JobTests
    ''' <summary>
    ''' The xUnit collection "site" shares this one fixture with every class in it, and its tests
    ''' run one at a time rather than in parallel.
    ''' </summary>
    Private ReadOnly site As SiteFixture

    ' User 1's lists and folders in the order the tree shows them: by name, each under its parent.
    Private Const AllLists As String = "7,8,10,11,12,1,3,4,2,5,6"

    Public Sub New(site As SiteFixture)
        Me.site = site
    End Sub

    <Fact>
    Public Sub OpenTreeShowsTheUsersListsUnderTheirParents()
        Dim user = New Browser(site).SignIn()
        Dim tree = user.Tree()

        ' Node 0 is the root the page adds above the rows. AllLists leaves it out, and list 4
        ' under folder 3 shows that the rows nest rather than lie flat.
        Assert.Equal("Passwords Home", tree("0").Text)
        Assert.Equal(AllLists, user.Lists())
        Assert.Equal("3", tree("4").Parent.Value)
        ' The stub tree writes Text as given, so the &amp; here comes from the page encoding the
        ' list's name.
        Assert.Equal("Servers &amp; Routers", tree("2").Text)
        Assert.Equal("True", tree("2").Attribute("data-selected"))
        Assert.Equal("False", tree("0").Attribute("data-selected"))
        Assert.Contains("height:739px", user.Html)
        Assert.Contains("var CreatePasswordFolders = 'True'", user.Html)
        Assert.Contains("var CreateSharedPasswordLists = 'False'", user.Html)
        Assert.Contains("data-dragdrop=""True""", user.Html)
        Assert.Equal("0B", tree("2").Attribute("SortSeed"))
    End Sub

    <Fact>
    Public Sub ToggleVisibilityShowsEveryListThenOnlyTheUsers()
        Dim user = New Browser(site).SignIn()

        user.Open(Browser.Page & "?ToggleVisibility=1")
        ' List 9 is missing from AllLists, so it lies outside user 1's tree and appears only while
        ' every list is shown. The stub writes its ForeColor into the span's style.
        Assert.Contains("color:#B22222", user.Tree()("9").Tag)

        user.Open(Browser.Page & "?ToggleVisibility=1")
        Assert.False(user.Tree().ContainsKey("9"))
    End Sub

    <Fact>
    Public Sub SearchShowsTheMatchingListsExpanded()
        Dim user = New Browser(site).SignIn().PostBack("RadComboBox1", "", "RadComboBox1=switch")

        ' Only list 4's own name holds the word, and the filtered query adds no folders above a
        ' match. So folder 3 is absent, and list 4 hangs straight from the root.
        Assert.Equal("4", user.Lists())
        Assert.Equal("0", user.Tree()("4").Parent.Value)
        Assert.Contains("id=""EraseButton""", user.Html)
    End Sub

    <Fact>
    Public Sub SearchButtonSearchesAndEraseShowsTheWholeTreeAgain()
        Dim user = New Browser(site).SignIn().PostBack("", "", "RadComboBox1=web&SearchButton.x=5&SearchButton.y=5")
        ' The search button sends the box's text the same way. "web" is split into words, each
        ' matched with instr on the lowered name, and only list 6 passes.
        Assert.Equal("6", user.Lists())

        user.Click("EraseButton")

        Assert.Equal(AllLists, user.Lists())
        Assert.DoesNotContain("id=""EraseButton""", user.Html)
        Assert.Matches("value=""False"" name=""ShowFavoritePasswordLists""", user.Html)
    End Sub

    <Fact>
    Public Sub FavouritesShowTheFavouriteListsThenAll()
        Dim user = New Browser(site).SignIn().PostBack("ToggleFavoritesButton")
        ' QueryPasswordListsNavTree lets every folder through the favourites condition, so this
        ' result mixes folders with the lists marked Favorite.
        Assert.Equal("1,3,4,5", user.Lists())

        user.PostBack("ToggleFavoritesButton")
        Assert.Equal(AllLists, user.Lists())
    End Sub

    <Fact>
    Public Sub ExpandCollapseLinkExpandsEveryNodeThenCollapsesThem()
        Dim user = New Browser(site).SignIn().PostBack("TogglePLButton2")
        Assert.All(user.Tree().Values, Sub(node) Assert.Equal("True", node.Attribute("data-expanded")))

        user.PostBack("TogglePLButton2")
        Assert.All(user.Tree().Values.Where(Function(node) node.Value <> "0"), Sub(node) Assert.Equal("False", node.Attribute("data-expanded")))
    End Sub

    <Fact>
    Public Sub HideNodesButtonSwitchesBetweenTheRootAloneAndTheWholeTree()
        Dim user = New Browser(site).SignIn("HideNodes=True")
        Assert.Contains("id=""TogglePLButton""", user.Html)
        Assert.DoesNotContain("id=""ToggleFavoritesButton""", user.Html)
        Assert.DoesNotContain("id=""TogglePLButton2""", user.Html)

        user.Click("TogglePLButton")
        ' With the nodes hidden, only the root is left, so no list values come back.
        Assert.Equal("", user.Lists())

        user.Click("TogglePLButton")
        Assert.Equal(AllLists, user.Lists())

        user.Click("TogglePLButton").PostBack("RadComboBox1", "", "RadComboBox1=web")
        Assert.Equal("6", user.Lists())
    End Sub

    <Fact>
    Public Sub LoadOnDemandFillsAFolderWhenItIsExpanded()
        Dim user = New Browser(site).SignIn("PasswordsLoadOnDemand=True")
        ' With load on demand and no filter, the query keeps only rows whose ParentListID is 0,
        ' ordered by name. This gives the top level of AllLists.
        Assert.Equal("7,10,1,5,6", user.Lists())
        Assert.True(user.Tree()("1").HasExpandLink)

        ' The postback argument 1 is a node value. The stub's RaisePostBackEvent finds that node
        ' and raises NodeExpand, and GetPasswordsChildNodes then returns only the rows directly
        ' under folder 1.
        Dim tree = user.PostBack("RadTreeView1", "1").Tree()

        Assert.Equal("1", tree("3").Parent.Value)
        Assert.Equal("1", tree("2").Parent.Value)
        ' Folder 3's own rows, list 4 among them, are not fetched yet. With no children, it still
        ' renders the rtPlus expand link.
        Assert.True(tree("3").HasExpandLink)
        Assert.False(tree.ContainsKey("4"))

        ' Expanded by the expand-all link before its rows are loaded, a folder can still load them.
        Assert.True(New Browser(site).SignIn("PasswordsLoadOnDemand=True").PostBack("TogglePLButton2").Tree()("1").HasExpandLink)
    End Sub

    <Fact>
    Public Sub AjaxRequestRebuildsTheTreeWithTheListSelected()
        ' A postback aimed at the ajax manager raises AjaxRequest with "6" as its argument. The
        ' page answers by rebuilding the tree with list 6 selected.
        Assert.Equal("True", New Browser(site).SignIn().PostBack("RadAjaxManager1", "6").Tree()("6").Attribute("data-selected"))

        Dim tree = New Browser(site).SignIn("PasswordsLoadOnDemand=True").PostBack("RadAjaxManager1", "2").Tree()

        ' Even with load on demand, the rebuild for list 2 holds rows below the top level. List
        ' 11, whose own rows stay unloaded, keeps its expand link.
        Assert.Equal("1", tree("3").Parent.Value)
        Assert.Equal("10", tree("11").Parent.Value)
        Assert.True(tree("11").HasExpandLink)

        ' Favourites, a search and show-all keep their rows.
        Assert.Equal("1,3,4,5", New Browser(site).SignIn("PasswordsLoadOnDemand=True").PostBack("ToggleFavoritesButton").PostBack("RadAjaxManager1", "4").Lists())
        Assert.Equal("1", New Browser(site).SignIn("PasswordsLoadOnDemand=True").PostBack("RadComboBox1", "", "RadComboBox1=infra").PostBack("RadAjaxManager1", "4").Lists())
        Assert.Contains("12", New Browser(site).SignIn("PasswordsLoadOnDemand=True&ShowAllPasswordLists=True").PostBack("RadAjaxManager1", "4").Lists().Split(","c))
    End Sub

    <Fact>
    Public Sub RequestWithoutSignInGoesToTheSignInPage()
        Dim request = CType(WebRequest.Create(site.BaseUrl & Browser.Page), HttpWebRequest)
        request.AllowAutoRedirect = False

        Using response = request.GetResponse()
            ' QuerySessionStatus finds no UserID in the session and redirects.
            ' HttpUtility.UrlEncode turns each "/" of /navigation/passwords.aspx into %2f, in
            ' lower case.
            Assert.Equal("/logon.aspx?ReturnUrl=%2fnavigation%2fpasswords.aspx", response.Headers("Location"))
        End Using

        ' So does a postback whose session has ended: here, one sent without the session's cookie.
        Dim ended As New Browser(site) With {.Html = New Browser(site).SignIn().Html, .FollowRedirects = False}
        ended.PostBack("RadComboBox1", "", "RadComboBox1=web")
        Assert.Equal("/logon.aspx?ReturnUrl=%2fnavigation%2fpasswords.aspx", ended.Location)
    End Sub

    <Fact>
    Public Sub ImpersonationAndPassiveNodeLimitTheTree()
        ' Signed in as an impersonating user, the tree leaves out list 5. With UserAccountSiteID
        ' set to 1, no context menu is rendered.
        Assert.DoesNotContain("5", New Browser(site).SignIn("ImpersonatingUser=True").Lists().Split(","c))
        Assert.DoesNotContain("MainContextMenu", New Browser(site).SignIn("UserAccountSiteID=1").Html)

        Dim passive = New Browser(site).SignIn("PassiveNode=True")
        ' data-dragdrop comes from the stub tree's EnableDragAndDrop, and data-draggable from each
        ' node's AllowDrag. A passive node turns both off for every row except the root.
        Assert.Contains("data-dragdrop=""False""", passive.Html)
        Assert.All(passive.Tree().Values.Where(Function(node) node.Value <> "0"), Sub(node) Assert.Equal("False", node.Attribute("data-draggable")))
    End Sub

End Class
