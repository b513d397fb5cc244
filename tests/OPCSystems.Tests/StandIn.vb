Imports System.Runtime.Remoting

' The tests run one at a time: they share the stand-in service on the fixed port.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Hosts the stand-in OPC Systems Service in the test process, as its program does, in place of
''' the one hosted before.
''' </summary>
Public Module StandIn

    Private m_Service As OPCSystemsService.OPCSystemsService

    Public Function Start(Optional ByVal Version As Integer = 12, Optional ByVal BrowseFile As String = Nothing) As OPCSystemsService.OPCSystemsService
        [Stop]()
        m_Service = New OPCSystemsService.OPCSystemsService(Version, BrowseFile)
        OPCSystemsService.Program.Host(m_Service)
        Return m_Service
    End Function

    Public Sub [Stop]()
        If m_Service IsNot Nothing Then
            RemotingServices.Disconnect(m_Service)
            m_Service = Nothing
        End If
    End Sub

End Module
