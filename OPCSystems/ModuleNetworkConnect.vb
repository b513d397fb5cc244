Option Strict On
Option Explicit On

Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.Runtime.Serialization.Formatters

Module ModuleNetworkConnect

    Private m_Channel As TcpChannel

    ' Instance GUID used to configure standard Remoting V2 security 
    ' on a per-client basis
    Public InstanceGUID As String

    Friend Sub RegClientChannel()

        ' Register a MarshalByRef channel only once!
        If m_Channel Is Nothing Then
            Try
                Dim TcpFormatter As New Runtime.Remoting.Channels.BinaryServerFormatterSinkProvider
                ' this line is needed for V2 to deserialize things like events
                Dim TcpProperties As Hashtable
                TcpFormatter.TypeFilterLevel = TypeFilterLevel.Full
                TcpProperties = New Hashtable
                TcpProperties.Add("port", 0)
                ' the service's calls back are taken from this machine only
                TcpProperties.Add("rejectRemoteRequests", True)
                m_Channel = New TcpChannel(TcpProperties, Nothing, TcpFormatter)
            Catch ex As Exception
            End Try
        End If

        ' register only if not previously registered
        Try
            If ChannelServices.GetChannel(m_Channel.ChannelName) Is Nothing Then
                ChannelServices.RegisterChannel(m_Channel, False)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Function ReturnHosts() As String()

        Dim Machine As String = Nothing
        Dim Browse As New BrowseComputer.NetBrowse(System.Convert.ToUInt32(33554435), Machine)
        Dim Count As Integer = 0
        Dim CompNames() As String = New String() {}
        If Browse.Length > 0 Then
            Dim E As IEnumerator
            E = Browse.GetEnumerator
            Do While E.MoveNext
                ReDim Preserve CompNames(CompNames.GetLength(0))
                CompNames(CompNames.GetLength(0) - 1) = Browse.Item(Count).Name
                Count = Count + 1
            Loop
        End If

        Return CompNames

    End Function

    Public Sub CreateNewGUID()

        ' Generate a new GUID.
        Dim GUID As System.Guid

        ' Get a random seed value.
        Dim SeedArray(15) As Byte
        Dim Rnd As _
        New System.Security.Cryptography.RNGCryptoServiceProvider
        Rnd.GetBytes(SeedArray)

        GUID = New System.Guid(SeedArray)

        ' Get the string representation of this new GUID.
        InstanceGUID = GUID.ToString

    End Sub

End Module
