' Builds and maintains the password-list navigation tree (RadTreeView1) from data-layer tables. It
' supports search filtering, a favourites view, a show-all view, a root-only "hidden" view and
' on-demand loading of folder children. Page_Load sets session flags on the first request and
' binds the tree once. After that, the search, erase and toggle buttons and Ajax requests all
' rebuild it through BindToDataSet, which picks the full build or the root-only build from
' Session("SessionHideNodes"). In on-demand mode, folder nodes are left empty with a server
' callback expand mode; RadTreeView1_NodeExpand and RefreshNodeOnDemand fill them one level at a
' time. Most state is kept in Session and in hidden TextBoxes that post back with the form, and
' each build writes Session("NodeCount").
Imports System.Data
Imports System.Drawing
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Telerik.Web.UI
Imports Passwordstate

Public Class navigation_passwords
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents litHead As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents RadCodeBlock1 As Global.Telerik.Web.UI.RadCodeBlock
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents RadScriptManager1 As Global.Telerik.Web.UI.RadScriptManager
    Protected WithEvents RadAjaxManager1 As Global.Telerik.Web.UI.RadAjaxManager
    ''' <summary>
    ''' Despite its name, RadComboBox1 is a RadTextBox. Its Text is the search filter passed to
    ''' every bind, and an empty Text means no filter.
    ''' </summary>
    Protected WithEvents RadComboBox1 As Global.Telerik.Web.UI.RadTextBox
    Protected WithEvents SearchButton As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents EraseButton As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents Image2 As Global.System.Web.UI.WebControls.Image
    Protected WithEvents TogglePasswordListsIcon As Global.System.Web.UI.HtmlControls.HtmlImage
    Protected WithEvents TogglePLButton2 As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents TogglePLButton As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents ToggleFavoritesIcon As Global.System.Web.UI.HtmlControls.HtmlImage
    Protected WithEvents ToggleFavoritesButton As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents Image1 As Global.System.Web.UI.WebControls.Image
    Protected WithEvents RadAjaxPanel1 As Global.Telerik.Web.UI.RadAjaxPanel
    Protected WithEvents MainContextMenu As Global.Telerik.Web.UI.RadTreeViewContextMenu
    Protected WithEvents RadTreeView1 As Global.Telerik.Web.UI.RadTreeView
    Protected WithEvents RadToolTipManager1 As Global.Telerik.Web.UI.RadToolTip
    Protected WithEvents MainPanel As Global.Telerik.Web.UI.RadAjaxPanel
    Protected WithEvents outerPageContainer As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' These TextBoxes describe a dragged node and its drop target. As form fields, their values
    ''' post back with the page.
    ''' </summary>
    Protected WithEvents ParentNodeValueBeforeDrag As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SourceNodeValue As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SourceNodeText As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SourceNodePrivate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SourceNodeFolder As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SourceNodePropagatePermissions As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DestNodeValue As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DestNodeText As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DestNodeFolder As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DestNodePropagatePermissions As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DestNodePrivate As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Page_Load fills this with the selected node's value after the first bind. EraseButton and
    ''' both toggle handlers pass its Text to BindToDataSet, whose Integer parameter converts it
    ''' implicitly, so it must hold a numeric string.
    ''' </summary>
    Protected WithEvents ClickedNode As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ProcessNodeDropButton As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents CtrlPressed As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Holds the string "True" or "False". ToggleFavoritesButton flips it, EraseButton resets it,
    ''' and every bind passes it on to switch the favourites view.
    ''' </summary>
    Protected WithEvents ShowFavoritePasswordLists As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents AjaxLoadingPanel1 As Global.Telerik.Web.UI.RadAjaxLoadingPanel
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Every request, postbacks included, needs a signed-in session.
        Passwordstate.Common.QuerySessionStatus(Page.Request.Url.AbsolutePath)

        ' Everything in this block runs only on the first request. Postbacks only recompute the
        ' tree height and leave the rest to the event handlers.
        If Not Page.IsPostBack Then

            ' The head literal receives the stylesheet markup built by the common helper, placed
            ' after a line break.
            litHead.Text = System.Environment.NewLine + Passwordstate.Common.ReturnCSSStyling()

            Session("NavigatedFromAdministration") = False

            ' A missing query value compares equal to an empty string in VB, so PasswordID is
            ' removed unless the request asks for viewpassword=true.
            If Request.QueryString("viewpassword") <> "true" Then Session.Remove("PasswordID")

            ' Only the presence of ToggleVisibility matters, not its value. An unset session flag
            ' compares as False, so the first toggle turns show-all on.
            If Request.QueryString("ToggleVisibility") IsNot Nothing Then
                If Session("ShowAllPasswordLists") = True Then
                    Session("ShowAllPasswordLists") = False
                Else
                    Session("ShowAllPasswordLists") = True
                End If
            End If

            ' An empty TogglePLState makes the full build take each node's expansion from its
            ' stored Expanded column instead of a global show or hide state.
            Session("TogglePLState") = ""

            If Session("PasswordsLoadOnDemand") = "True" Then
                Session("HP_PasswordListID") = "0"
            End If

            ' The session list ID is implicitly converted to the Integer parameter. An unset value
            ' becomes 0, which matches only the root, so no list node is marked selected.
            BindToDataSet(RadTreeView1, Session("PasswordListID"), RadComboBox1.Text, ShowFavoritePasswordLists.Text)

            ' HideNodes is the preference that decides which buttons appear. SessionHideNodes is
            ' the live state those buttons change. With the preference on, only the
            ' hide/show-lists button is offered.
            If Session("HideNodes") = True Then
                TogglePLButton.Visible = True
                ToggleFavoritesButton.Visible = False
                TogglePLButton2.Visible = False
            Else
                TogglePLButton.Visible = False
                TogglePLButton2.Visible = True
                ToggleFavoritesButton.Visible = True
            End If

            ' Both builds mark the root node selected, so there is always a selected node to read
            ' here.
            ClickedNode.Text = RadTreeView1.SelectedNode.Value

            ' Without the feature, drag and drop is switched off for the whole tree, not per node.
            If Passwordstate.FeaturePermission.QueryFeaturesAccess("Drag and Drop Password Lists in Navigation Tree", Session("UserID")) = False Then
                RadTreeView1.EnableDragAndDrop = False
                RadTreeView1.EnableDragAndDropBetweenNodes = False
            End If

            ' Fills the session flags that decide which create options the context menu may offer.
            DisableContextMenuItems()

            Dim LogoHeight = Session("LogoHeight")
            ' Height is the browser height minus a fixed 111 plus the logo height. For example,
            ' BrowserHeight 900 and LogoHeight 60 give 900 - 171 = 729 pixels. Both session values
            ' must be numeric, or CInt throws.
            RadTreeView1.Height = CInt(Session("BrowserHeight") - CInt(111 + LogoHeight))

            ' Disable the context menu if we are impersonating a site
            If Session("UserAccountSiteID") <> "0" Then
                MainContextMenu.Visible = False
            End If

            ' PassiveNode also blocks dragging tree-wide, in addition to the per-node AllowDrag
            ' settings made during the build.
            If Session("PassiveNode") = True Then
                RadTreeView1.EnableDragAndDrop = False
                RadTreeView1.EnableDragAndDropBetweenNodes = False
            End If
        Else
            ' Recomputed on every postback, so the tree keeps following the browser height stored
            ' in session.
            Dim LogoHeight = Session("LogoHeight")
            RadTreeView1.Height = CInt(Session("BrowserHeight") - CInt(111 + LogoHeight))

        End If

    End Sub

    ''' <summary>
    ''' Typed accessors for the request's profile and application instance.
    ''' </summary>
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return Context.Profile
        End Get
    End Property
    Protected ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

    ''' <summary>
    ''' Single entry point for every rebind. When the live hidden flag is True, only the root is
    ''' bound and no list data is queried. Otherwise the full tree is built.
    ''' </summary>
    Public Sub BindToDataSet(ByVal treeView As RadTreeView, ByVal intPasswordListID As Integer, ByVal FilterCriteria As String, ByVal ShowFavoritePasswordLists As String)
        If Session("SessionHideNodes") = True Then
            BindToDataSet_HideAllNodes(treeView, intPasswordListID, FilterCriteria, ShowFavoritePasswordLists)
        Else
            BindToDataSet_ShowAllNodes(treeView, intPasswordListID, FilterCriteria, ShowFavoritePasswordLists)
        End If
    End Sub

    ''' <summary>
    ''' Builds the whole tree in two passes over one table. The first pass turns rows into
    ''' parent-linked SiteDataItems and data-binds them. The second pass finds each bound node by
    ''' its list ID and sets its icons, attributes, drag rights, selection and expansion.
    ''' </summary>
    Public Sub BindToDataSet_ShowAllNodes(treeView As RadTreeView, intPasswordListID As Integer, ByVal FilterCriteria As String, ByVal ShowFavoritePasswordLists As String)
        Dim rootNode As RadTreeNode
        Dim nodeCount As Integer = 0
        Dim FilterCriteria_IsPhrase As Boolean = False

        Dim objPasswordLists As New DataTable

        ' Set Filter criteria to lowercase as we do comparisons below on all lowercase fields for the Filter Criteria
        FilterCriteria = FilterCriteria.ToLower

        ' A filter wrapped in double quotes is treated as an exact phrase. All leading and
        ' trailing quotes are stripped, so "web server" in quotes becomes web server with IsPhrase
        ' True. A lone quote character also qualifies and leaves an empty phrase.
        If Left(FilterCriteria, 1) = """" And Right(FilterCriteria, 1) = """" Then
            FilterCriteria_IsPhrase = True
            FilterCriteria = FilterCriteria.TrimStart(""""c)
            FilterCriteria = FilterCriteria.TrimEnd(""""c)
        End If

        ' Show-all mode reads every list without the favourites flag or the node limit. The normal
        ' query receives both, plus the filter.
        If Session("ShowAllPasswordLists") = True Then
            objPasswordLists = Passwordstate.PasswordList.QueryPasswordListAccess_All(FilterCriteria, FilterCriteria_IsPhrase)
        Else

            objPasswordLists = Passwordstate.PasswordList.QueryPasswordListsNavTree(FilterCriteria, FilterCriteria_IsPhrase, ShowFavoritePasswordLists, Session("NavTreeNodeLimit"))

        End If

        '' Get the Site ID of the Site you want to create a tree for.
        Dim SitesInTree As New List(Of SiteDataItem)()

        ' The root always has ID 0. A limit of 0 gives the plain label. A limit of 200 gives
        ' "Passwords Home (max 200 nodes)".
        If Session("NavTreeNodeLimit") = 0 Then
            SitesInTree.Add(New SiteDataItem(0, 0, "Passwords Home"))
        Else
            SitesInTree.Add(New SiteDataItem(0, 0, "Passwords Home (max " & Session("NavTreeNodeLimit") & " nodes)"))
        End If


        ' An empty table leaves SitesInTree holding only the root, so the bind below still
        ' produces a single root node.
        If objPasswordLists.Rows.Count = 0 Then
        Else

            ' Set the children, to the site itself, so when we
            ' bind to the tree view, they will have a parent
            For Each row As DataRow In objPasswordLists.Rows

                ' If Impersonating, dont create a node for any Private Password Lists
                If Session("ImpersonatingUser") = "True" And row("PrivatePasswordList") = "True" Then
                ElseIf row("ParentListID").ToString <> "" Then

                    ' A blank ParentListID, such as a database null, and a parent of 0 both attach
                    ' to the root.
                    If CInt(row("ParentListID").ToString) = 0 Then
                        ' List names are HTML-encoded because node text is rendered as markup.
                        SitesInTree.Add(New SiteDataItem(row("PasswordListID"), 0, HttpUtility.HtmlEncode(row("PasswordList"))))
                    Else
                        ' When the parent was not returned, for example because the search or node
                        ' limit excluded it, the row is moved to the root so it is still shown.
                        ' List 42 under missing folder 17 appears at the top level. Each check
                        ' scans the whole table, so this pass grows with the square of the row
                        ' count.
                        If ParentNodeExists(objPasswordLists, row("ParentListID")) Then
                            SitesInTree.Add(New SiteDataItem(row("PasswordListID"), row("ParentListID"), HttpUtility.HtmlEncode(row("PasswordList"))))
                        Else
                            SitesInTree.Add(New SiteDataItem(row("PasswordListID"), 0, HttpUtility.HtmlEncode(row("PasswordList"))))
                        End If
                    End If
                Else
                    SitesInTree.Add(New SiteDataItem(row("PasswordListID"), 0, HttpUtility.HtmlEncode(row("PasswordList"))))
                End If
            Next

        End If

        ' ID is used both as the parent key and as the node Value. That is why FindNodeByValue
        ' with a PasswordListID finds the bound node in the second pass.
        treeView.DataTextField = "Text"
        treeView.DataFieldID = "ID"
        treeView.DataFieldParentID = "ParentID"
        treeView.DataValueField = "ID"
        treeView.DataSource = SitesInTree
        treeView.DataBind()

        ' Set the properties for the root node in the tree
        rootNode = treeView.FindNodeByValue("0")
        ' The root's Folder attribute is blank, neither "True" nor "False", so the favourites
        ' pruning below never removes it.
        rootNode.Attributes.Add("Folder", "")
        rootNode.Attributes.Add("SiteID", "0")
        rootNode.ImageUrl = "~/images/nav-osc.png"

        If Session("NavTreeNodeLimit") = 0 Then
            rootNode.ToolTip = "Drag & drop Password Lists to reorganize them in this navigation tree"
        Else
            rootNode.ToolTip = "You have limited the number of Password Lists and Folders you want to retrieved based on a setting on your Preferences screen."
        End If

        ' The root is expanded so its first level is visible straight after every bind.
        rootNode.Selected = True
        rootNode.Expanded = True

        Dim strFolderPermissionData As String = ""
        Dim authenticatedUsers As String

        ' The skip condition here must match the first pass. A private list skipped there has no
        ' bound node, so FindNodeByValue would return Nothing and the first property set on it
        ' would throw.
        For Each dr As DataRow In objPasswordLists.Rows

            ' If Impersonating, dont create a node for any Private Password Lists
            If Session("ImpersonatingUser") = "True" And dr("PrivatePasswordList") = "True" Then
            Else

                ' Counts every decorated node. The favourites pruning below subtracts the folders
                ' it removes, and the result is stored in Session("NodeCount").
                nodeCount = nodeCount + 1
                Dim node As RadTreeNode = treeView.FindNodeByValue(dr("PasswordListID"))

                authenticatedUsers = ""

                ' The raw permission code, such as G, V, M or A, is stored as a node attribute. A
                ' blank code marks a list the user has no rights on.
                strFolderPermissionData = dr("Permissions").ToString
                Select Case strFolderPermissionData
                    Case "G"
                        authenticatedUsers = "Non Admin Rights"
                    Case "V"
                        authenticatedUsers = "Non Admin Rights"
                    Case "M"
                        authenticatedUsers = "Non Admin Rights"
                    Case "A"
                        authenticatedUsers = "Admin Access"
                End Select

                If dr("Folder").ToString = "True" Then

                    ' Folder icon: any folder that propagates permissions gets folder_p, a
                    ' manual-only folder gets folder_m, and a folder with neither gets folder_i.
                    ' The four tests cover each True/False pair exactly once.
                    If dr("ManualFolderPermissions") = True And dr("PropagatePermissions") = True Then
                        node.ImageUrl = "~/images/folder_p.png"
                    End If
                    If dr("ManualFolderPermissions") = False And dr("PropagatePermissions") = True Then
                        node.ImageUrl = "~/images/folder_p.png"
                    End If
                    If dr("ManualFolderPermissions") = True And dr("PropagatePermissions") = False Then
                        node.ImageUrl = "~/images/folder_m.png"
                    End If
                    If dr("ManualFolderPermissions") = False And dr("PropagatePermissions") = False Then
                        node.ImageUrl = "~/images/folder_i.png"
                    End If

                End If

                node.Attributes.Add("Folder", dr("Folder").ToString)
                node.Attributes.Add("SiteID", dr("SiteID").ToString)
                node.Attributes.Add("PrivatePasswordList", dr("PrivatePasswordList").ToString)
                node.Attributes.Add("PropagatePermissions", dr("PropagatePermissions").ToString)
                node.Attributes.Add("Permissions", strFolderPermissionData)
                ' SortSeed is the list ID run through the crypto helper's XOR routine with a fixed
                ' key, rather than the raw ID.
                node.Attributes.Add("SortSeed", Passwordstate.Crypto.XOREncryption("9119", dr("PasswordListID").ToString))

                ' Prevent the Enterprise Admin feature from draging the password list
                If Session("PassiveNode") = True Then
                    node.AllowDrag = False
                Else
                    ' Users must have admin access, and Prevent Drag Drop should be false, in order to be able to drag'n'drop
                    If dr("PreventDragDrop") = "True" And strFolderPermissionData <> "A" Then
                        node.AllowDrag = False
                    End If
                End If

                ' The row whose ID equals the requested list ID is marked selected, alongside the
                ' root selected earlier.
                If intPasswordListID = dr("PasswordListID") Then
                    node.Selected = True
                End If

                ' Set Images for Password List nodes here, depending on the Image chosen to represent that Password List
                If dr("Folder").ToString = "False" Then
                    ' Lists take their chosen lookup image, or the key bullet if none is set.
                    ' Folders keep the icon chosen above.
                    If dr("ImageFileName").ToString <> "" Then
                        node.ImageUrl = "~/images/LookupImages/" & dr("ImageFileName").ToString
                    Else
                        node.ImageUrl = "~/images/bullet_key.png"
                    End If
                End If

                ' This reads: If the User's permissions for the Password List is blank, change the nodes text colour to indicate no permissions on the list
                If strFolderPermissionData = "" Then node.ForeColor = System.Drawing.Color.Firebrick

                ' In show-all mode, a TogglePLState of "ShowAll" collapses each node, while "" or
                ' "HideAll" leaves it expanded.
                If Session("ShowAllPasswordLists") = True Then
                    If Session("TogglePLState") = "" Then
                        node.Expanded = True
                    Else
                        If Session("TogglePLState") = "ShowAll" Then
                            node.Expanded = False
                        Else
                            node.Expanded = True
                        End If
                    End If
                ElseIf Session("PasswordsLoadOnDemand") = "False" Then
                    If ShowFavoritePasswordLists = "True" Then
                        node.Expanded = True
                    Else
                        If Session("CollapseTree") = "True" Then
                            node.Expanded = False
                        Else
                            If Session("TogglePLState") = "" Then
                                If dr("Expanded").ToString = "False" Then
                                    node.Expanded = False
                                Else
                                    If dr("Expanded").ToString = "True" Then
                                        node.Expanded = True
                                    Else
                                        node.Expanded = False
                                    End If
                                End If
                            Else
                                ' After the user has toggled, a TogglePLState of "ShowAll" expands
                                ' every node and "HideAll" collapses every node, overriding the
                                ' stored state.
                                If Session("TogglePLState") = "ShowAll" Then
                                    node.Expanded = True
                                Else
                                    node.Expanded = False
                                End If
                            End If
                        End If

                        ' A non-empty search always expands the node so matches are visible,
                        ' whatever the expansion rules above decided.
                        If FilterCriteria <> "" Then node.Expanded = True
                    End If
                Else

                    ' Any PasswordsLoadOnDemand value other than "False", including an unset one,
                    ' lands here in on-demand mode.
                    If ShowFavoritePasswordLists = "True" Then
                        node.Expanded = True
                    Else
                        If Session("TogglePLState") = "ShowAll" Then node.Expanded = True

                        ' Set the folders themselved to load on-demand
                        If dr("Folder").ToString = "True" Then
                            ' Folders bound here get a server callback expand mode, so expanding
                            ' them raises NodeExpand to load their children. In the favourites
                            ' view, folders stay ordinary expanded nodes.
                            node.ExpandMode = TreeNodeExpandMode.ServerSideCallBack
                        End If

                    End If

                    If FilterCriteria <> "" Then node.Expanded = True

                End If

            End If

        Next

        ' If we are only showing Favorite nodes, remove any folders that are empty
        If ShowFavoritePasswordLists = "True" Then
            ' In the favourites view, each folder is checked through its entire subtree. A folder
            ' is kept if any descendant at any depth is a list. A folder holding only empty
            ' subfolders is removed together with them, and each empty folder found lowers
            ' nodeCount by one.
            For Each node As RadTreeNode In RadTreeView1.GetAllNodes()
                ' Only delete a folder node if it holds no Password Lists
                If node.Attributes("Folder") = "True" Then
                    Dim i As Integer = 0
                    For Each childNode As RadTreeNode In node.GetAllNodes()
                        If childNode.Attributes("Folder") = "False" Then
                            i = i + 1
                        End If
                    Next
                    If i = 0 Then
                        nodeCount = nodeCount - 1
                        node.Remove()
                    End If
                    i = 0
                End If
            Next
        End If

        ' Other code can read this count from session. The root-only build sets it to 0.
        Session("NodeCount") = nodeCount

        objPasswordLists.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the child rows of one list or folder ID as the data layer supplies them. Both
    ''' on-demand methods below use it.
    ''' </summary>
    Private Shared Function GetChildNodes(ByVal parentId As String) As DataTable

        Return Passwordstate.PasswordList.GetPasswordsChildNodes(parentId)

    End Function

    '' <summary>
    '' Populates nodes with data, during on-demand load.
    '' </summary>
    '' <param name="e">Event handler object containing the sender node.</param>
    '' <param name="expandMode">Thenode expand mode.</param>
    Public Sub PopulateNodeOnDemand(ByVal e As RadTreeNodeEventArgs, ByVal expandMode As TreeNodeExpandMode)
        ' Fetches only the expanded node's direct children. Each child gets the same icon,
        ' attribute, drag and colour rules as the full build, so lazily loaded nodes look the
        ' same.
        Dim dtChildNodes As DataTable = GetChildNodes(e.Node.Value)
        Dim nodeCount As Integer = 0
        Dim strFolderPermissionData As String = ""
        Dim authenticatedUsers As String

        For Each dr As DataRow In dtChildNodes.Rows

            Dim NewChildNode As New RadTreeNode
            NewChildNode.Text = HttpUtility.HtmlEncode(dr("PasswordList").ToString)
            NewChildNode.Value = dr("PasswordListID").ToString

            ' If Impersonating, dont create a node for any Private Password Lists
            If Session("ImpersonatingUser") = "True" And dr("PrivatePasswordList") = "True" Then
            Else

                nodeCount = nodeCount + 1

                authenticatedUsers = ""

                strFolderPermissionData = dr("Permissions").ToString
                Select Case strFolderPermissionData
                    Case "G"
                        authenticatedUsers = "Non Admin Rights"
                    Case "V"
                        authenticatedUsers = "Non Admin Rights"
                    Case "M"
                        authenticatedUsers = "Non Admin Rights"
                    Case "A"
                        authenticatedUsers = "Admin Access"
                End Select

                If dr("Folder").ToString = "True" Then

                    If dr("ManualFolderPermissions") = True And dr("PropagatePermissions") = True Then
                        NewChildNode.ImageUrl = "~/images/folder_p.png"
                    End If
                    If dr("ManualFolderPermissions") = False And dr("PropagatePermissions") = True Then
                        NewChildNode.ImageUrl = "~/images/folder_p.png"
                    End If
                    If dr("ManualFolderPermissions") = True And dr("PropagatePermissions") = False Then
                        NewChildNode.ImageUrl = "~/images/folder_m.png"
                    End If
                    If dr("ManualFolderPermissions") = False And dr("PropagatePermissions") = False Then
                        NewChildNode.ImageUrl = "~/images/folder_i.png"
                    End If

                    ' Only folders receive the expand mode, so nested folders keep loading lazily
                    ' one level per expansion, while lists stay leaf nodes.
                    NewChildNode.ExpandMode = expandMode

                End If

                NewChildNode.Attributes.Add("Folder", dr("Folder").ToString)
                NewChildNode.Attributes.Add("SiteID", dr("SiteID").ToString)
                NewChildNode.Attributes.Add("PrivatePasswordList", dr("PrivatePasswordList").ToString)
                NewChildNode.Attributes.Add("PropagatePermissions", dr("PropagatePermissions").ToString)
                NewChildNode.Attributes.Add("Permissions", strFolderPermissionData)
                NewChildNode.Attributes.Add("SortSeed", Passwordstate.Crypto.XOREncryption("9119", dr("PasswordListID").ToString))

                ' Prevent the Enterprise Admin feature from draging the password list
                If Session("PassiveNode") = True Then
                    NewChildNode.AllowDrag = False
                Else
                    ' Users must have admin access, and Prevent Drag Drop should be false, in order to be able to drag'n'drop
                    If dr("PreventDragDrop") = "True" And strFolderPermissionData <> "A" Then
                        NewChildNode.AllowDrag = False
                    End If
                End If

                If dr("Folder").ToString = "False" Then
                    If dr("ImageFileName").ToString <> "" Then
                        NewChildNode.ImageUrl = "~/images/LookupImages/" & dr("ImageFileName").ToString
                    Else
                        NewChildNode.ImageUrl = "~/images/bullet_key.png"
                    End If
                End If

                If strFolderPermissionData = "" Then NewChildNode.ForeColor = System.Drawing.Color.Firebrick

                ' Children are appended to the node that raised the event, in the row order of the
                ' returned table.
                e.Node.Nodes.Add(NewChildNode)


            End If
        Next

        ' The node is marked expanded even when no rows came back, so an empty folder renders open
        ' rather than offering another expansion.
        e.Node.Expanded = True
        dtChildNodes.Dispose()

    End Sub

    '' <summary>
    '' Populates nodes with data, during on-demand load.
    '' </summary>
    '' <param name="expandMode">Thenode expand mode.</param>
    '' <param name="PasswordListID">Value of the node whose child nodes are loaded.</param>
    Public Sub RefreshNodeOnDemand(ByVal expandMode As TreeNodeExpandMode, ByVal PasswordListID As String)
        ' The node must already be in the tree, or adding the first child throws. The Ajax handler
        ' checks it exists and clears its children first, because this method appends and would
        ' otherwise duplicate them.
        Dim nodeToBeExpanded As RadTreeNode = RadTreeView1.FindNodeByValue(PasswordListID)
        Dim dtChildNodes As DataTable = GetChildNodes(PasswordListID)
        Dim nodeCount As Integer = 0
        Dim strFolderPermissionData As String = ""
        Dim authenticatedUsers As String

        For Each dr As DataRow In dtChildNodes.Rows

            Dim NewChildNode As New RadTreeNode
            NewChildNode.Text = HttpUtility.HtmlEncode(dr("PasswordList").ToString)
            NewChildNode.Value = dr("PasswordListID").ToString

            ' If Impersonating, dont create a node for any Private Password Lists
            If Session("ImpersonatingUser") = "True" And dr("PrivatePasswordList") = "True" Then
            Else

                nodeCount = nodeCount + 1

                authenticatedUsers = ""

                strFolderPermissionData = dr("Permissions").ToString
                Select Case strFolderPermissionData
                    Case "G"
                        authenticatedUsers = "Non Admin Rights"
                    Case "V"
                        authenticatedUsers = "Non Admin Rights"
                    Case "M"
                        authenticatedUsers = "Non Admin Rights"
                    Case "A"
                        authenticatedUsers = "Admin Access"
                End Select

                If dr("Folder").ToString = "True" Then

                    If dr("ManualFolderPermissions") = True And dr("PropagatePermissions") = True Then
                        NewChildNode.ImageUrl = "~/images/folder_p.png"
                    End If
                    If dr("ManualFolderPermissions") = False And dr("PropagatePermissions") = True Then
                        NewChildNode.ImageUrl = "~/images/folder_p.png"
                    End If
                    If dr("ManualFolderPermissions") = True And dr("PropagatePermissions") = False Then
                        NewChildNode.ImageUrl = "~/images/folder_m.png"
                    End If
                    If dr("ManualFolderPermissions") = False And dr("PropagatePermissions") = False Then
                        NewChildNode.ImageUrl = "~/images/folder_i.png"
                    End If

                    NewChildNode.ExpandMode = expandMode

                End If

                NewChildNode.Attributes.Add("Folder", dr("Folder").ToString)
                NewChildNode.Attributes.Add("SiteID", dr("SiteID").ToString)
                NewChildNode.Attributes.Add("PrivatePasswordList", dr("PrivatePasswordList").ToString)
                NewChildNode.Attributes.Add("PropagatePermissions", dr("PropagatePermissions").ToString)
                NewChildNode.Attributes.Add("Permissions", strFolderPermissionData)
                NewChildNode.Attributes.Add("SortSeed", Passwordstate.Crypto.XOREncryption("9119", dr("PasswordListID").ToString))

                ' Prevent the Enterprise Admin feature from draging the password list
                If Session("PassiveNode") = True Then
                    NewChildNode.AllowDrag = False
                Else
                    ' Users must have admin access, and Prevent Drag Drop should be false, in order to be able to drag'n'drop
                    If dr("PreventDragDrop") = "True" And strFolderPermissionData <> "A" Then
                        NewChildNode.AllowDrag = False
                    End If
                End If

                If dr("Folder").ToString = "False" Then
                    If dr("ImageFileName").ToString <> "" Then
                        NewChildNode.ImageUrl = "~/images/LookupImages/" & dr("ImageFileName").ToString
                    Else
                        NewChildNode.ImageUrl = "~/images/bullet_key.png"
                    End If
                End If

                ' This reads: If the User's permissions for the Password List is blank, change the nodes text colour to indicate no permissions on the list
                If strFolderPermissionData = "" Then NewChildNode.ForeColor = System.Drawing.Color.Firebrick

                ' Reselect the appropriate password list node
                If dr("PasswordListID").ToString = Session("PasswordListID") Then NewChildNode.Selected = True

                ' Unlike PopulateNodeOnDemand, this also reselects the list stored in
                ' Session("PasswordListID") when it is among the reloaded children.
                nodeToBeExpanded.Nodes.Add(NewChildNode)

            End If
        Next

        nodeToBeExpanded.Expanded = True
        dtChildNodes.Dispose()

    End Sub

    ' Handler for the NodeExpand event.
    Protected Sub RadTreeView1_NodeExpand(ByVal sender As Object, ByVal e As RadTreeNodeEventArgs)
        ' Each callback expansion loads one level and passes the same callback mode on, so deeper
        ' folders also load on demand.
        PopulateNodeOnDemand(e, TreeNodeExpandMode.ServerSideCallBack)
    End Sub

    ''' <summary>
    ''' Binds only the root node, without querying any list data, so the hidden view shows just
    ''' "Passwords Home". The tooltip is always the drag-and-drop text, and the root gets no SiteID
    ''' attribute.
    ''' </summary>
    Public Sub BindToDataSet_HideAllNodes(treeView As RadTreeView, intPasswordListID As Integer, ByVal FilterCriteria As String, ByVal ShowFavoritePasswordLists As String)
        Dim rootNode As RadTreeNode
        Dim nodeCount As Integer = 0

        '' Get the Site ID of the Site you want to create a tree for.
        Dim SitesInTree As New List(Of SiteDataItem)()

        If Session("NavTreeNodeLimit") = 0 Then
            SitesInTree.Add(New SiteDataItem(0, 0, "Passwords Home"))
        Else
            SitesInTree.Add(New SiteDataItem(0, 0, "Passwords Home (max " & Session("NavTreeNodeLimit") & " nodes)"))
        End If

        treeView.DataTextField = "Text"
        treeView.DataFieldID = "ID"
        treeView.DataFieldParentID = "ParentID"
        treeView.DataValueField = "ID"
        treeView.DataSource = SitesInTree
        treeView.DataBind()

        ' Set the properties for the root node in the tree
        rootNode = treeView.FindNodeByValue("0")
        rootNode.Attributes.Add("Folder", "")
        rootNode.ImageUrl = "~/images/nav-osc.png"

        rootNode.ToolTip = "Drag & drop Password Lists to reorganize them in this navigation tree"

        rootNode.Selected = True
        rootNode.Expanded = True

        ' The hidden view has no list nodes, so the stored count is 0.
        Session("NodeCount") = nodeCount

    End Sub

    ''' <summary>
    ''' Linear scan comparing the parent ID as a string against each row's PasswordListID. It
    ''' returns False for an empty table.
    ''' </summary>
    Public Function ParentNodeExists(ByVal dataTable As DataTable, ByVal ParentListID As String) As Boolean
        For Each dr As DataRow In dataTable.Rows
            If ParentListID = dr("PasswordListID").ToString Then
                Return True
            End If
        Next
        Return False
    End Function

    Protected Sub RadAjaxManager1_AjaxRequest(ByVal sender As Object, ByVal e As AjaxRequestEventArgs) Handles RadAjaxManager1.AjaxRequest
        ' The Ajax argument is the list ID to select. An empty argument does nothing, and a
        ' non-numeric one fails the implicit conversion to Integer.
        If e.Argument <> "" Then
            BindToDataSet(RadTreeView1, e.Argument, RadComboBox1.Text, ShowFavoritePasswordLists.Text)
            ' Registers the tree as updated by the manager so the rebuilt tree is sent back in the
            ' Ajax response.
            RadAjaxManager1.AjaxSettings.AddAjaxSetting(RadAjaxManager1, RadTreeView1)

            ' A plain rebind leaves on-demand folders empty. The top-level folders under
            ' ParentNodeID are reloaded so their children appear again. A search, favourites or
            ' show-all rebind already holds the rows to show, so it is left as it is.
            If Session("PasswordsLoadOnDemand") = "True" And Session("ShowAllPasswordLists") <> True And ShowFavoritePasswordLists.Text <> "True" And RadComboBox1.Text = "" Then
                ' Session("ParentNodeID") identifies which top-level folder rows are reloaded
                ' after the plain rebind.
                Dim dtRootFolders As DataTable = Passwordstate.PasswordList.GetTopLevelFolderStructure(Session("ParentNodeID"))

                For Each dr As DataRow In dtRootFolders.Rows
                    Dim NodeToRefresh As RadTreeNode = RadTreeView1.FindNodeByValue(dr("PasswordListID").ToString)
                    ' A folder missing from the tree, for example cut by the node limit, is
                    ' skipped because RefreshNodeOnDemand needs an existing node.
                    If NodeToRefresh Is Nothing Then
                    Else
                        ' Children are cleared first because RefreshNodeOnDemand appends rather
                        ' than replaces.
                        NodeToRefresh.Nodes.Clear()
                        RefreshNodeOnDemand(TreeNodeExpandMode.ServerSideCallBack, dr("PasswordListID").ToString)
                    End If
                Next

                dtRootFolders.Dispose()
            End If

        End If

    End Sub

    ''' <summary>
    ''' The erase button is shown only while there is search text. The tree's current selection is
    ''' preferred over the session list ID, so the chosen node stays selected after filtering.
    ''' </summary>
    Protected Sub RadComboBox1_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadComboBox1.TextChanged
        If RadComboBox1.Text <> "" Then
            EraseButton.Visible = True
        Else
            EraseButton.Visible = False
        End If

        Dim PasswordListID As String = Session("PasswordListID")

        If RadTreeView1.SelectedValue.ToString <> "" Then
            PasswordListID = RadTreeView1.SelectedNode.Value.ToString
        End If

        ' A search in the hidden view switches the live flag to the full build, otherwise the
        ' matches would never be shown. EraseButton switches it back.
        If Session("HideNodes") = True Then
            Session("SessionHideNodes") = False
        End If

        BindToDataSet(RadTreeView1, PasswordListID, RadComboBox1.Text, ShowFavoritePasswordLists.Text)
    End Sub

    ''' <summary>
    ''' Does the same work as the text-changed handler, so a click and a text change give the same
    ''' tree.
    ''' </summary>
    Protected Sub SearchButton_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles SearchButton.Click
        If RadComboBox1.Text <> "" Then
            EraseButton.Visible = True
        Else
            EraseButton.Visible = False
        End If

        Dim PasswordListID As String = Session("PasswordListID")

        If RadTreeView1.SelectedValue.ToString <> "" Then
            PasswordListID = RadTreeView1.SelectedNode.Value.ToString
        End If

        If Session("HideNodes") = True Then
            Session("SessionHideNodes") = False
        End If

        BindToDataSet(RadTreeView1, PasswordListID, RadComboBox1.Text, ShowFavoritePasswordLists.Text)
    End Sub

    Protected Sub EraseButton_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles EraseButton.Click
        EraseButton.Visible = False
        RadComboBox1.Text = ""
        ' Clearing the search also leaves the favourites view, so the tree returns to the normal
        ' list.
        ShowFavoritePasswordLists.Text = "False"

        Dim PasswordListID As String = Session("PasswordListID")

        If RadTreeView1.SelectedValue.ToString <> "" Then
            PasswordListID = RadTreeView1.SelectedNode.Value.ToString
        End If

        ' When the hide-nodes preference is on, erasing restores the root-only view that searching
        ' had switched off.
        If Session("HideNodes") = True Then
            Session("SessionHideNodes") = True
        End If

        ' The selection comes from ClickedNode, which was set from the first bind's selection,
        ' rather than from the current tree selection.
        BindToDataSet(RadTreeView1, ClickedNode.Text, RadComboBox1.Text, ShowFavoritePasswordLists.Text)
    End Sub

    Protected Sub ToggleFavoritesButton_Click(sender As Object, e As System.EventArgs) Handles ToggleFavoritesButton.Click

        ' The favourites view always uses the normal query, so show-all is switched off and any
        ' search text is discarded.
        Session("ShowAllPasswordLists") = False

        RadComboBox1.Text = ""

        If ShowFavoritePasswordLists.Text = "True" Then
            ShowFavoritePasswordLists.Text = "False"
        Else
            ShowFavoritePasswordLists.Text = "True"
        End If

        Dim PasswordListID As String = Session("PasswordListID")

        If RadTreeView1.SelectedValue.ToString <> "" Then
            PasswordListID = RadTreeView1.SelectedNode.Value.ToString
        End If

        ' The live hidden flag is not changed here, so while it is True this bind still shows only
        ' the root.
        BindToDataSet(RadTreeView1, PasswordListID, RadComboBox1.Text, ShowFavoritePasswordLists.Text)

    End Sub

    ''' <summary>
    ''' Fills six session flags, each "True" or "False", that decide which create options the
    ''' context menu offers. All six are reset to "False" before the scan, so a feature missing from
    ''' the returned rows never keeps an earlier "True".
    ''' </summary>
    Sub DisableContextMenuItems()
        Dim dtUserPermissions As New DataTable

        Session("CreatePasswordFolders") = "False"
        Session("CreatePrivatePasswordLists") = "False"
        Session("CreateSharedPasswordLists") = "False"

        ' Menu Options
        Session("CreateFoldersPasswordsHome") = "False"
        Session("CreateSharedPasswordListsPasswordsHome") = "False"
        Session("CreatePrivatePasswordListsPasswordsHome") = "False"

        dtUserPermissions = Passwordstate.FeaturePermission.QueryAllFeaturesAccess

        ' A flag becomes "True" when any row names its feature exactly. Duplicate rows have no
        ' extra effect.
        For Each dr As DataRow In dtUserPermissions.Rows
            If dr("Feature") = "Add Folder" Then
                Session("CreatePasswordFolders") = "True"
            End If

            If dr("Feature") = "Add Private Password List" Then
                Session("CreatePrivatePasswordLists") = "True"
            End If

            If dr("Feature") = "Add Shared Password List" Then
                Session("CreateSharedPasswordLists") = "True"
            End If

            If dr("Feature") = "Create Folders in Passwords Home" Then
                Session("CreateFoldersPasswordsHome") = "True"
            End If

            If dr("Feature") = "Create Shared Password Lists in Passwords Home" Then
                Session("CreateSharedPasswordListsPasswordsHome") = "True"
            End If

            If dr("Feature") = "Create Private Password Lists in Passwords Home" Then
                Session("CreatePrivatePasswordListsPasswordsHome") = "True"
            End If
        Next

        dtUserPermissions.Dispose()

    End Sub

    ''' <summary>
    ''' Acts only when the hide-nodes preference is on. It flips the live flag between the root-only
    ''' and full builds. An unset flag compares as False, so the first click sets it True.
    ''' </summary>
    Private Sub TogglePLButton_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles TogglePLButton.Click
        If Session("HideNodes") = True Then
            If Session("SessionHideNodes") = False Then
                Session("SessionHideNodes") = True
            Else
                Session("SessionHideNodes") = False
            End If

            BindToDataSet(RadTreeView1, ClickedNode.Text, RadComboBox1.Text, ShowFavoritePasswordLists.Text)
        End If
    End Sub

    ''' <summary>
    ''' Cycles TogglePLState between "ShowAll" and "HideAll". The "" set by Page_Load counts as not
    ''' "ShowAll", so the first click gives "ShowAll". That expands nodes in full-load mode but
    ''' collapses them in show-all mode.
    ''' </summary>
    Private Sub TogglePLButton2_Click(sender As Object, e As System.EventArgs) Handles TogglePLButton2.Click
        If Session("TogglePLState") = "ShowAll" Then
            Session("TogglePLState") = "HideAll"
        Else
            Session("TogglePLState") = "ShowAll"
        End If
        BindToDataSet(RadTreeView1, ClickedNode.Text, RadComboBox1.Text, ShowFavoritePasswordLists.Text)
    End Sub

End Class
