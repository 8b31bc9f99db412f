' Tree node for the buildings tree that carries an ID, type, floor ID and state alongside its
' text. The type decides how far up GetRootBuilding climbs, and the full constructor picks the
' icon from type and state through frmBuildingsTree.GetNodeImageIndex. The search and collection
' methods walk children depth first, each parent before its children, and expect every node below
' to be a BuildingTreeNode or the loop cast throws.
Option Strict On
Option Explicit On
Imports SharedLibrary.SharedLibraryShared
Public Class BuildingTreeNode
    Inherits TreeNode

    Public ID As Guid
    Public Type As mdlBuildings.BuildingTypeEnum
    Public Floor As Guid
    Public State As mdlBuildings.BuildingStateEnum

    ''' <summary>
    ''' Leaves Type, Floor and State at their defaults and sets no image index.
    ''' </summary>
    Public Sub New(ByVal pID As Guid, ByVal pText As String)
        MyBase.New()
        Me.ID = pID
        Me.Text = pText
    End Sub
    Public Sub New(ByVal pID As Guid, ByVal pText As String, ByVal pType As mdlBuildings.BuildingTypeEnum, ByVal pFloor As Guid, ByVal pState As mdlBuildings.BuildingStateEnum)
        MyBase.New()
        Me.ID = pID
        Me.Text = pText
        Me.Type = pType
        Me.Floor = pFloor
        Me.State = pState
        Me.ImageIndex = frmBuildingsTree.GetNodeImageIndex(Type, State)
        ' Copying the index keeps the same icon when the node is selected.
        Me.SelectedImageIndex = ImageIndex
    End Sub
    ''' <summary>
    ''' Climbs by type, so a Flat under a Floor under a Building returns the Building via
    ''' Parent.Parent. A type not listed returns Nothing. A missing or non-BuildingTreeNode parent
    ''' throws, which is reported through ErrorMessage and also yields Nothing.
    ''' </summary>
    Public Function GetRootBuilding() As BuildingTreeNode
        Try
            Select Case Me.Type
                Case mdlBuildings.BuildingTypeEnum.Land, mdlBuildings.BuildingTypeEnum.Building
                    Return Me
                Case mdlBuildings.BuildingTypeEnum.Floor
                    Return CType(Me.Parent, BuildingTreeNode)
                Case mdlBuildings.BuildingTypeEnum.Office, mdlBuildings.BuildingTypeEnum.Shop, mdlBuildings.BuildingTypeEnum.Flat
                    Return CType(Me.Parent.Parent, BuildingTreeNode)
            End Select
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Searches the whole TreeView from its roots, not just this node's subtree, and returns the
    ''' first match or Nothing; the node must already be in a TreeView.
    ''' </summary>
    Public Function GetNodeByID(ByVal pNodeID As Guid) As BuildingTreeNode
        Return SearchForNode(pNodeID)
    End Function
    ''' <summary>
    ''' Appends every descendant of pParentNode, but not pParentNode itself, without clearing the
    ''' collection first.
    ''' </summary>
    Public Sub GetAllNodes(ByVal pNodesCollection As Collection, ByVal pParentNode As BuildingTreeNode)
        Dim tmpNode As BuildingTreeNode
        For Each tmpNode In pParentNode.Nodes
            pNodesCollection.Add(tmpNode)
            If tmpNode.Nodes.Count > 0 Then
                GetAllNodes(pNodesCollection, tmpNode)
            End If
        Next
    End Sub
    Private Function SearchForNode(ByVal pNodeID As Guid) As BuildingTreeNode
        Dim tmpNode As BuildingTreeNode
        For Each tmpNode In TreeView.Nodes
            If tmpNode.ID = pNodeID Then
                Return tmpNode
            Else
                If tmpNode.Nodes.Count > 0 Then
                    Dim foundNode As BuildingTreeNode = SearchForNode(pNodeID, tmpNode)
                    If foundNode IsNot Nothing Then Return foundNode
                End If
            End If
        Next
    End Function
    Private Function SearchForNode(ByVal pNodeID As Guid, ByVal pParentNode As BuildingTreeNode) As BuildingTreeNode
        Dim tmpNode As BuildingTreeNode
        For Each tmpNode In pParentNode.Nodes
            If tmpNode.ID = pNodeID Then
                Return tmpNode
            Else
                If tmpNode.Nodes.Count > 0 Then
                    Dim foundNode As BuildingTreeNode = SearchForNode(pNodeID, tmpNode)
                    If foundNode IsNot Nothing Then Return foundNode
                End If
            End If
        Next
    End Function
    ''' <summary>
    ''' Same walk starting at this node, so only its descendants are added.
    ''' </summary>
    Public Sub GetAllNodes(ByVal pNodesCollection As Collection)
        Dim tmpNode As BuildingTreeNode
        For Each tmpNode In Nodes
            pNodesCollection.Add(tmpNode)
            If tmpNode.Nodes.Count > 0 Then
                GetAllNodes(pNodesCollection, tmpNode)
            End If
        Next
    End Sub
End Class
