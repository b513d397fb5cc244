' Stand-in for the Windows network-browse library (BrowseComputer) that OPCSystems uses to list
' the machines of the network. That library can't be had here, so this one lists the node names
' given, comma separated, in the environment variable NETWORK_NODES, and none when it is unset.
' Only the members that OPCSystems calls are here.
Public Class NetBrowse
    Implements IEnumerable

    Private m_Nodes As New List(Of BasicClass)

    ' ServerType and Domain choose what a network browse lists; the setting names the nodes here.
    Public Sub New(ByVal ServerType As UInt32, ByVal Domain As String)
        For Each strName As String In (Environment.GetEnvironmentVariable("NETWORK_NODES") & "").Split(","c)
            If strName.Trim() <> "" Then
                m_Nodes.Add(New BasicClass(strName.Trim()))
            End If
        Next
    End Sub

    Public ReadOnly Property Length() As Integer
        Get
            Return m_Nodes.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Integer) As BasicClass
        Get
            Return m_Nodes(Index)
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return m_Nodes.GetEnumerator()
    End Function

End Class

Public Class BasicClass

    Public ReadOnly Name As String

    Public Sub New(ByVal Name As String)
        Me.Name = Name
    End Sub

End Class
