''' <summary>
''' The folders of a tree being built, in the order added; positions run from 1 to getCount. A folder
''' without a parent (ParentID empty) counts as a root, parent 0. The key repeats the NodeID.
''' </summary>
Public Class CNodeData
    Private ReadOnly nodeIDs As New List(Of String)
    Private ReadOnly parentIDs As New List(Of Integer)
    Private ReadOnly nodeNames As New List(Of String)

    Public Sub AddNode(ByVal nodeID As String, ByVal parentID As String, ByVal nodeName As String, ByVal key As String)
        nodeIDs.Add(nodeID)
        parentIDs.Add(CInt(Val(parentID)))
        nodeNames.Add(nodeName)
    End Sub

    Public ReadOnly Property getCount As Integer
        Get
            Return nodeIDs.Count
        End Get
    End Property

    Public Function getNodeID(ByVal index As Short) As String
        Return nodeIDs(index - 1)
    End Function

    Public Function getNodeParentID(ByVal index As Short) As Integer
        Return parentIDs(index - 1)
    End Function

    Public Function getNodeName(ByVal index As Short) As String
        Return nodeNames(index - 1)
    End Function
End Class
