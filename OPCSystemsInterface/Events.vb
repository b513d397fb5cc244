''' <summary>
''' Forwards broadcast data from an IOPCSystems source to local subscribers through five wrapper
''' classes, one each for trend, log, client tag, alarm and alarm log data. Each wrapper keeps the
''' source in a public WithEvents field. Each also stores a network node identifier string, and the
''' trend and alarm wrappers store an instance identifier as well. When a wrapper's bcaster_ method
''' is called, it raises its own ...Locally event with the same array. Every class derives from
''' MarshalByRefObject and returns Nothing from InitializeLifetimeService, so remoting passes the
''' wrappers by reference and gives them no lease that could expire.
''' </summary>
Public Class BroadcastTrendDataWrapper
    Inherits System.MarshalByRefObject


#Region " Shared "

    ''' <summary>
    ''' Set only by the constructor and returned by InstanceGUID; nothing here changes it
    ''' afterwards.
    ''' </summary>
    Private m_GUIDString As String
    Private m_NetworkNode_GUIDString As String

#End Region

    Public Sub New(ByVal bc As OPCSystemsInterface.IOPCSystems, ByVal NetworkNode_GUIDString As String, ByVal GUIDString As String)
        bcaster = bc
        Me.m_GUIDString = GUIDString
        Me.m_NetworkNode_GUIDString = NetworkNode_GUIDString
    End Sub

    Public Event TrendDataArrivedLocally As TrendDataArrivedHandler
    Public WithEvents bcaster As OPCSystemsInterface.IOPCSystems

    ''' <summary>
    ''' Hands the received array straight to TrendDataArrivedLocally subscribers without copying or
    ''' checking it, so a Nothing array arrives as Nothing; with no subscribers RaiseEvent does
    ''' nothing.
    ''' </summary>
    Public Sub bcaster_TrendDataArrived(ByVal trendData() As Object)
        RaiseEvent TrendDataArrivedLocally(trendData)
    End Sub

    Public Function InstanceGUID() As String
        Return m_GUIDString
    End Function

    Public Function NetworkNode_InstanceGUID() As String
        Return m_NetworkNode_GUIDString
    End Function

    ''' <summary>
    ''' A Nothing lease tells remoting this object never expires, so remote callers keep a working
    ''' reference for as long as its application domain lives.
    ''' </summary>
    Public Overrides Function InitializeLifetimeService() As Object 'Return a Nothing lease object
        Return Nothing
    End Function

End Class


''' <summary>
''' Same pattern as the trend wrapper, but it stores only the network node identifier.
''' </summary>
Public Class BroadcastLogDataWrapper
    Inherits System.MarshalByRefObject


#Region " Shared "

    Private m_NetworkNode_GUIDString As String

#End Region

    Public Sub New(ByVal bc As OPCSystemsInterface.IOPCSystems, ByVal NetworkNode_GUIDString As String)
        bcaster = bc
        Me.m_NetworkNode_GUIDString = NetworkNode_GUIDString
    End Sub

    Public Event LogDataArrivedLocally As LogDataArrivedHandler
    Public WithEvents bcaster As OPCSystemsInterface.IOPCSystems

    ''' <summary>
    ''' The payload is passed on unchanged to every LogDataArrivedLocally subscriber.
    ''' </summary>
    Public Sub bcaster_LogDataArrived(ByVal logData() As Object)
        RaiseEvent LogDataArrivedLocally(logData)
    End Sub

    Public Function NetworkNode_InstanceGUID() As String
        Return m_NetworkNode_GUIDString
    End Function

    Public Overrides Function InitializeLifetimeService() As Object 'Return a Nothing lease object
        Return Nothing
    End Function

End Class


''' <summary>
''' Declared here because this wrapper's event uses it; the handler receives the same array
''' reference given to bcaster_ClientTagDataArrived.
''' </summary>
Public Delegate Sub ClientTagDataArrivedHandler(ByVal clientTagData As Object())
Public Class BroadcastClientDataWrapper
    Inherits System.MarshalByRefObject


#Region " Shared "

    Private m_NetworkNode_GUIDString As String

