' Builds the passwords navigation page by hand: a head with styles, scripts and a request-time
' script block, then a form holding a search bar, a drag-and-drop tree with a context menu, a
' tooltip, a block of hidden text boxes and a zero-height frame. FrameworkInitialize drives
' everything. It points the page at the string resource that the constructor loaded once per
' process, then calls __BuildControlTree, which calls each __BuildControl* builder in document
' order and adds each result to its parent. The RadAjaxManager's nine settings tie initiating
' controls (tree, buttons, search box) to the controls each partial postback re-renders. Hidden
' fields and ClientIDs written into the head script connect the browser code to the server
' controls.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
''' <summary>
''' The fields assigned here (litHead, RadTreeView1, the hidden text boxes and the rest) and
''' RadTreeView1_NodeExpand are not declared in this class. They must therefore come from
''' Global.navigation_passwords, and renaming any of them there breaks the builders below.
''' </summary>
Public Class navigation_passwords_aspx
    Inherits Global.navigation_passwords

    ''' <summary>
    ''' Shared across all instances in the process. After the first constructor sets it, later
    ''' instances skip the resource read and reuse the two shared objects below.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Holds the page's string resource. FrameworkInitialize hands it to SetStringResourcePointer,
    ''' and every WriteUTF8ResourceString and CreateResourceBasedLiteralControl call reads its
    ''' offsets from it.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped list of the .aspx and .aspx.vb paths. FrameworkInitialize registers it on each
    ''' instance so the page is tied to those two files.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        ' Set before the shared initialization because ReadStringResource and
        ' GetWrappedFileDependencies run on this same instance, and it also gives the page its
        ' app-relative location for resolving "~/" URLs.
        Me.AppRelativeVirtualPath = "~/navigation/passwords.aspx"
        ' The resource and dependency objects are filled only when the flag is still False. The
        ' flag is set last, after both objects exist.
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' The two paths are the markup file and its code-behind. Adding another file that the
            ' page depends on means adding its path here.
            Dim dependencies As String() = New String() {"~/navigation/passwords.aspx", "~/navigation/passwords.aspx.vb"}
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
    End Sub

    ''' <summary>
    ''' False means handlers such as Page_Load are not wired up by their names. Every handler has to
    ''' be attached explicitly, as the tree's NodeExpand handler is in __BuildControlRadTreeView1.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Builds the stylesheet link. Its "~/" href is app-relative, and HtmlLink resolves it against
    ''' the application root when it renders, so the page works under any virtual directory.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As HtmlLink
        Dim ctrl As New HtmlLink()
        ctrl.Href = "~/App_Themes/stylesheet-8000.css"
        ' rel and type go through the attribute accessor, so they render exactly as given on the
        ' link tag.
        CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return ctrl
    End Function

    ''' <summary>
    ''' The title starts empty, and HtmlHead renders it as an empty title tag unless code-behind
    ''' fills it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As HtmlTitle
        Dim ctrl As New HtmlTitle()
        Return ctrl
    End Function

    ''' <summary>
    ''' Placeholder in the head that renders only the Text the code-behind gives it. It sits after
    ''' the title and before the static resource chunk at offset 23700.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControllitHead() As Literal
        Dim ctrl As New Literal()
        litHead = ctrl
        ctrl.ID = "litHead"
        Return ctrl
    End Function

    ''' <summary>
    ''' The head script block. Its content does not come from child controls but from
    ''' __RenderRadCodeBlock1, so the ClientIDs, query string and session values inside it are read
    ''' at render time of each request.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlRadCodeBlock1() As Telerik.Web.UI.RadCodeBlock
        Dim ctrl As New Telerik.Web.UI.RadCodeBlock()
        RadCodeBlock1 = ctrl
        ctrl.ID = "RadCodeBlock1"
        ' Without this delegate the code block would render nothing, because its only content is
        ' the script that __RenderRadCodeBlock1 writes.
        ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderRadCodeBlock1))
        Return ctrl
    End Function

    ''' <summary>
    ''' Writes the head script by alternating chunks of the page's string resource with values known
    ''' only at request time. Each chunk starts where the previous one ends: 0+1180=1180,
    ''' 1180+622=1802, and so on up to 22946+754=23700. Resizing or inserting a chunk means shifting
    ''' every later offset, including the resource literals at 23700 and 24423.
    ''' </summary>
    Private Sub __RenderRadCodeBlock1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        Me.WriteUTF8ResourceString(__w, 0, 1180, True)
        ' The tree's ClientID is written three times, at 75, 79 and 81, so the script can find the
        ' tree element whatever id ASP.NET renders for it.
        __w.Write(RadTreeView1.ClientID)
        Me.WriteUTF8ResourceString(__w, 1180, 622, True)
        ' JavaScriptStringEncode escapes quotes, backslashes and control characters in the
        ' ToggleVisibility query value and adds no surrounding quotes of its own. A missing
        ' parameter gives Nothing, which the encoder turns into an empty string.
        __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request.QueryString("ToggleVisibility")))
        Me.WriteUTF8ResourceString(__w, 1802, 529, True)
        __w.Write(RadTreeView1.ClientID)
        Me.WriteUTF8ResourceString(__w, 2331, 267, True)
        __w.Write(RadTreeView1.ClientID)
        Me.WriteUTF8ResourceString(__w, 2598, 267, True)
        ' The AJAX manager's ClientID lets the script reach RadAjaxManager1, the control built at
        ' 516 that owns the nine settings.
        __w.Write(RadAjaxManager1.ClientID)
        Me.WriteUTF8ResourceString(__w, 2865, 2446, True)
        ' The "';" literal on the next line closes this value, so it lands inside a single-quoted
        ' script string. A session entry that is not set writes nothing, leaving an empty string
        ' in the script.
        __w.Write(Session("UserAccountSiteID"))
        ' Hard-coded text interleaved with resource chunks. It closes the previous value, then
        ' opens the next variable and its quote. Changing it does not shift any resource offset,
        ' because it lives outside the resource.
        __w.Write("';" & vbCrLf & "    var AllowViewPasswordListPermissions = '")
        __w.Write(Session("AllowViewPasswordListPermissions"))
        Me.WriteUTF8ResourceString(__w, 5311, 375, True)
        ' NestedPasswordLists is written here and again after the create flags, so the script holds
        ' the same value in two places.
        __w.Write(Session("NestedPasswordLists"))
        Me.WriteUTF8ResourceString(__w, 5686, 1995, True)
        ' Three create flags in a row (folders, shared lists, private lists), each closed by the
        ' literal that follows. The resource chunk before them must end by opening the first
        ' value's string.
        __w.Write(Session("CreatePasswordFolders"))
        __w.Write("';" & vbCrLf & "        var CreateSharedPasswordLists = '")
        __w.Write(Session("CreateSharedPasswordLists"))
        __w.Write("';" & vbCrLf & "        var CreatePrivatePasswordLists = '")
        __w.Write(Session("CreatePrivatePasswordLists"))
        Me.WriteUTF8ResourceString(__w, 7681, 974, True)
        ' Three more session flags for the passwords-home level, written with the same
        ' quote-and-variable pattern as 93 to 97.
        __w.Write(Session("CreateSharedPasswordListsPasswordsHome"))
        __w.Write("';" & vbCrLf & "        var CreatePrivatePasswordListsPasswordsHome = '")
        __w.Write(Session("CreatePrivatePasswordListsPasswordsHome"))
        __w.Write("';" & vbCrLf & "        var CreateFoldersPasswordsHome = '")
        __w.Write(Session("CreateFoldersPasswordsHome"))
        Me.WriteUTF8ResourceString(__w, 8655, 4474, True)
        __w.Write(Session("NestedPasswordLists"))
        Me.WriteUTF8ResourceString(__w, 13129, 9817, True)
        ' Gives the script the rendered id of the hidden ClickedNode text box built at 986, the
        ' last request-time value before the final chunk.
        __w.Write(ClickedNode.ClientID)
        Me.WriteUTF8ResourceString(__w, 22946, 754, True)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlHead1() As HtmlHead
        ' The "head" tag name makes this render as the document's head element. Head1 becomes the
        ' page's header, which HtmlLink and HtmlTitle inside it rely on.
        Dim ctrl As New HtmlHead("head")
        Head1 = ctrl
        ctrl.ID = "Head1"
        ' Children are added in render order: stylesheet, the two script tags, title, litHead, the
        ' static resource chunk, then the script block.
        Dim link As HtmlLink = Me.__BuildControl__control2()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(link)
        ' jQuery loads before the library script and before the body, so the $ calls in the hover
        ' attributes at 604, 605, 648 and 649 can run once the page is shown.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<script src=""/App_JScript/jquery-3.1.1.min.js"" type=""text/javascript""></script>" & vbCrLf & "<script type=""text/javascript"" src=""/App_JScript/cs_library-8000.min.js""></script>" & vbCrLf))
        Dim title As HtmlTitle = Me.__BuildControl__control3()
        parser.AddParsedSubObject(title)
        Dim literalHead As Literal = Me.__BuildControllitHead()
        parser.AddParsedSubObject(literalHead)
        ' Static head text from the resource. It starts at 23700, exactly where the last
        ' script-block chunk ends, and runs 723 characters to 24423, where MainPanel's chunk at
        ' 849 begins.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(23700, 723, True))
        ' The script block comes last in the head, after jQuery and the library script are
        ' included.
        Dim codeBlock As Telerik.Web.UI.RadCodeBlock = Me.__BuildControlRadCodeBlock1()
        parser.AddParsedSubObject(codeBlock)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlRadScriptManager1() As Telerik.Web.UI.RadScriptManager
        Dim ctrl As New Telerik.Web.UI.RadScriptManager()
        RadScriptManager1 = ctrl
        ctrl.ID = "RadScriptManager1"
        ' AsyncPostBackTimeout is in seconds. 3600 lets a partial postback run up to one hour
        ' before the client gives up.
        ctrl.AsyncPostBackTimeout = 3600
        Return ctrl
    End Function

    ''' <summary>
    ''' The tree itself, as the first control refreshed by setting 1. It has no render mode set, so
    ''' it keeps the default block wrapper, unlike the Inline entries in later settings.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control7() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "RadTreeView1"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ' Holds the dragged node's parent value. Re-rendering it with the tree lets the next drop
        ' start from the value the server wrote.
        ctrl.ControlID = "ParentNodeValueBeforeDrag"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control9() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "SourceNodeValue"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control10() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "SourceNodeText"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control11() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "SourceNodeFolder"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control12() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "SourceNodePropagatePermissions"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control13() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "SourceNodePrivate"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control14() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "DestNodeValue"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control15() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "DestNodeText"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control16() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "DestNodeFolder"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control17() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "DestNodePropagatePermissions"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control18() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "DestNodePrivate"
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills setting 1's list with 12 controls: the tree, ParentNodeValueBeforeDrag, then five
    ''' SourceNode* and five DestNode* text boxes. ClickedNode and CtrlPressed are not on this list,
    ''' so a tree-initiated partial postback does not re-render them.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control6(ByVal __ctrl As Telerik.Web.UI.AjaxUpdatedControlsCollection)
        __ctrl.Add(Me.__BuildControl__control7())
        __ctrl.Add(Me.__BuildControl__control8())
        __ctrl.Add(Me.__BuildControl__control9())
        __ctrl.Add(Me.__BuildControl__control10())
        __ctrl.Add(Me.__BuildControl__control11())
        __ctrl.Add(Me.__BuildControl__control12())
        __ctrl.Add(Me.__BuildControl__control13())
        __ctrl.Add(Me.__BuildControl__control14())
        __ctrl.Add(Me.__BuildControl__control15())
        __ctrl.Add(Me.__BuildControl__control16())
        __ctrl.Add(Me.__BuildControl__control17())
        __ctrl.Add(Me.__BuildControl__control18())
    End Sub

    ''' <summary>
    ''' Setting 1. Any AJAX postback started by RadTreeView1, such as a server-side node expand,
    ''' re-renders the tree and the 11 hidden drag fields listed in __BuildControl__control6.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As Telerik.Web.UI.AjaxSetting
        Dim setting As New Telerik.Web.UI.AjaxSetting()
        setting.AjaxControlID = "RadTreeView1"
        Me.__BuildControl__control6(setting.UpdatedControls)
        Return setting
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control21() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "ToggleFavoritesButton"
        ' Inline makes the AJAX wrapper around this control render as a span instead of a div, so
        ' refreshing it does not break its line in the search bar layout.
        ctrl.UpdatePanelRenderMode = System.Web.UI.UpdatePanelRenderMode.Inline
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control22() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "RadTreeView1"
        ctrl.UpdatePanelRenderMode = System.Web.UI.UpdatePanelRenderMode.Inline
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control23() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "EraseButton"
        ctrl.UpdatePanelRenderMode = System.Web.UI.UpdatePanelRenderMode.Inline
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control24() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "ShowFavoritePasswordLists"
        ctrl.UpdatePanelRenderMode = System.Web.UI.UpdatePanelRenderMode.Inline
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control20(ByVal __ctrl As Telerik.Web.UI.AjaxUpdatedControlsCollection)
        ' Setting 2 refreshes the favorites link itself, the tree, EraseButton and the hidden
        ' ShowFavoritePasswordLists box, all with Inline wrappers.
        __ctrl.Add(Me.__BuildControl__control21())
        __ctrl.Add(Me.__BuildControl__control22())
        __ctrl.Add(Me.__BuildControl__control23())
        __ctrl.Add(Me.__BuildControl__control24())
    End Sub

    ''' <summary>
    ''' Setting 9 (__BuildControl__control48) names the same initiator, ToggleFavoritesButton. That
    ''' setting adds the loading panel over the tree and the search box.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control19() As Telerik.Web.UI.AjaxSetting
        Dim setting As New Telerik.Web.UI.AjaxSetting()
        setting.AjaxControlID = "ToggleFavoritesButton"
        ' The updated list is filled on the setting's own UpdatedControls collection, so the
        ' setting is complete before __BuildControl__control4 adds it to the manager.
        Me.__BuildControl__control20(setting.UpdatedControls)
        Return setting
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control27() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "RadComboBox1"
        ctrl.UpdatePanelRenderMode = System.Web.UI.UpdatePanelRenderMode.Inline
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control28() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "EraseButton"
        ctrl.UpdatePanelRenderMode = System.Web.UI.UpdatePanelRenderMode.Inline
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control29() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "RadTreeView1"
        ctrl.UpdatePanelRenderMode = System.Web.UI.UpdatePanelRenderMode.Inline
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control26(ByVal __ctrl As Telerik.Web.UI.AjaxUpdatedControlsCollection)
        ' Setting 3's targets: the search box, EraseButton and the tree. A search request can
        ' therefore change the box text, the clear button's visibility and the tree contents in
        ' one response.
        __ctrl.Add(Me.__BuildControl__control27())
        __ctrl.Add(Me.__BuildControl__control28())
        __ctrl.Add(Me.__BuildControl__control29())
    End Sub

    ''' <summary>
    ''' Setting 3. The search text box's AutoPostBack change posts back through AJAX and refreshes
    ''' the three controls in __BuildControl__control26.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control25() As Telerik.Web.UI.AjaxSetting
        Dim setting As New Telerik.Web.UI.AjaxSetting()
        setting.AjaxControlID = "RadComboBox1"
        Me.__BuildControl__control26(setting.UpdatedControls)
        Return setting
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control32() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "RadComboBox1"
        ctrl.UpdatePanelRenderMode = System.Web.UI.UpdatePanelRenderMode.Inline
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control33() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "EraseButton"
        ctrl.UpdatePanelRenderMode = System.Web.UI.UpdatePanelRenderMode.Inline
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control34() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "RadTreeView1"
        ctrl.UpdatePanelRenderMode = System.Web.UI.UpdatePanelRenderMode.Inline
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control35() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "ShowFavoritePasswordLists"
        ctrl.UpdatePanelRenderMode = System.Web.UI.UpdatePanelRenderMode.Inline
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control31(ByVal __ctrl As Telerik.Web.UI.AjaxUpdatedControlsCollection)
        ' Setting 4's targets are setting 3's three controls plus ShowFavoritePasswordLists, so
        ' clearing the search also re-renders the hidden favorites flag.
        __ctrl.Add(Me.__BuildControl__control32())
        __ctrl.Add(Me.__BuildControl__control33())
        __ctrl.Add(Me.__BuildControl__control34())
        __ctrl.Add(Me.__BuildControl__control35())
    End Sub

    ''' <summary>
    ''' Setting 8 (__BuildControl__control45) also names EraseButton as its initiator. That setting
    ''' puts the loading panel over the tree.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control30() As Telerik.Web.UI.AjaxSetting
        Dim setting As New Telerik.Web.UI.AjaxSetting()
        setting.AjaxControlID = "EraseButton"
        ' The four targets are added to this setting's own collection. The loading panel for the
        ' same initiator comes only from setting 8.
        Me.__BuildControl__control31(setting.UpdatedControls)
        Return setting
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control38() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "RadTreeView1"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control37(ByVal __ctrl As Telerik.Web.UI.AjaxUpdatedControlsCollection)
        ' The drop button's postback refreshes only the tree. The hidden drag fields are
        ' re-rendered by tree-initiated requests (setting 1), not by this one.
        __ctrl.Add(Me.__BuildControl__control38())
    End Sub

    ''' <summary>
    ''' Setting 5. ProcessNodeDropButton is the initiator, so clicking it makes a partial postback
    ''' that re-renders the tree without reloading the page.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control36() As Telerik.Web.UI.AjaxSetting
        Dim setting As New Telerik.Web.UI.AjaxSetting()
        setting.AjaxControlID = "ProcessNodeDropButton"
        Me.__BuildControl__control37(setting.UpdatedControls)
        Return setting
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control41() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "RadTreeView1"
        ' Shows AjaxLoadingPanel1 (built at 1026) over the tree while the request runs. The ID
        ' must match that control's ID exactly.
        ctrl.LoadingPanelID = "AjaxLoadingPanel1"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control40(ByVal __ctrl As Telerik.Web.UI.AjaxUpdatedControlsCollection)
        __ctrl.Add(Me.__BuildControl__control41())
    End Sub

    ''' <summary>
    ''' Setting 6. TogglePLButton re-renders the tree under the loading panel. The button starts
    ''' invisible (622), and an invisible control renders no markup, so it can only start this
    ''' request once it is shown.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control39() As Telerik.Web.UI.AjaxSetting
        Dim setting As New Telerik.Web.UI.AjaxSetting()
        setting.AjaxControlID = "TogglePLButton"
        Me.__BuildControl__control40(setting.UpdatedControls)
        Return setting
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control44() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "RadTreeView1"
        ctrl.LoadingPanelID = "AjaxLoadingPanel1"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control43(ByVal __ctrl As Telerik.Web.UI.AjaxUpdatedControlsCollection)
        __ctrl.Add(Me.__BuildControl__control44())
    End Sub

    ''' <summary>
    ''' Setting 7. The visible expand-or-collapse link TogglePLButton2 refreshes the tree with the
    ''' loading panel, the same as setting 6.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control42() As Telerik.Web.UI.AjaxSetting
        Dim setting As New Telerik.Web.UI.AjaxSetting()
        setting.AjaxControlID = "TogglePLButton2"
        Me.__BuildControl__control43(setting.UpdatedControls)
        Return setting
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control47() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "RadTreeView1"
        ctrl.LoadingPanelID = "AjaxLoadingPanel1"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control46(ByVal __ctrl As Telerik.Web.UI.AjaxUpdatedControlsCollection)
        __ctrl.Add(Me.__BuildControl__control47())
    End Sub

    ''' <summary>
    ''' Setting 8. It gives EraseButton the loading panel over the tree, alongside setting 4's plain
    ''' refresh of the same initiator.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control45() As Telerik.Web.UI.AjaxSetting
        Dim setting As New Telerik.Web.UI.AjaxSetting()
        setting.AjaxControlID = "EraseButton"
        Me.__BuildControl__control46(setting.UpdatedControls)
        Return setting
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control50() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ctrl.ControlID = "RadTreeView1"
        ctrl.LoadingPanelID = "AjaxLoadingPanel1"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control51() As Telerik.Web.UI.AjaxUpdatedControl
        Dim ctrl As New Telerik.Web.UI.AjaxUpdatedControl()
        ' The search box is refreshed here as well, so toggling favorites can rewrite or clear its
        ' text in the same response.
        ctrl.ControlID = "RadComboBox1"
        ctrl.UpdatePanelRenderMode = System.Web.UI.UpdatePanelRenderMode.Inline
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control49(ByVal __ctrl As Telerik.Web.UI.AjaxUpdatedControlsCollection)
        __ctrl.Add(Me.__BuildControl__control50())
        __ctrl.Add(Me.__BuildControl__control51())
    End Sub

    ''' <summary>
    ''' Setting 9. It pairs with setting 2 for ToggleFavoritesButton, adding the tree's loading
    ''' panel and a refresh of the search box.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control48() As Telerik.Web.UI.AjaxSetting
        Dim setting As New Telerik.Web.UI.AjaxSetting()
        setting.AjaxControlID = "ToggleFavoritesButton"
        Me.__BuildControl__control49(setting.UpdatedControls)
        Return setting
    End Function

    ''' <summary>
    ''' Settings are added in this fixed order, and two initiators appear twice: EraseButton in
    ''' settings 4 and 8, ToggleFavoritesButton in settings 2 and 9. The manager receives both
    ''' entries of each pair.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control4(ByVal __ctrl As Telerik.Web.UI.AjaxSettingsCollection)
        __ctrl.Add(Me.__BuildControl__control5())
        __ctrl.Add(Me.__BuildControl__control19())
        __ctrl.Add(Me.__BuildControl__control25())
        __ctrl.Add(Me.__BuildControl__control30())
        __ctrl.Add(Me.__BuildControl__control36())
        __ctrl.Add(Me.__BuildControl__control39())
        __ctrl.Add(Me.__BuildControl__control42())
        __ctrl.Add(Me.__BuildControl__control45())
        __ctrl.Add(Me.__BuildControl__control48())
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlRadAjaxManager1() As Telerik.Web.UI.RadAjaxManager
        Dim ctrl As New Telerik.Web.UI.RadAjaxManager()
        RadAjaxManager1 = ctrl
        ' ApplyStyleSheetSkin runs before any property is set. Skin values come first, and the
        ' settings below override them. The same order is kept for each skinned control in this
        ' file.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RadAjaxManager1"
        ' Written through the attribute accessor as the string "3600", not through a typed
        ' property as on the script manager at 135.
        CType(ctrl, IAttributeAccessor).SetAttribute("AsyncPostBackTimeout", "3600")
        ' The nine AJAX settings are loaded into the manager's own AjaxSettings collection while
        ' the control tree is built, before any postback data is processed.
        Me.__BuildControl__control4(ctrl.AjaxSettings)
        Return ctrl
    End Function

    ''' <summary>
    ''' Despite its name this is a RadTextBox, the page's search field. Settings 3, 4 and 9 and the
    ''' head script refer to it by the ID "RadComboBox1", so a rename must change all of them.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlRadComboBox1() As Telerik.Web.UI.RadTextBox
        Dim ctrl As New Telerik.Web.UI.RadTextBox()
        RadComboBox1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RadComboBox1"
        ctrl.Width = New Unit(100, UnitType.Percentage)
        CType(ctrl, IAttributeAccessor).SetAttribute("Filter", "Contains")
        ctrl.Skin = "Metro"
        ' With AutoPostBack, changing the text and leaving the box posts back. Setting 3 turns
        ' that into a partial postback.
        ctrl.AutoPostBack = True
        ctrl.Height = New Unit(24, UnitType.Pixel)
        ctrl.TabIndex = 0S
        ' EmptyMessage is the placeholder text shown while the box is empty. It is not submitted
        ' as a search value.
        ctrl.EmptyMessage = "Search Password Lists or Folders ..."
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-top: 10px; margin-left: 10px; margin-bottom: 10px;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlSearchButton() As ImageButton
        Dim ctrl As New ImageButton()
        SearchButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "SearchButton"
        ctrl.BorderStyle = System.Web.UI.WebControls.BorderStyle.None
        ctrl.BorderWidth = New Unit(0, UnitType.Pixel)
        ctrl.ImageUrl = "~/images/black-search-16.png"
        ' The search icon is absolutely placed 64px from the right. The erase icon at 568 sits at
        ' 84px, and 84 minus 64 is 20px, so with 16px icons they have a 4px gap.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "position: absolute; top: 17px; right: 64px;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlEraseButton() As ImageButton
        Dim ctrl As New ImageButton()
        EraseButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "EraseButton"
        ctrl.BorderStyle = System.Web.UI.WebControls.BorderStyle.None
        ctrl.BorderWidth = New Unit(0, UnitType.Pixel)
        ctrl.ImageUrl = "~/images/black-clean-16.png"
        ' Starts hidden, and an invisible control renders no markup. Settings 2, 3 and 4 list
        ' EraseButton as an updated control, so a partial response can re-render it if its
        ' visibility changes during one of those requests.
        ctrl.Visible = False
        ctrl.ToolTip = "Click to clear the search textbox"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "position: absolute; top: 17px; right: 84px;")
        Return ctrl
    End Function

    ''' <summary>
    ''' 2px-wide, 1px-high spacer filling the 2px column between the search cell and the toggle cell
    ''' of RadAjaxPanel1's table.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlImage2() As System.Web.UI.WebControls.Image
        Dim ctrl As New System.Web.UI.WebControls.Image()
        Image2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Image2"
        ctrl.ImageUrl = "~/images/spacer.gif"
        ctrl.Width = New Unit(2, UnitType.Pixel)
        ctrl.Height = New Unit(1, UnitType.Pixel)
        Return ctrl
    End Function

    ''' <summary>
    ''' Icon inside TogglePLButton2. Its ID must stay "TogglePasswordListsIcon" because the link's
    ''' hover handlers select it by that id.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlTogglePasswordListsIcon() As HtmlImage
        Dim ctrl As New HtmlImage()
        TogglePasswordListsIcon = ctrl
        ctrl.ID = "TogglePasswordListsIcon"
        ctrl.Src = "/images/black-expandcollapse-16.png"
        ctrl.Alt = ""
        ' margin-bottom -2px pulls the 16px icon down to line up with the link's text line. The
        ' favorites icon at 635 uses -1px.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 16px; height: 16px; border-style: none; margin-bottom: -2px;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlTogglePLButton2() As LinkButton
        Dim ctrl As New LinkButton()
        TogglePLButton2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "TogglePLButton2"
        ctrl.CssClass = "stLink"
        ' CausesValidation False lets the toggle post back even if a validator on the page would
        ' fail.
        ctrl.CausesValidation = False
        ctrl.ToolTip = "Expand or collapse all Password Lists and Folders"
        ' The hover handlers swap between the white and black versions of the icon through
        ' jQuery's '#TogglePasswordListsIcon' selector. This works only while the image's client
        ' id equals its ID. Placing it under a naming container would change the id and the swap
        ' would stop.
        CType(ctrl, IAttributeAccessor).SetAttribute("onmouseover", "$('#TogglePasswordListsIcon').attr('src', '/images/white-expandcollapse-16.png');")
        CType(ctrl, IAttributeAccessor).SetAttribute("onmouseout", "$('#TogglePasswordListsIcon').attr('src', '/images/black-expandcollapse-16.png');")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "position: absolute; top: 14px;")
        Dim icon As HtmlImage = Me.__BuildControlTogglePasswordListsIcon()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(icon)
        Return ctrl
    End Function

    ''' <summary>
    ''' A second, image-button form of the expand or collapse toggle. It starts invisible and sits
    ''' at right 38px, 26px to the right of the search icon at right 64px.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlTogglePLButton() As ImageButton
        Dim ctrl As New ImageButton()
        TogglePLButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "TogglePLButton"
        ctrl.BorderStyle = System.Web.UI.WebControls.BorderStyle.None
        ctrl.BorderWidth = New Unit(0, UnitType.Pixel)
        ctrl.ImageUrl = "~/images/black-expandcollapse-16.png"
        ctrl.Visible = False
        ctrl.ToolTip = "Show or hide all Password Lists/Folders"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "position: absolute; top: 17px; right: 38px;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Favorites icon. As with 584, its ID is the selector used in the hover attributes at 648 and
    ''' 649.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlToggleFavoritesIcon() As HtmlImage
        Dim ctrl As New HtmlImage()
        ToggleFavoritesIcon = ctrl
        ctrl.ID = "ToggleFavoritesIcon"
        ctrl.Src = "/images/black-favorite-16.png"
        ctrl.Alt = ""
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 16px; height: 16px; border-style: none; margin-bottom: -1px;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Favorites toggle. It starts settings 2 and 9, so one click refreshes the link, the tree,
    ''' EraseButton, the hidden favorites flag and the search box, with the loading panel over the
    ''' tree.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlToggleFavoritesButton() As LinkButton
        Dim ctrl As New LinkButton()
        ToggleFavoritesButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ToggleFavoritesButton"
        ctrl.CssClass = "stLink"
        ctrl.CausesValidation = False
        ctrl.ToolTip = "Click to toggle visbility of Favorite Password Lists"
        CType(ctrl, IAttributeAccessor).SetAttribute("onmouseover", "$('#ToggleFavoritesIcon').attr('src', '/images/white-favorite-16.png');")
        CType(ctrl, IAttributeAccessor).SetAttribute("onmouseout", "$('#ToggleFavoritesIcon').attr('src', '/images/black-favorite-16.png');")
        ' Both links sit at top 14px in the same cell. margin-left 26px puts this one past the
        ' 16px expand icon with 10px to spare.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "position: absolute; top: 14px; margin-left: 26px;")
        Dim icon As HtmlImage = Me.__BuildControlToggleFavoritesIcon()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(icon)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlImage1() As System.Web.UI.WebControls.Image
        Dim ctrl As New System.Web.UI.WebControls.Image()
        Image1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Image1"
        ctrl.ImageUrl = "~/images/spacer.gif"
        ctrl.Width = New Unit(5, UnitType.Pixel)
        ctrl.Height = New Unit(1, UnitType.Pixel)
        Return ctrl
    End Function

    ''' <summary>
    ''' Search bar panel. Its table has four cells: the search cell at 100% width holding the text
    ''' box and two image buttons, a 2px spacer cell, a 30px toggle cell, and a 5px spacer cell.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlRadAjaxPanel1() As Telerik.Web.UI.RadAjaxPanel
        Dim ctrl As New Telerik.Web.UI.RadAjaxPanel()
        RadAjaxPanel1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RadAjaxPanel1"
        ctrl.Width = New Unit(100, UnitType.Percentage)
        ' The 20px right padding reserves room for the absolutely placed icons near the box's
        ' right edge.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding: 0px 20px 0px 0px !important;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "        <table style=""border: 0px; padding: 0px; width: 100%"">" & vbCrLf & "            <tr>" & vbCrLf & "                <td style=""vertical-align: top; width: 100%;"">" & vbCrLf & "                    "))
        Dim searchBox As Telerik.Web.UI.RadTextBox = Me.__BuildControlRadComboBox1()
        parser.AddParsedSubObject(searchBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim searchImageButton As ImageButton = Me.__BuildControlSearchButton()
        parser.AddParsedSubObject(searchImageButton)
        parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "                    "))
        Dim eraseImageButton As ImageButton = Me.__BuildControlEraseButton()
        parser.AddParsedSubObject(eraseImageButton)
        parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "                </td>" & vbCrLf & "                <td style=""vertical-align: top; width: 2px;"">"))
        Dim spacer2 As System.Web.UI.WebControls.Image = Me.__BuildControlImage2()
        parser.AddParsedSubObject(spacer2)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                <td style=""vertical-align: top; width: 30px; display: block;"">" & vbCrLf & "                    "))
        Dim toggleListsLink As LinkButton = Me.__BuildControlTogglePLButton2()
        parser.AddParsedSubObject(toggleListsLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim toggleListsImageButton As ImageButton = Me.__BuildControlTogglePLButton()
        parser.AddParsedSubObject(toggleListsImageButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                    "))
        Dim toggleFavoritesLink As LinkButton = Me.__BuildControlToggleFavoritesButton()
        parser.AddParsedSubObject(toggleFavoritesLink)
        parser.AddParsedSubObject(New LiteralControl("                    " & vbCrLf & "                </td>" & vbCrLf & "                <td style=""vertical-align: top; width: 5px;"">"))
        Dim spacer1 As System.Web.UI.WebControls.Image = Me.__BuildControlImage1()
        parser.AddParsedSubObject(spacer1)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "            </tr>" & vbCrLf & "        </table>" & vbCrLf & vbCrLf & "    "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control53() As Telerik.Web.UI.RadTreeNodeBinding
        Dim binding As New Telerik.Web.UI.RadTreeNodeBinding()
        Return binding
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control52(ByVal __ctrl As Telerik.Web.UI.RadTreeNodeBindingCollection)
        __ctrl.Add(Me.__BuildControl__control53())
    End Sub

    ''' <summary>
    ''' Each menu item's Value (AddFolder, AddPrivatePasswordList and so on) is what client handlers
    ''' see as the clicked item's value. Changing a Value means changing every place that compares
    ''' against it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control56() As Telerik.Web.UI.RadMenuItem
        Dim item As New Telerik.Web.UI.RadMenuItem()
        item.ApplyStyleSheetSkin(Me)
        item.Text = "Add Folder"
        item.Value = "AddFolder"
        item.ImageUrl = "/images/black-password-folders-16.png"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control57() As Telerik.Web.UI.RadMenuItem
        Dim item As New Telerik.Web.UI.RadMenuItem()
        item.ApplyStyleSheetSkin(Me)
        item.Text = "Add Private Password List"
        item.Value = "AddPrivatePasswordList"
        item.ImageUrl = "/images/black-add-password-list-16.png"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control58() As Telerik.Web.UI.RadMenuItem
        Dim item As New Telerik.Web.UI.RadMenuItem()
        item.ApplyStyleSheetSkin(Me)
        item.Text = "Add Shared Password List"
        item.Value = "AddSharedPasswordList"
        item.ImageUrl = "/images/black-add-password-list-16.png"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control59() As Telerik.Web.UI.RadMenuItem
        Dim item As New Telerik.Web.UI.RadMenuItem()
        item.ApplyStyleSheetSkin(Me)
        item.Text = "Edit Properties"
        item.Value = "EditProperties"
        item.ImageUrl = "/images/black-system-settings-16.png"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control60() As Telerik.Web.UI.RadMenuItem
        Dim item As New Telerik.Web.UI.RadMenuItem()
        item.ApplyStyleSheetSkin(Me)
        item.Text = "View Permissions"
        item.Value = "ViewPermissions"
        item.ImageUrl = "/images/black-user-accounts-16.png"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control55(ByVal __ctrl As Telerik.Web.UI.RadMenuItemCollection)
        __ctrl.Add(Me.__BuildControl__control56())
        __ctrl.Add(Me.__BuildControl__control57())
        __ctrl.Add(Me.__BuildControl__control58())
        __ctrl.Add(Me.__BuildControl__control59())
        __ctrl.Add(Me.__BuildControl__control60())
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control61(ByVal __ctrl As Telerik.Web.UI.AnimationSettings)
        ' AnimationType.None makes the context menu close instantly, with no collapse animation.
        __ctrl.Type = Telerik.Web.UI.AnimationType.None
    End Sub

    ''' <summary>
    ''' Context menu with five items in fixed order. It is attached to the tree through ContextMenus
    ''' at 819, so it opens on node right-click and OnClientContextMenuShowing fires first.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlMainContextMenu() As Telerik.Web.UI.RadTreeViewContextMenu
        Dim ctrl As New Telerik.Web.UI.RadTreeViewContextMenu()
        MainContextMenu = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "MainContextMenu"
        ctrl.Skin = "Metro"
        Me.__BuildControl__control55(ctrl.Items)
        Me.__BuildControl__control61(ctrl.CollapseAnimation)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control54(ByVal __ctrl As Telerik.Web.UI.RadTreeViewContextMenuCollection)
        __ctrl.Add(Me.__BuildControlMainContextMenu())
    End Sub

    ''' <summary>
    ''' The navigation tree. Its client event handlers are named by string, and its server
    ''' NodeExpand handler is attached at 820.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlRadTreeView1() As Telerik.Web.UI.RadTreeView
        Dim ctrl As New Telerik.Web.UI.RadTreeView()
        RadTreeView1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RadTreeView1"
        ctrl.Skin = "Metro"
        ctrl.CausesValidation = False
        ' Drag-and-drop onto nodes and between nodes are both on. A drop is handled first by
        ' onNodeDropping in the browser, which can fill the hidden Source and Dest fields built at
        ' 886 to 983.
        ctrl.EnableDragAndDrop = True
        ' With view state off and PersistLoadOnDemandNodes False, nodes loaded on demand are not
        ' carried across postbacks, so each request's node set must be rebuilt by server code.
        ctrl.EnableViewState = False
        ctrl.EnableDragAndDropBetweenNodes = True
        ctrl.PersistLoadOnDemandNodes = False
        ' These six strings must match function names in the page's client script. The tree calls
        ' them by name in the browser, so a misspelling fails only at run time.
        ctrl.OnClientContextMenuShowing = "ContextMenuShowing"
        ctrl.OnClientContextMenuItemClicking = "onClientContextMenuItemClicking"
        ctrl.OnClientNodeExpanding = "onNodeExpand"
        ctrl.OnClientNodeCollapsing = "onNodeCollapse"
        ctrl.OnClientNodeClicked = "onNodeClicked"
        ctrl.OnClientNodeDropping = "onNodeDropping"
        ' Font names render in this order as a CSS font-family fallback list. 'Segoe UI' is quoted
        ' because it contains a space.
        ctrl.Font.Names = New String() {"'Segoe UI'", "Tahoma", "arial", "sans-serif"}
        ctrl.Font.Size = New FontUnit(New Unit(13, UnitType.Pixel))
        Me.__BuildControl__control52(ctrl.DataBindings)
        Me.__BuildControl__control54(ctrl.ContextMenus)
        ' Needed because SupportAutoEvents is False. Without this line, server-side expand
        ' requests would never reach RadTreeView1_NodeExpand.
        AddHandler ctrl.NodeExpand, AddressOf Me.RadTreeView1_NodeExpand
        Return ctrl
    End Function

    ''' <summary>
    ''' Despite its name this is a single RadToolTip. Sticky keeps it open while the pointer is over
    ''' it, and BottomCenter with RelativeTo Element places it under its target element.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlRadToolTipManager1() As Telerik.Web.UI.RadToolTip
        Dim ctrl As New Telerik.Web.UI.RadToolTip()
        RadToolTipManager1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RadToolTipManager1"
        ctrl.CssClass = "NotesRadToolTip"
        ctrl.RelativeTo = Telerik.Web.UI.ToolTipRelativeDisplay.Element
        ctrl.Position = Telerik.Web.UI.ToolTipPosition.BottomCenter
        ctrl.Skin = "Silk"
        ctrl.Sticky = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Main content panel at 100% width and height. Its contents are the resource chunk, the search
    ''' bar panel, the tree and the tooltip, in that order.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlMainPanel() As Telerik.Web.UI.RadAjaxPanel
        Dim ctrl As New Telerik.Web.UI.RadAjaxPanel()
        MainPanel = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "MainPanel"
        ctrl.Width = New Unit(100, UnitType.Percentage)
        ctrl.Height = New Unit(100, UnitType.Percentage)
        ctrl.CssClass = "mainPanel"
        ' Forces overflow hidden, so nothing inside the panel gets scroll bars or spills out of
        ' the panel.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "overflow: hidden !important;")
        Dim parser As IParserAccessor = ctrl
        ' Static markup that starts the main panel. It begins at 24423, right after the head chunk
        ' (23700 plus 723), and is 270 characters long.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(24423, 270, True))
        Dim searchPanel As Telerik.Web.UI.RadAjaxPanel = Me.__BuildControlRadAjaxPanel1()
        parser.AddParsedSubObject(searchPanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "    "))
        Dim tree As Telerik.Web.UI.RadTreeView = Me.__BuildControlRadTreeView1()
        parser.AddParsedSubObject(tree)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Dim toolTip As Telerik.Web.UI.RadToolTip = Me.__BuildControlRadToolTipManager1()
        parser.AddParsedSubObject(toolTip)
        ' This "</div>" has no opening tag in the literals added by this method other than the
        ' resource chunk at 849, so that chunk and this tag must be edited together.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf))
        Return ctrl
    End Function

    ''' <summary>
    ''' Outer div wrapping MainPanel. It has an ID and a class, so it can be reached from server
    ''' code and styled by CSS.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlouterPageContainer() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        outerPageContainer = ctrl
        ctrl.ID = "outerPageContainer"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "outerPageContainer")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Dim panel As Telerik.Web.UI.RadAjaxPanel = Me.__BuildControlMainPanel()
        parser.AddParsedSubObject(panel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden text boxes use an inline display:none rather than Visible=False. An invisible control
    ''' renders nothing and posts nothing, while a hidden input still renders and its value is
    ''' submitted with the form.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlParentNodeValueBeforeDrag() As TextBox
        Dim ctrl As New TextBox()
        ParentNodeValueBeforeDrag = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ParentNodeValueBeforeDrag"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    ''' <summary>
    ''' The five SourceNode* boxes describe the dragged node (value, text, private flag, folder
    ''' flag, propagate-permissions flag). The five DestNode* boxes below describe the drop target
    ''' the same way.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlSourceNodeValue() As TextBox
        Dim ctrl As New TextBox()
        SourceNodeValue = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "SourceNodeValue"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlSourceNodeText() As TextBox
        Dim ctrl As New TextBox()
        SourceNodeText = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "SourceNodeText"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlSourceNodePrivate() As TextBox
        Dim ctrl As New TextBox()
        SourceNodePrivate = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "SourceNodePrivate"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlSourceNodeFolder() As TextBox
        Dim ctrl As New TextBox()
        SourceNodeFolder = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "SourceNodeFolder"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlSourceNodePropagatePermissions() As TextBox
        Dim ctrl As New TextBox()
        SourceNodePropagatePermissions = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "SourceNodePropagatePermissions"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDestNodeValue() As TextBox
        Dim ctrl As New TextBox()
        DestNodeValue = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "DestNodeValue"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDestNodeText() As TextBox
        Dim ctrl As New TextBox()
        DestNodeText = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "DestNodeText"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDestNodeFolder() As TextBox
        Dim ctrl As New TextBox()
        DestNodeFolder = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "DestNodeFolder"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDestNodePropagatePermissions() As TextBox
        Dim ctrl As New TextBox()
        DestNodePropagatePermissions = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "DestNodePropagatePermissions"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDestNodePrivate() As TextBox
        Dim ctrl As New TextBox()
        DestNodePrivate = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "DestNodePrivate"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Stores the clicked node. The head script gets this box's ClientID at 107, so the box must
    ''' stay in the form for that id to resolve.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlClickedNode() As TextBox
        Dim ctrl As New TextBox()
        ClickedNode = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ClickedNode"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    ''' <summary>
    ''' An empty link with no text or child, so it shows nothing. Setting 5 makes its postback
    ''' partial and re-render only the tree.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlProcessNodeDropButton() As LinkButton
        Dim ctrl As New LinkButton()
        ProcessNodeDropButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ProcessNodeDropButton"
        ctrl.CausesValidation = False
        Return ctrl
    End Function

    ''' <summary>
    ''' Another hidden flag box. Its name and ID are all that is shown, and no AJAX setting
    ''' refreshes it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlCtrlPressed() As TextBox
        Dim ctrl As New TextBox()
        CtrlPressed = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CtrlPressed"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden favorites flag that settings 2 and 4 re-render, so a response can change what the
    ''' browser posts back next time.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlShowFavoritePasswordLists() As TextBox
        Dim ctrl As New TextBox()
        ShowFavoritePasswordLists = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ShowFavoritePasswordLists"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    ''' <summary>
    ''' The loading panel that settings 6 to 9 show over the tree. BackgroundTransparency 100 makes
    ''' its background fully transparent, so only the animation shows, centered.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlAjaxLoadingPanel1() As Telerik.Web.UI.RadAjaxLoadingPanel
        Dim ctrl As New Telerik.Web.UI.RadAjaxLoadingPanel()
        AjaxLoadingPanel1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "AjaxLoadingPanel1"
        ctrl.Skin = "Metro"
        ctrl.BackgroundTransparency = 100
        ctrl.BackgroundPosition = Telerik.Web.UI.AjaxLoadingPanelBackgroundPosition.Center
        ' The negative top margin lifts the panel 30px from where it would otherwise be placed.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-top: -30px; margin-left: auto;")
        Return ctrl
    End Function

    ''' <summary>
    ''' The server form. It holds the script manager, the AJAX manager, the page container, the
    ''' hidden drag fields and buttons, the loading panel and a frame, in that order.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlform1() As HtmlForm
        Dim ctrl As New HtmlForm()
        form1 = ctrl
        ctrl.ID = "form1"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        ' The script manager is added first in the form so it exists before the AJAX manager and
        ' panels that depend on it.
        Dim scriptManager As Telerik.Web.UI.RadScriptManager = Me.__BuildControlRadScriptManager1()
        parser.AddParsedSubObject(scriptManager)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim ajaxManager As Telerik.Web.UI.RadAjaxManager = Me.__BuildControlRadAjaxManager1()
        parser.AddParsedSubObject(ajaxManager)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & " "))
        Dim container As HtmlGenericControl = Me.__BuildControlouterPageContainer()
        parser.AddParsedSubObject(container)
        ' An HTML comment sent to the browser. Its text is static and has no effect on behavior.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "    <!-- Beginning Hidden Fields - These hidden fields are used to help visually speed up processing of drag-n-dropping a tree node-->" & vbCrLf & "    "))
        Dim parentBeforeDragBox As TextBox = Me.__BuildControlParentNodeValueBeforeDrag()
        parser.AddParsedSubObject(parentBeforeDragBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim sourceValueBox As TextBox = Me.__BuildControlSourceNodeValue()
        parser.AddParsedSubObject(sourceValueBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim sourceTextBox As TextBox = Me.__BuildControlSourceNodeText()
        parser.AddParsedSubObject(sourceTextBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim sourcePrivateBox As TextBox = Me.__BuildControlSourceNodePrivate()
        parser.AddParsedSubObject(sourcePrivateBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim sourceFolderBox As TextBox = Me.__BuildControlSourceNodeFolder()
        parser.AddParsedSubObject(sourceFolderBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim sourcePropagateBox As TextBox = Me.__BuildControlSourceNodePropagatePermissions()
        parser.AddParsedSubObject(sourcePropagateBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim destValueBox As TextBox = Me.__BuildControlDestNodeValue()
        parser.AddParsedSubObject(destValueBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim destTextBox As TextBox = Me.__BuildControlDestNodeText()
        parser.AddParsedSubObject(destTextBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim destFolderBox As TextBox = Me.__BuildControlDestNodeFolder()
        parser.AddParsedSubObject(destFolderBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim destPropagateBox As TextBox = Me.__BuildControlDestNodePropagatePermissions()
        parser.AddParsedSubObject(destPropagateBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim destPrivateBox As TextBox = Me.__BuildControlDestNodePrivate()
        parser.AddParsedSubObject(destPrivateBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim clickedNodeBox As TextBox = Me.__BuildControlClickedNode()
        parser.AddParsedSubObject(clickedNodeBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim dropButton As LinkButton = Me.__BuildControlProcessNodeDropButton()
        parser.AddParsedSubObject(dropButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim ctrlPressedBox As TextBox = Me.__BuildControlCtrlPressed()
        parser.AddParsedSubObject(ctrlPressedBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim favoritesBox As TextBox = Me.__BuildControlShowFavoritePasswordLists()
        parser.AddParsedSubObject(favoritesBox)
        ' The second comment repeats "Beginning" where the hidden-field block ends. It is plain
        ' markup, so editing it changes only the page source.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     <!-- Beginning Hidden Fields -->" & vbCrLf & vbCrLf & "    "))
        Dim loadingPanel As Telerik.Web.UI.RadAjaxLoadingPanel = Me.__BuildControlAjaxLoadingPanel1()
        parser.AddParsedSubObject(loadingPanel)
        ' Hidden frame loading processnode.aspx. Zero height and no border keep it out of sight,
        ' and its name lets links or forms target it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <iframe id=""processnode_frame"" name=""processnode_frame"" src=""processnode.aspx"" style=""width: 100%; height: 0; border: none; BACKGROUND-COLOR:transparent""></iframe>" & vbCrLf & "    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Root builder. It sets page-level options, runs InitializeCulture, then adds the doctype and
    ''' html opening, head, body opening, form and closing tags in document order.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As navigation_passwords_aspx)
        ' After a postback, the page restores the browser's scroll position, so the tree view
        ' stays where the user left it.
        __ctrl.MaintainScrollPositionOnPostBack = True
        ' ViewStateEncryptionMode.Always makes the page encrypt its view state on every request,
        ' whether or not any control asks for it.
        __ctrl.ViewStateEncryptionMode = System.Web.UI.ViewStateEncryptionMode.Always
        ' Culture is set up before any child control exists, so the builders that follow run under
        ' the request's culture.
        Me.InitializeCulture()
        Dim parser As IParserAccessor = __ctrl
        ' The doctype and the opening html tag are literal text, not controls, so the document's
        ' outer structure cannot be changed from server code.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        Dim head As HtmlHead = Me.__BuildControlHead1()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body class=""PageBackground"">" & vbCrLf))
        Dim form As HtmlForm = Me.__BuildControlform1()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf & vbCrLf))
    End Sub

    ''' <summary>
    ''' Runs once per request when the page starts. The order matters: the base call first, then the
    ''' string resource pointer, then the control tree, then file dependencies.
    ''' </summary>
    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' Must come before __BuildControlTree, because the resource literals at 124 and 849 and
        ' the chunks written at render read their offsets from this resource, starting at offset
        ' 0.
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        ' Registers the wrapped dependency list from the constructor on this instance, after the
        ' tree is built.
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' Request validation is off for this page through web.config (pages validateRequest and
        ' httpRuntime requestValidationMode), since Mono's Control has no ValidateRequestMode.
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        ' Returns a fixed constant, the same for every instance and every call.
        Return -1527897040
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        ' Passes the request straight to the base page, which runs the page life cycle. No extra
        ' behavior is added here.
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
