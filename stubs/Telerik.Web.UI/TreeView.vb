' Stand-in for the Telerik.Web.UI library (tree view and its nodes), written from the passwords page's calls.
Namespace Telerik.Web.UI

Public Enum TreeNodeExpandMode
    ''' <summary>
    ''' Telerik's TreeNodeExpandMode also has ServerSide and WebService; this stub offers only these
    ''' two modes.
    ''' </summary>
    ClientSide = 0
    ServerSideCallBack = 1
End Enum

Public Class RadTreeNodeEventArgs
    Inherits EventArgs

    Public Sub New(node As RadTreeNode)
        Me.Node = node
    End Sub

    Public ReadOnly Property Node As RadTreeNode
End Class

Public Class RadTreeNode
    Friend SelectedFlag As Boolean
    Friend Owner As RadTreeNodeCollection ' the collection that holds this node

    Public Sub New()
        Nodes = New RadTreeNodeCollection(Me, Nothing)
    End Sub

    Public Property Text As String = ""
    Public Property Value As String = ""
    Public Property ImageUrl As String = ""
    Public Property ToolTip As String = ""
    Public Property Expanded As Boolean
    Public Property ExpandMode As TreeNodeExpandMode = TreeNodeExpandMode.ClientSide
    Public Property AllowDrag As Boolean = True
    Public Property ForeColor As Color = Color.Empty
    Public ReadOnly Property Attributes As New AttributeCollection(New StateBag(True))
    Public ReadOnly Property Nodes As RadTreeNodeCollection

    ' Selection is single across the tree: selecting this node clears every other one.
    Public Property Selected As Boolean
        Get
            Return SelectedFlag
        End Get
        Set(value As Boolean)
            SelectedFlag = value
            If value Then TreeView?.SelectOnly(Me)
        End Set
    End Property

    Public ReadOnly Property ParentNode As RadTreeNode
        Get
            Return If(Owner Is Nothing, Nothing, Owner.OwnerNode)
        End Get
    End Property

    Public ReadOnly Property TreeView As RadTreeView
        Get
            Return If(Owner Is Nothing, Nothing, If(Owner.OwnerTree, Owner.OwnerNode.TreeView))
        End Get
    End Property

    ' Every node below this one, depth first, in a new list.
    Public Function GetAllNodes() As IList(Of RadTreeNode)
        Return Nodes.GetAllNodes()
    End Function

    Public Sub Remove()
        If Owner IsNot Nothing Then Owner.Remove(Me)
    End Sub
End Class

Public Class RadTreeNodeCollection
    Inherits Collection(Of RadTreeNode)

    Friend ReadOnly OwnerNode As RadTreeNode
    Friend ReadOnly OwnerTree As RadTreeView

    Friend Sub New(ownerNode As RadTreeNode, ownerTree As RadTreeView)
        Me.OwnerNode = ownerNode
        Me.OwnerTree = ownerTree
    End Sub

    Protected Overrides Sub InsertItem(index As Integer, item As RadTreeNode)
        If item.Owner IsNot Nothing Then
            If item.Owner Is Me AndAlso IndexOf(item) < index Then index -= 1
            item.Owner.Remove(item)
        End If
        MyBase.InsertItem(index, item)
        item.Owner = Me
        ' A node (or subtree) that arrives selected becomes the tree's single selection.
        If item.TreeView IsNot Nothing Then
            Dim picked As RadTreeNode = If(item.Selected, item, Nothing)
            For Each n In item.GetAllNodes()
                If n.Selected Then picked = n
            Next
            If picked IsNot Nothing Then picked.Selected = True
        End If
    End Sub

    Protected Overrides Sub RemoveItem(index As Integer)
        Me(index).Owner = Nothing
        MyBase.RemoveItem(index)
    End Sub

    Protected Overrides Sub ClearItems()
        For Each n In Me
            n.Owner = Nothing
        Next
        MyBase.ClearItems()
    End Sub

    ' Every node in this collection and below, depth first, in a new list.
    Friend Function GetAllNodes() As IList(Of RadTreeNode)
        Dim all As New List(Of RadTreeNode)
        For Each n In Me
            all.Add(n)
            all.AddRange(n.Nodes.GetAllNodes())
        Next
        Return all
    End Function
End Class