#End Region

    Public Sub New(ByVal bc As OPCSystemsInterface.IOPCSystems, ByVal NetworkNode_GUIDString As String)
        bcaster = bc
        Me.m_NetworkNode_GUIDString = NetworkNode_GUIDString
    End Sub

    Public Event ClientTagDataArrivedLocally As ClientTagDataArrivedHandler
    Public WithEvents bcaster As OPCSystemsInterface.IOPCSystems

    ''' <summary>
    ''' Re-raises the array as ClientTagDataArrivedLocally; callers outside the class can invoke
    ''' this directly because it is Public.
    ''' </summary>
    Public Sub bcaster_ClientTagDataArrived(ByVal clientTagData As Object())
        RaiseEvent ClientTagDataArrivedLocally(clientTagData)
    End Sub

    Public Function NetworkNode_InstanceGUID() As String
        Return m_NetworkNode_GUIDString
    End Function

    Public Overrides Function InitializeLifetimeService() As Object 'Return a Nothing lease object
        Return Nothing
    End Function

End Class


''''' ALARMS

Public Delegate Sub AlarmDataArrivedHandler(ByVal alarmData As Object())
''' <summary>
''' Declared alongside the alarm delegate; BroadcastAlarmLogDataWrapper uses it for its event.
''' </summary>
Public Delegate Sub AlarmLogDataArrivedHandler(ByVal logData As Object())

''' <summary>
''' Like the trend wrapper, it keeps both a network node identifier and an instance identifier.
''' </summary>
Public Class BroadcastAlarmDataWrapper
    Inherits System.MarshalByRefObject


#Region " Shared "

    Private m_GUIDString As String
    Private m_NetworkNode_GUIDString As String

#End Region

    Public Sub New(ByVal bc As OPCSystemsInterface.IOPCSystems, ByVal NetworkNode_GUIDString As String, ByVal GUIDString As String)
        bcaster = bc
        Me.m_GUIDString = GUIDString
        Me.m_NetworkNode_GUIDString = NetworkNode_GUIDString
    End Sub

    Public Event AlarmDataArrivedLocally As AlarmDataArrivedHandler
    Public WithEvents bcaster As OPCSystemsInterface.IOPCSystems

    ''' <summary>
    ''' Subscribers of AlarmDataArrivedLocally get exactly the array passed in, with nothing
    ''' filtered out.
    ''' </summary>
    Public Sub bcaster_AlarmDataArrived(ByVal alarmData() As Object)
        RaiseEvent AlarmDataArrivedLocally(alarmData)
    End Sub

    Public Function InstanceGUID() As String
        Return m_GUIDString
    End Function

    Public Function NetworkNode_InstanceGUID() As String
        Return m_NetworkNode_GUIDString
    End Function

    Public Overrides Function InitializeLifetimeService() As Object 'Return a Nothing lease object
        Return Nothing
    End Function

End Class

''' <summary>
''' Carries alarm log arrays and stores only the network node identifier.
''' </summary>
Public Class BroadcastAlarmLogDataWrapper
    Inherits System.MarshalByRefObject


#Region " Shared "

    Private m_NetworkNode_GUIDString As String

#End Region

    Public Sub New(ByVal bc As OPCSystemsInterface.IOPCSystems, ByVal NetworkNode_GUIDString As String)
        bcaster = bc
        Me.m_NetworkNode_GUIDString = NetworkNode_GUIDString
    End Sub

    Public Event AlarmLogDataArrivedLocally As AlarmLogDataArrivedHandler
    Public WithEvents bcaster As OPCSystemsInterface.IOPCSystems

    Public Sub bcaster_AlarmLogDataArrived(ByVal logData() As Object)
        ' Subscribers receive the same array instance, so changes one handler makes to its
        ' elements are visible to the handlers after it.
        RaiseEvent AlarmLogDataArrivedLocally(logData)
    End Sub

    Public Function NetworkNode_InstanceGUID() As String
        Return m_NetworkNode_GUIDString
    End Function

    Public Overrides Function InitializeLifetimeService() As Object 'Return a Nothing lease object
        Return Nothing
    End Function

End Class
