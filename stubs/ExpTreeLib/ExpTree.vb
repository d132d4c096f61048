' Stand-in for ExpTreeLib's explorer tree: a Windows Forms TreeView of the folders under RootItem
' (read from the file system as nodes are opened). Selecting a folder, or setting RootItem,
' raises ExpTreeNodeSelected with that folder.
Namespace ExpTreeLib

    Public Class ExpTree
        Inherits UserControl

        ''' <summary>
        ''' Only MyComputer is defined here, while ExpTreeLib's StartDir names further special
        ''' folders, such as Desktop, to start the tree from.
        ''' </summary>
        Public Enum StartDir
            MyComputer
        End Enum

        Public Event ExpTreeNodeSelected(ByVal SelPath As String, ByVal Item As CShItem)

        Private WithEvents tv As New TreeView With {.Dock = DockStyle.Fill, .HideSelection = False, .Sorted = True}
        Private mStartDir As StartDir = StartDir.MyComputer
        Private mSelected As CShItem
        Private bSelecting As Boolean

        Public Sub New()
            Controls.Add(tv)
        End Sub

        ''' <summary>Folders are not renamed in this tree; the program sets False.</summary>
        Public Property AllowFolderRename() As Boolean

        Public Property ShowRootLines() As Boolean
            Get
                Return tv.ShowRootLines
            End Get
            Set(ByVal Value As Boolean)
                tv.ShowRootLines = Value
            End Set
        End Property

        ''' <summary>What the tree shows until RootItem is set.</summary>
        Public Property StartUpDirectory() As StartDir
            Get
                Return mStartDir
            End Get
            Set(ByVal Value As StartDir)
                mStartDir = Value
            End Set
        End Property

        Public Property RootItem() As CShItem
            Get
                Return If(tv.Nodes.Count = 0, Nothing, CType(tv.Nodes(0).Tag, CShItem))
            End Get
            Set(ByVal Value As CShItem)
                tv.Nodes.Clear()
                Dim root = NewNode(Value)
                tv.Nodes.Add(root)
                LoadChildren(root)
                root.Expand()
                SelectNode(root)
            End Set
        End Property

        Public ReadOnly Property SelectedItem() As CShItem
            Get
                Return mSelected
            End Get
        End Property

        ''' <summary>Opens the tree down to the folder item and selects it when SelectIt is True.</summary>
        Public Sub ExpandANode(ByVal item As CShItem, ByVal SelectIt As Boolean)
            Dim node = FindNode(tv.Nodes, Norm(item.Path))
            If node Is Nothing Then Exit Sub
            LoadChildren(node)
            node.Expand()
            If SelectIt Then SelectNode(node)
        End Sub

        ''' <summary>Reads the opened folders again, so new and deleted folders show.</summary>
        Public Overrides Sub Refresh()
            If tv.Nodes.Count > 0 Then Reload(tv.Nodes(0))
            If mSelected IsNot Nothing AndAlso FindNode(tv.Nodes, Norm(mSelected.Path)) Is Nothing AndAlso tv.SelectedNode IsNot Nothing Then SelectNode(tv.SelectedNode)
            MyBase.Refresh()
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            If tv.Nodes.Count = 0 Then RootItem = CShItem.GetMyComputer()
            MyBase.OnLoad(e)
        End Sub

        Private Sub SelectNode(ByVal node As TreeNode)
            bSelecting = True
            tv.SelectedNode = node
            bSelecting = False
            mSelected = CType(node.Tag, CShItem)
            RaiseEvent ExpTreeNodeSelected(mSelected.Path, mSelected)
        End Sub

        Private Sub tv_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles tv.AfterSelect
            If Not bSelecting AndAlso e.Node IsNot Nothing AndAlso e.Node.Tag IsNot Nothing Then SelectNode(e.Node)
        End Sub

        Private Sub tv_BeforeExpand(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles tv.BeforeExpand
            LoadChildren(e.Node)
        End Sub

        ' A node not yet opened holds one empty placeholder child, so it shows as expandable.
        Private Shared Function NewNode(ByVal item As CShItem) As TreeNode
            Dim node As New TreeNode(item.DisplayName) With {.Tag = item}
            If item.IsDisk OrElse Not item.IsFileSystem OrElse item.GetDirectories().Count > 0 Then node.Nodes.Add(New TreeNode())
            Return node
        End Function

        Private Shared Function IsLoaded(ByVal node As TreeNode) As Boolean
            Return Not (node.Nodes.Count = 1 AndAlso node.Nodes(0).Tag Is Nothing)
        End Function

        Private Shared Sub LoadChildren(ByVal node As TreeNode)
            If IsLoaded(node) Then Exit Sub
            node.Nodes.Clear()
            For Each item As CShItem In CType(node.Tag, CShItem).GetDirectories()
                node.Nodes.Add(NewNode(item))
            Next
        End Sub

        Private Shared Sub Reload(ByVal node As TreeNode)
            If Not IsLoaded(node) Then Exit Sub
            Dim items = CType(node.Tag, CShItem).GetDirectories().Cast(Of CShItem)().ToDictionary(Function(i) Norm(i.Path))
            For Each child In node.Nodes.Cast(Of TreeNode)().ToList()
                Dim p = Norm(CType(child.Tag, CShItem).Path)
                If items.Remove(p) Then Reload(child) Else child.Remove()
            Next
            For Each item In items.Values
                node.Nodes.Add(NewNode(item))
            Next
        End Sub

        ' Finds the node of a folder path, opening the nodes on the way.
        Private Shared Function FindNode(ByVal nodes As TreeNodeCollection, ByVal path As String) As TreeNode
            For Each node As TreeNode In nodes
                If node.Tag Is Nothing Then Continue For
                Dim p = Norm(CType(node.Tag, CShItem).Path)
                If String.Equals(p, path, StringComparison.OrdinalIgnoreCase) Then Return node
                If path.StartsWith(If(p.EndsWith("/"), p, p & "/"), StringComparison.OrdinalIgnoreCase) Then
                    LoadChildren(node)
                    Return FindNode(node.Nodes, path)
                End If
            Next
            Return Nothing
        End Function

        Private Shared Function Norm(ByVal path As String) As String
            Dim p = path.Replace("\"c, "/"c)
            Return If(p.Length > 1, p.TrimEnd("/"c), p)
        End Function

    End Class

End Namespace
