Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' The start screen's folder tree. Each node is a folder and its FullPath is that folder's path.
''' Selecting or expanding a node adds its subfolders; the tree's AfterSelect and DoubleClick are
''' raised on to the screen.
''' </summary>
Public Class clsDirListBox
    Private WithEvents m_Tree As New TreeView

    Public Event AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs)
    Public Event DoubleClick(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub New(ByVal images As ImageList)
        m_Tree.ImageList = images
        m_Tree.PathSeparator = Path.DirectorySeparatorChar
        m_Tree.HideSelection = False
    End Sub

    Public ReadOnly Property TreeViewControl As TreeView
        Get
            Return m_Tree
        End Get
    End Property

    Public ReadOnly Property SelectedNode As TreeNode
        Get
            Return m_Tree.SelectedNode
        End Get
    End Property

    ''' <summary>
    ''' Shows the folders from the root down to the folder, expanded, and selects the folder's node,
    ''' which raises AfterSelect. A folder that does not exist throws DirectoryNotFoundException.
    ''' </summary>
    Public Sub Open(ByVal drive As String, ByVal folder As String)
        Dim fullFolder As String = Path.GetFullPath(drive & folder)
        If Not Directory.Exists(fullFolder) Then Throw New DirectoryNotFoundException("Directory not found: " & fullFolder)
        m_Tree.Nodes.Clear()
        Dim nodes As TreeNodeCollection = m_Tree.Nodes
        Dim node As TreeNode = Nothing
        For Each part As String In fullFolder.TrimEnd(Path.DirectorySeparatorChar).Split(Path.DirectorySeparatorChar)
            node = nodes.Add(part, part)
            nodes = node.Nodes
        Next
        m_Tree.SelectedNode = node
        node.EnsureVisible()
    End Sub

    ''' <summary>A folder that cannot be read gets no subfolders; the screen reports it when it lists the files.</summary>
    Private Sub AddSubfolders(ByVal node As TreeNode)
        Try
            For Each subfolder As String In Directory.GetDirectories(node.FullPath & Path.DirectorySeparatorChar).OrderBy(Function(name) name)
                Dim name As String = Path.GetFileName(subfolder)
                If Not node.Nodes.ContainsKey(name) Then node.Nodes.Add(name, name)
            Next
        Catch ex As IOException
        Catch ex As UnauthorizedAccessException
        End Try
    End Sub

    Private Sub m_Tree_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles m_Tree.AfterSelect
        AddSubfolders(e.Node)
        e.Node.Expand()
        RaiseEvent AfterSelect(sender, e)
    End Sub

    Private Sub m_Tree_BeforeExpand(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles m_Tree.BeforeExpand
        AddSubfolders(e.Node)
    End Sub

    Private Sub m_Tree_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Tree.DoubleClick
        RaiseEvent DoubleClick(sender, e)
    End Sub
End Class