' Keeps its nodes in control state (the page turns view state off) and renders them as nested lists.
Public Class RadTreeView
    Inherits WebControl
    Implements IPostBackEventHandler

    Public Sub New()
        MyBase.New(HtmlTextWriterTag.Div)
        Nodes = New RadTreeNodeCollection(Nothing, Me)
        ContextMenus = New RadTreeViewContextMenuCollection(Me)
    End Sub

    Public ReadOnly Property Nodes As RadTreeNodeCollection
    Public ReadOnly Property ContextMenus As RadTreeViewContextMenuCollection
    Public ReadOnly Property DataBindings As New RadTreeNodeBindingCollection()

    Public Property Skin As String
    Public Property CausesValidation As Boolean
    Public Property EnableDragAndDrop As Boolean
    Public Property EnableDragAndDropBetweenNodes As Boolean
    ''' <summary>
    ''' Kept but ignored here: SaveControlState stores every node however it was added, whereas in
    ''' Telerik this switch decides whether nodes loaded on demand are kept across later postbacks.
    ''' </summary>
    Public Property PersistLoadOnDemandNodes As Boolean
    ' Client-side handler names: kept, not rendered.
    Public Property OnClientContextMenuShowing As String
    Public Property OnClientContextMenuItemClicking As String
    Public Property OnClientNodeExpanding As String
    Public Property OnClientNodeCollapsing As String
    Public Property OnClientNodeClicked As String
    Public Property OnClientNodeDropping As String

    Public Property DataSource As Object
    Public Property DataFieldID As String
    Public Property DataFieldParentID As String
    Public Property DataTextField As String
    Public Property DataValueField As String

    Public Event NodeExpand As EventHandler(Of RadTreeNodeEventArgs)

    ' Every node in the tree, depth first, in a new list.
    Public Function GetAllNodes() As IList(Of RadTreeNode)
        Return Nodes.GetAllNodes()
    End Function

    Public Function FindNodeByValue(value As String) As RadTreeNode
        For Each n In GetAllNodes()
            If n.Value = value Then Return n
        Next
        Return Nothing
    End Function

    Public ReadOnly Property SelectedNode As RadTreeNode
        Get
            For Each n In GetAllNodes()
                If n.Selected Then Return n
            Next
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property SelectedValue As String
        Get
            Return If(SelectedNode?.Value, "")
        End Get
    End Property

    Friend Sub SelectOnly(node As RadTreeNode)
        For Each n In GetAllNodes()
            If n IsNot node Then n.SelectedFlag = False
        Next
    End Sub

    ' Builds the nodes from DataSource: an item whose parent id is its own id, or no item's id, is top level.
    Public Overrides Sub DataBind()
        Nodes.Clear()
        Dim source = TryCast(DataSource, IEnumerable)
        If source Is Nothing Then Return
        Dim pending As New List(Of Tuple(Of RadTreeNode, String, String))
        Dim byId As New Dictionary(Of String, RadTreeNode)
        For Each item In source
            Dim node As New RadTreeNode()
            node.Text = Convert.ToString(Field(item, DataTextField))
            node.Value = Convert.ToString(Field(item, DataValueField))
            Dim id = Convert.ToString(Field(item, DataFieldID))
            If Not byId.ContainsKey(id) Then byId(id) = node
            pending.Add(Tuple.Create(node, id, Convert.ToString(Field(item, DataFieldParentID))))
        Next
        For Each p In pending
            Dim parent As RadTreeNode = Nothing
            If p.Item3 <> p.Item2 AndAlso byId.TryGetValue(p.Item3, parent) AndAlso Not IsAtOrAbove(p.Item1, parent) Then
                parent.Nodes.Add(p.Item1)
            Else
                Nodes.Add(p.Item1)
            End If
        Next
    End Sub

    Private Shared Function Field(item As Object, name As String) As Object
        Return If(String.IsNullOrEmpty(name), Nothing, DataBinder.Eval(item, name))
    End Function

    ' True when node is candidate or one of its ancestors (adding would make a loop).
    Private Shared Function IsAtOrAbove(node As RadTreeNode, candidate As RadTreeNode) As Boolean
        While candidate IsNot Nothing
            If candidate Is node Then Return True
            candidate = candidate.ParentNode
        End While
        Return False
    End Function

    Protected Overrides Sub OnInit(e As EventArgs)
        MyBase.OnInit(e)
        Page.RegisterRequiresControlState(Me)
    End Sub

    ' Besides the nodes, the drag-and-drop switches and the menus' Visible are kept, since the page
    ' sets them only on the first request and view state is off.
    Protected Overrides Function SaveControlState() As Object
        Dim menusShown As New ArrayList()
        For Each menu In ContextMenus
            menusShown.Add(menu.Visible)
        Next
        Return New Pair(MyBase.SaveControlState(),
                        New Object() {SaveNodes(Nodes), EnableDragAndDrop, EnableDragAndDropBetweenNodes, menusShown})
    End Function

    Protected Overrides Sub LoadControlState(savedState As Object)
        Dim p = TryCast(savedState, Pair)
        If p Is Nothing Then Return
        MyBase.LoadControlState(p.First)
        Dim state As Object() = p.Second
        Nodes.Clear()
        LoadNodes(Nodes, state(0))
        EnableDragAndDrop = state(1)
        EnableDragAndDropBetweenNodes = state(2)
        Dim menusShown As ArrayList = state(3)
        For i = 0 To Math.Min(menusShown.Count, ContextMenus.Count) - 1
            ContextMenus(i).Visible = menusShown(i)
        Next
    End Sub

    ' One object array per node: Text, Value, ImageUrl, ToolTip, Selected, Expanded, ExpandMode,
    ' AllowDrag, ForeColor (HTML colour text), attributes (name, value, name, value...), children.
    Private Shared Function SaveNodes(nodes As RadTreeNodeCollection) As ArrayList
        Dim list As New ArrayList()
        For Each n In nodes
            Dim attrs As New ArrayList()
            For Each k As String In n.Attributes.Keys
                attrs.Add(k)
                attrs.Add(n.Attributes(k))
            Next
            list.Add(New Object() {n.Text, n.Value, n.ImageUrl, n.ToolTip, n.Selected, n.Expanded, CInt(n.ExpandMode),
                                   n.AllowDrag, ColorTranslator.ToHtml(n.ForeColor), attrs, SaveNodes(n.Nodes)})
        Next
        Return list
    End Function

    Private Shared Sub LoadNodes(nodes As RadTreeNodeCollection, list As ArrayList)
        If list Is Nothing Then Return
        For Each o As Object() In list
            Dim n As New RadTreeNode()
            n.Text = o(0) : n.Value = o(1) : n.ImageUrl = o(2) : n.ToolTip = o(3)
            n.Selected = o(4) : n.Expanded = o(5) : n.ExpandMode = CType(o(6), TreeNodeExpandMode)
            n.AllowDrag = o(7) : n.ForeColor = ColorTranslator.FromHtml(o(8))
            Dim attrs As ArrayList = o(9)
            For i = 0 To attrs.Count - 2 Step 2
                n.Attributes.Add(attrs(i), attrs(i + 1))
            Next
            LoadNodes(n.Nodes, o(10))
            nodes.Add(n)
        Next
    End Sub

    ' The expand link posts back to the tree with the node's value; that raises NodeExpand.
    Private Sub RaisePostBackEvent(eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
        Dim node = FindNodeByValue(eventArgument)
        If node IsNot Nothing Then RaiseEvent NodeExpand(Me, New RadTreeNodeEventArgs(node))
    End Sub

    Protected Overrides Sub AddAttributesToRender(writer As HtmlTextWriter)
        MyBase.AddAttributesToRender(writer)
        writer.AddAttribute("data-dragdrop", EnableDragAndDrop.ToString())
    End Sub

    Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
        RenderNodes(writer, Nodes, True)
        MyBase.RenderContents(writer) ' the context menus, held as child controls
    End Sub

    Private Sub RenderNodes(w As HtmlTextWriter, list As RadTreeNodeCollection, shown As Boolean)
        w.Write(If(shown, "<ul class=""rtUL"">", "<ul class=""rtUL"" style=""display:none"">"))
        For Each n In list
            w.Write("<li class=""rtLI""")
            w.WriteAttribute("data-value", n.Value, True)
            w.WriteAttribute("data-selected", n.Selected.ToString())
            w.WriteAttribute("data-expanded", n.Expanded.ToString())
            w.WriteAttribute("data-draggable", n.AllowDrag.ToString())
            If Not String.IsNullOrEmpty(n.ToolTip) Then w.WriteAttribute("title", n.ToolTip, True)
            For Each k As String In n.Attributes.Keys
                w.WriteAttribute(k, n.Attributes(k), True)
            Next
            w.Write(">")
            ' A load-on-demand node whose children are not loaded yet, expanded or not, offers the expand link.
            If n.ExpandMode = TreeNodeExpandMode.ServerSideCallBack AndAlso n.Nodes.Count = 0 Then
                w.Write("<a class=""rtPlus""")
                ' Telerik fetches a ServerSideCallBack node's children through a callback that
                ' leaves the page in place; this stub's link does a full postback of the form
                ' instead.
                w.WriteAttribute("href", Page.ClientScript.GetPostBackClientHyperlink(Me, n.Value), True)
                w.Write(">+</a>")
            End If
            If Not String.IsNullOrEmpty(n.ImageUrl) Then
                w.Write("<img class=""rtImg""")
                w.WriteAttribute("src", ResolveUrl(n.ImageUrl), True)
                w.Write(" alt="""" />")
            End If
            w.Write("<span class=""rtIn""")
            If Not n.ForeColor.IsEmpty Then
                w.WriteAttribute("style", "color:" & ColorTranslator.ToHtml(Color.FromArgb(n.ForeColor.ToArgb())))
            End If
            w.Write(">" & n.Text & "</span>") ' text as given: the page encodes it
            If n.Nodes.Count > 0 Then RenderNodes(w, n.Nodes, n.Expanded)
            w.Write("</li>")
        Next
        w.Write("</ul>")
    End Sub
End Class

End Namespace
