Imports OPCSystemsInterface

''' <summary>
''' Each Broadcast…DataWrapper hands what the service pushes to its local subscribers, and keeps
''' its identifiers.
''' </summary>
Public Class BroadcastWrapperTests

    ''' <summary>
    ''' Each wrapper is built with Nothing as its first argument, so only its local relay runs.
    ''' Calling the bcaster_ handler directly plays the part of the service's push.
    ''' </summary>
    <Fact>
    Public Sub EachWrapperRelaysPushedDataToItsLocalSubscriber()
        Dim arrData() As Object = {"Tank1", 42.5}
        Dim arrReceived As New List(Of Object())

        Dim oTrend As New BroadcastTrendDataWrapper(Nothing, "Node-1", "Chart-1")
        AddHandler oTrend.TrendDataArrivedLocally, Sub(d) arrReceived.Add(d)
        oTrend.bcaster_TrendDataArrived(arrData)
        Dim oLog As New BroadcastLogDataWrapper(Nothing, "Node-2")
        AddHandler oLog.LogDataArrivedLocally, Sub(d) arrReceived.Add(d)
        oLog.bcaster_LogDataArrived(arrData)
        Dim oClient As New BroadcastClientDataWrapper(Nothing, "Node-3")
        AddHandler oClient.ClientTagDataArrivedLocally, Sub(d) arrReceived.Add(d)
        oClient.bcaster_ClientTagDataArrived(arrData)
        Dim oAlarm As New BroadcastAlarmDataWrapper(Nothing, "Node-4", "Alarm-4")
        AddHandler oAlarm.AlarmDataArrivedLocally, Sub(d) arrReceived.Add(d)
        oAlarm.bcaster_AlarmDataArrived(arrData)
        Dim oAlarmLog As New BroadcastAlarmLogDataWrapper(Nothing, "Node-5")
        AddHandler oAlarmLog.AlarmLogDataArrivedLocally, Sub(d) arrReceived.Add(d)
        oAlarmLog.bcaster_AlarmLogDataArrived(arrData)

        Assert.Equal(5, arrReceived.Count)
        ' Assert.Same compares references, so each relay must hand on the pushed array itself and
        ' not a copy of it.
        Assert.All(arrReceived, Sub(d) Assert.Same(arrData, d))
        ' The identifiers come back as the constructors took them. The trend and alarm wrappers
        ' take the node identifier first and the instance identifier second, so ("Node-1",
        ' "Chart-1") gives InstanceGUID "Chart-1".
        Assert.Equal({"Chart-1", "Node-1", "Node-2", "Node-3", "Alarm-4", "Node-4", "Node-5"},
                     {oTrend.InstanceGUID(), oTrend.NetworkNode_InstanceGUID(), oLog.NetworkNode_InstanceGUID(),
                      oClient.NetworkNode_InstanceGUID(), oAlarm.InstanceGUID(), oAlarm.NetworkNode_InstanceGUID(),
                      oAlarmLog.NetworkNode_InstanceGUID()})
    End Sub

End Class
