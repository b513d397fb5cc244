' Wraps a remoted OPC Systems service interface in a designer-friendly component, so callers can
' query and edit runtime state, options, tags and the data logging, alarm logging, alarm
' notification, recipe and report configurations on any network node. Nearly every public member
' first maps an empty node name to "localhost", then asks GetOPCSystemsService for a proxy, which
' is cached per node in m_colOPCSystems and checked with GetVersion before reuse. When the service
' can't be reached, GetOPCSystemsService yields Nothing, so the member call that follows throws,
' and each wrapper's Catch turns that into a fixed failure value: -1, 0, False, an empty string,
' an empty array or Nothing. Browse calls also read the service version to pick older or newer
' interface methods and tag each request with an "L" or "R" prefixed instance identifier. Group
' value getters flatten TimeSpan or String array values to strings before returning them.
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.Drawing
Imports System.ComponentModel

''' <summary>
''' The attribute tells the designer toolbox to look for an embedded bitmap named OPCSystems.bmp
''' beside this type, so the resource has to keep that exact name.
''' </summary>
<ToolboxBitmap(GetType(OPCSystemsComponent), "OPCSystems.bmp")> _
Public Class OPCSystemsComponent
    Inherits System.ComponentModel.Component

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    Private Channel As TcpChannel
    ''' <summary>
    ''' Cache of service proxies keyed by the node string exactly as GetOPCSystemsService receives
    ''' it, for example "localhost" or a machine name. An entry is added only after a successful
    ''' GetVersion probe and is removed as soon as a later probe on it throws.
    ''' </summary>
    Private m_colOPCSystems As New SortedList

#Region "Component Designer Generated Code"

    ''' <summary>
    ''' Designer constructor: it runs the parameterless constructor first, so the component and its
    ''' instance identifier exist before the container takes it over and later disposes it along
    ''' with its other components.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    ''' <summary>
    ''' The parameterless constructor is used directly by code and indirectly by the designer
    ''' constructor, so everything placed here runs in both cases.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        ' Runs once per component instance, before any public member can be called. The browse
        ' functions later read InstanceGUID to build their "L"/"R" request identifiers.
        CreateNewGUID()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Child components are released only on an explicit Dispose, where disposing is True, and
        ' not on the finalizer path, where other managed objects may already be gone.
        If disposing Then
            ' components is assigned in InitializeComponent, but the check keeps Dispose from
            ' throwing if that assignment never happened.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Component is always given its turn, whatever the disposing flag, so its own
        ' cleanup and Disposed event still happen.
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub
#End Region

    ''' <summary>
    ''' Lists machines through BrowseComputer.NetBrowse and copies each entry's Name into a growing
    ''' array. The array is never Nothing, and it is empty when the browse finds nothing. It doesn't
    ''' go through GetOPCSystemsService, so no OPC Systems service has to be running.
    ''' </summary>
    <Description("The GetNetworkNodes Function returns a list of Network Nodes from the local system as a String Array." & vbCr & _
    "Returns empty String Array if no Network Nodes are found.")> _
    Public Function GetNetworkNodes() As String()
        Dim oBrowseComputer As BrowseComputer.NetBrowse
        Dim i As Integer
        Dim iType As Integer
        ' An upper bound of -1 declares a zero-length array, so an empty browse returns an empty
        ' array rather than Nothing.
        Dim arrString(-1) As String

        i = 0
        ' Filter flags handed unchanged to NetBrowse. Its constructor takes them as UInt32, which
        ' is why the Integer is converted on the next line.
        iType = &H2000003
        ' In VB, vbNullString is a null string reference, so the second argument is Nothing rather
        ' than an empty string.
        oBrowseComputer = New BrowseComputer.NetBrowse(CType(iType, System.UInt32), vbNullString)
        ' When NetBrowse reports no entries, the Length guard skips the loop, and the zero-length
        ' array from above is returned.
        If oBrowseComputer.Length > 0 Then
            ' The loop variable only drives the number of passes. Names are read by the index i,
            ' which advances in step with it, so the output keeps NetBrowse's order.
            For Each oBrowseComp As BrowseComputer.BasicClass In oBrowseComputer
                ' ReDim Preserve to the current length raises the upper bound by one: length 0
                ' becomes 1, then 2, then 3, and the existing names are copied over each time.
                ReDim Preserve arrString(arrString.GetLength(0))
                ' The new slot is always the last one, at length minus one. With three nodes
                ' found, the writes go to indexes 0, 1 and 2, in that order.
                arrString(arrString.GetLength(0) - 1) = oBrowseComputer(i).Name
                i += 1
            Next
        End If

        ' The caller gets one string per browsed entry, each holding that entry's Name.
        Return arrString
    End Function

    ''' <summary>
    ''' GetOPCSystemsService already calls GetVersion as a liveness probe, so a reachable node costs
    ''' two round trips here: the probe, then this call whose value is returned.
    ''' </summary>
    <Description("The GetVersion Function is useful for an easy check if the OPC Systems Service is started and reachable." & vbCr & _
        "Returns -1 if service is not reachable." & vbCr & _
        "Returns positive number of current version if successful." & vbCr & _
        "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetVersion(Optional ByVal NetworkNode As String = "localhost") As Integer
        ' VB compares a Nothing string as equal to "", so both Nothing and an empty argument
        ' become "localhost". That string is also the cache key in GetOPCSystemsService. Every
        ' public member below opens with the same mapping.
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            ' For an unreachable node the lookup returns Nothing, so the GetVersion call on the
            ' next line throws a null reference exception, and the Catch handles it.
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            Return m_objOPCSystems.GetVersion()
        Catch Ex As Exception
            ' -1 covers both a failed lookup and a failed remote call, so callers can treat any
            ' negative result as "service not usable".
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Turns the remote Boolean into three states, so that an unreachable service (-1) stays
    ''' distinct from a reachable service that is not in runtime (0).
    ''' </summary>
    <Description("The InRuntime Function returns the Runtime Status of an OPC Systems Service." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 0 if service is not in Runtime." & vbCr & _
    "Returns 1 if service is in Runtime." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function InRuntime(Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        ' Everything that can fail, both the lookup and the remote read, sits inside this one Try,
        ' so a dropped connection mid-call still maps to -1.
        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The InRuntime property is read once per call. Nothing is cached on this side, so
            ' repeated calls always reflect the service's current state.
            If m_objOPCSystems.InRuntime Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Fire-and-forget: every failure is swallowed, so callers that need confirmation should check
    ''' InRuntime afterwards, which returns 1 once the service is running.
    ''' </summary>
    <Description("The StartRuntime Subroutine Starts the OPC Systems Service Runtime Mode." & vbCr & _
    "If the Service is already in Runtime Mode no method occurs." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Sub StartRuntime(Optional ByVal NetworkNode As String = "localhost")
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        ' The empty Catch below absorbs both an unreachable node and any exception thrown by the
        ' remote StartRuntime itself.
        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            m_objOPCSystems.StartRuntime()
        Catch Ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Mirror of StartRuntime. It gives no feedback either, so follow with InRuntime, which returns
    ''' 0 once the service has left runtime.
    ''' </summary>
    <Description("The StopRuntime Subroutine Stops the OPC Systems Service Runtime Mode." & vbCr & _
    "If the Service is not in Runtime Mode no method occurs." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Sub StopRuntime(Optional ByVal NetworkNode As String = "localhost")
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        ' As in StartRuntime, a Nothing proxy makes the next line throw, and the empty Catch hides
        ' it.
        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            m_objOPCSystems.StopRuntime()
        Catch Ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' On failure the result is a fixed readable message rather than an empty string, so callers
    ''' must compare against that literal to detect an unreachable service.
    ''' </summary>
    <Description("The GetLicenseString Function returns a string of the OPC Systems Service license." & vbCr & _
    "Returns OPC Systems Service Not Reachable if service is not reachable." & vbCr & _
    "Returns the license string if successful." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetLicenseString(Optional ByVal NetworkNode As String = "localhost") As String
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        ' The license text is passed through unchanged. Only exceptions are turned into the fixed
        ' message.
        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            Return m_objOPCSystems.GetLicenseString()
        Catch Ex As Exception
            ' This literal is the only failure signal this function gives, so changing its wording
            ' breaks any caller that tests for it.
            Return "OPC Systems Service Not Reachable"
        End Try

    End Function

    ''' <summary>
    ''' Widens the remote Boolean to three states: 1 licensed, 0 not licensed, -1 when the lookup or
    ''' call failed.
    ''' </summary>
    <Description("The GetFullyLicensed Function returns the license status of an OPC Systems Service." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 0 if the service is not yet fully licensed, running in demo mode or disabled." & vbCr & _
    "Returns 1 if the service has been licensed." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetFullyLicensed(Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' A single remote read of GetFullyLicensed. Its True or False maps straight to 1 or 0.
            If m_objOPCSystems.GetFullyLicensed Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Parameterized property: it is read and written as LoadDefaultTagConfiguration(node). Each
    ''' get and each set does its own lookup through GetOPCSystemsService.
    ''' </summary>
    <Description("LoadDefaultTagConfiguration Property is to enable or disable automatic loading of the DefaultTagConfigurationFile." & vbCr & _
    "Returns a Boolean, True for enabled, False for disabled." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Property LoadDefaultTagConfiguration(Optional ByVal NetworkNode As String = "localhost") As Boolean
        Get
            ' The node mapping is repeated in both accessors because each accessor receives its
            ' own copy of the index argument.
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' The If only copies the remote Boolean. Any exception during the lookup or the
                ' read falls to the Catch, which also yields False.
                If m_objOPCSystems.LoadDefaultTagConfiguration Then
                    Return True
                Else
                    Return False
                End If
            Catch Ex As Exception
                ' Unreachable reads as False, the same as disabled, so a False from this getter
                ' does not prove the service answered.
                Return False
            End Try
        End Get
        Set(ByVal value As Boolean)
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            ' The assignment goes straight to the remote property. When the node can't be reached,
            ' it is silently dropped and the caller is not told.
            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                m_objOPCSystems.LoadDefaultTagConfiguration = value
            Catch Ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Exposes the service's TagConfigurationFilePath under a different public name. The path
    ''' string is stored and read on the service's side.
    ''' </summary>
    Public Property DefaultTagConfigurationFile(Optional ByVal NetworkNode As String = "localhost") As String
        Get
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' The returned path is whatever the service holds and is not checked on this side.
                Return m_objOPCSystems.TagConfigurationFilePath
            Catch Ex As Exception
                ' An empty string doubles as the unreachable result, so "" can't tell "no path
                ' configured" apart from "service unreachable".
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' The value is forwarded without validation. A failed lookup or a rejected
                ' assignment is swallowed by the empty Catch.
                m_objOPCSystems.TagConfigurationFilePath = Value
            Catch Ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Exposes the service's LoadDefaultDBConfiguration flag: the service names data logging "DB",
    ''' and this component calls it "DataLogging".
    ''' </summary>
    Public Property LoadDefaultDataLoggingConfiguration(Optional ByVal NetworkNode As String = "localhost") As Boolean
        Get
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' The remote flag is copied into a Boolean result. A lookup or read failure falls
                ' to the Catch, which returns False.
                If m_objOPCSystems.LoadDefaultDBConfiguration Then
                    Return True
                Else
                    Return False
                End If
            Catch Ex As Exception
                ' As with the other load flags, an unreachable service reads as False.
                Return False
            End Try
        End Get
        Set(ByVal value As Boolean)
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' The service's DB flag receives the value unchanged. A failure is dropped without
                ' feedback.
                m_objOPCSystems.LoadDefaultDBConfiguration = value
            Catch Ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Maps to the service's DBConfigurationFilePath, the data logging configuration file path.
    ''' </summary>
    Public Property DefaultDataLoggingConfigurationFile(Optional ByVal NetworkNode As String = "localhost") As String
        Get
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' The path is returned exactly as the service reports it.
                Return m_objOPCSystems.DBConfigurationFilePath
            Catch Ex As Exception
                ' An empty string means either "not set" or "unreachable"; these cannot be told
                ' apart here.
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' The path is assigned remotely with no checks on this side, and failures are
                ' ignored.
                m_objOPCSystems.DBConfigurationFilePath = Value
            Catch Ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Maps to the service's LoadDefaultAlarmDBConfiguration, the alarm logging flag.
    ''' </summary>
    Public Property LoadDefaultAlarmLoggingConfiguration(Optional ByVal NetworkNode As String = "localhost") As Boolean
        Get
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' True and False are copied from the remote flag. An exception gives False.
                If m_objOPCSystems.LoadDefaultAlarmDBConfiguration Then
                    Return True
                Else
                    Return False
                End If
            Catch Ex As Exception
                ' Unreachable reads the same as disabled.
                Return False
            End Try
        End Get
        Set(ByVal value As Boolean)
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' The remote assignment is silently skipped when the proxy lookup fails.
                m_objOPCSystems.LoadDefaultAlarmDBConfiguration = value
            Catch Ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Maps to the service's AlarmDBConfigurationFilePath.
    ''' </summary>
    Public Property DefaultAlarmLoggingConfigurationFile(Optional ByVal NetworkNode As String = "localhost") As String
        Get
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' The alarm logging file path comes back exactly as the service stores it.
                Return m_objOPCSystems.AlarmDBConfigurationFilePath
            Catch Ex As Exception
                ' "" also stands for an unreachable service.
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' The value is forwarded unchanged. The empty Catch hides a failed lookup or
                ' assignment.
                m_objOPCSystems.AlarmDBConfigurationFilePath = Value
            Catch Ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Maps one to one to the service's LoadDefaultAlarmNotificationConfiguration, which has the
    ''' same name on both sides.
    ''' </summary>
    Public Property LoadDefaultAlarmNotificationConfiguration(Optional ByVal NetworkNode As String = "localhost") As Boolean
        Get
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' The remote Boolean is copied. An exception maps to False.
                If m_objOPCSystems.LoadDefaultAlarmNotificationConfiguration Then
                    Return True
                Else
                    Return False
                End If
            Catch Ex As Exception
                ' False here can mean disabled or unreachable.
                Return False
            End Try
        End Get
        Set(ByVal value As Boolean)
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' The assignment is dropped silently on failure.
                m_objOPCSystems.LoadDefaultAlarmNotificationConfiguration = value
            Catch Ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Maps to the service's AlarmNotificationConfigurationFilePath.
    ''' </summary>
    Public Property DefaultAlarmNotificationConfigurationFile(Optional ByVal NetworkNode As String = "localhost") As String
        Get
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' The notification file path is returned as stored by the service.
                Return m_objOPCSystems.AlarmNotificationConfigurationFilePath
            Catch Ex As Exception
                ' "" on failure, the same as an unset path.
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' Forwarded without validation. Errors are swallowed.
                m_objOPCSystems.AlarmNotificationConfigurationFilePath = Value
            Catch Ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Maps to the service's LoadDefaultRecipeConfiguration flag.
    ''' </summary>
    Public Property LoadDefaultRecipeConfiguration(Optional ByVal NetworkNode As String = "localhost") As Boolean
        Get
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' The remote flag value is copied. An exception falls through to the Catch and
                ' yields False.
                If m_objOPCSystems.LoadDefaultRecipeConfiguration Then
                    Return True
                Else
                    Return False
                End If
            Catch Ex As Exception
                ' Unreachable and disabled both read as False.
                Return False
            End Try
        End Get
        Set(ByVal value As Boolean)
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' Remote write with no confirmation back to the caller.
                m_objOPCSystems.LoadDefaultRecipeConfiguration = value
            Catch Ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Maps to the service's RecipeConfigurationFilePath.
    ''' </summary>
    Public Property DefaultRecipeConfigurationFile(Optional ByVal NetworkNode As String = "localhost") As String
        Get
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' The recipe file path is returned as the service holds it.
                Return m_objOPCSystems.RecipeConfigurationFilePath
            Catch Ex As Exception
                ' "" when the service can't be reached.
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' Forwarded unchanged. Failures are ignored.
                m_objOPCSystems.RecipeConfigurationFilePath = Value
            Catch Ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Maps to the service's LoadDefaultReportConfiguration flag.
    ''' </summary>
    Public Property LoadDefaultReportConfiguration(Optional ByVal NetworkNode As String = "localhost") As Boolean
        Get
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' The report flag value is copied into the result. An exception yields False.
                If m_objOPCSystems.LoadDefaultReportConfiguration Then
                    Return True
                Else
                    Return False
                End If
            Catch Ex As Exception
                ' False is also the unreachable result.
                Return False
            End Try
        End Get
        Set(ByVal value As Boolean)
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' The remote write is dropped silently on failure.
                m_objOPCSystems.LoadDefaultReportConfiguration = value
            Catch Ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Maps to the service's ReportConfigurationFilePath.
    ''' </summary>
    Public Property DefaultReportConfigurationFile(Optional ByVal NetworkNode As String = "localhost") As String
        Get
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' The report file path is returned exactly as the service reports it.
                Return m_objOPCSystems.ReportConfigurationFilePath
            Catch Ex As Exception
                ' "" also means the service was unreachable.
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' Forwarded without checks. Errors are swallowed.
                m_objOPCSystems.ReportConfigurationFilePath = Value
            Catch Ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Maps to the service's AutoRuntime flag, read and written on the node chosen by the index
    ''' argument.
    ''' </summary>
    Public Property AutoRuntime(Optional ByVal NetworkNode As String = "localhost") As Boolean
        Get
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' The remote Boolean is copied. A failure yields False.
                If m_objOPCSystems.AutoRuntime Then
                    Return True
                Else
                    Return False
                End If
            Catch Ex As Exception
                ' An unreachable service reads as False, the same as AutoRuntime being off.
                Return False
            End Try
        End Get
        Set(ByVal value As Boolean)
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' The write is silently skipped when the node can't be reached.
                m_objOPCSystems.AutoRuntime = value
            Catch Ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Integer setting read and written remotely. Unlike the three-state functions above, it has no
    ''' distinct unreachable value.
    ''' </summary>
    Public Property StartRuntimeDelay(Optional ByVal NetworkNode As String = "localhost") As Integer
        Get
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Dim objOPCSystemsService As OPCSystemsInterface.IOPCSystems
            ' iResult keeps its default of 0 if the lookup or the read throws, so an unreachable
            ' node reads as a delay of 0.
            Dim iResult As Integer

            Try
                objOPCSystemsService = GetOPCSystemsService(NetworkNode)
                ' The only assignment of iResult. It is reached only when both the lookup and the
                ' remote read succeed.
                iResult = objOPCSystemsService.StartRuntimeDelay
            Catch Ex As Exception

            End Try

            ' Returned outside the Try, so a failure and a real delay of 0 give the same result.
            Return iResult
        End Get
        Set(ByVal value As Integer)
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' The new delay is forwarded unchanged, with no range check on this side.
                m_objOPCSystems.StartRuntimeDelay = value
            Catch Ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as StartRuntimeDelay: an Integer setting on the service, with 0 as the silent
    ''' failure result.
    ''' </summary>
    Public Property OPCServerWatchDogRate(Optional ByVal NetworkNode As String = "localhost") As Integer
        Get
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Dim objOPCSystemsService As OPCSystemsInterface.IOPCSystems
            ' Stays 0 unless the remote read succeeds.
            Dim iResult As Integer

            Try
                objOPCSystemsService = GetOPCSystemsService(NetworkNode)
                ' Any exception from the lookup or this read leaves iResult at 0.
                iResult = objOPCSystemsService.OPCServerWatchDogRate
            Catch Ex As Exception

            End Try

            ' A real rate of 0 and an unreachable service look the same to the caller.
            Return iResult
        End Get
        Set(ByVal value As Integer)
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' The rate is forwarded without validation, and failures are swallowed.
                m_objOPCSystems.OPCServerWatchDogRate = value
            Catch Ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Maps to the service's TimeStampFromOPC flag.
    ''' </summary>
    Public Property TimeStampFromOPC(Optional ByVal NetworkNode As String = "localhost") As Boolean
        Get
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Dim objOPCSystemsService As OPCSystemsInterface.IOPCSystems

            Try
                objOPCSystemsService = GetOPCSystemsService(NetworkNode)
                ' The remote flag value is copied. An exception falls to the Catch and yields
                ' False.
                If objOPCSystemsService.TimeStampFromOPC Then
                    Return True
                Else
                    Return False
                End If
            Catch Ex As Exception
                ' False also covers an unreachable service.
                Return False
            End Try
        End Get
        Set(ByVal value As Boolean)
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' The remote write is dropped silently on failure.
                m_objOPCSystems.TimeStampFromOPC = value
            Catch Ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Reached through the service's generic keyed accessors rather than a dedicated member. The
    ''' getter and the setter must keep using the same key, "OEMCode".
    ''' </summary>
    Public Property OEMCode(Optional ByVal NetworkNode As String = "localhost") As String
        Get
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Dim objOPCSystemsService As OPCSystemsInterface.IOPCSystems
            ' Always assigned on both paths below, so the Return never sees an unassigned value.
            Dim strResult As String

            Try
                objOPCSystemsService = GetOPCSystemsService(NetworkNode)
                ' Read with GetOPCSystemsObject and the key "OEMCode". The setter writes the same
                ' key through SetOPCSystemsObject.
                strResult = objOPCSystemsService.GetOPCSystemsObject("OEMCode")
            Catch Ex As Exception
                ' An empty code also stands for an unreachable service.
                strResult = ""
            End Try

            Return strResult
        End Get
        Set(ByVal Value As String)
            If NetworkNode = "" Then
                NetworkNode = "localhost"
            End If

            Try
                Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
                ' The key and the value are sent together. Failures are swallowed.
                m_objOPCSystems.SetOPCSystemsObject("OEMCode", Value)
            Catch Ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Asks the service to persist its current option settings, such as the properties above.
    ''' Failures are swallowed without feedback.
    ''' </summary>
    <Description("The SaveOptions Subroutine saves the current Option configuration." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Sub SaveOptions(Optional ByVal NetworkNode As String = "localhost")
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' One remote call. The empty Catch hides a Nothing proxy as well as remote errors.
            m_objOPCSystems.SaveOptions()
        Catch Ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Asks the service to reload its options. Afterwards, the property getters above return the
    ''' reloaded values.
    ''' </summary>
    <Description("The LoadOptions Subroutine loads the current Option configuration from the default Options file." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Sub LoadOptions(Optional ByVal NetworkNode As String = "localhost")
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' A failure leaves the service's options as they were, and the caller is not told.
            m_objOPCSystems.LoadOptions()
        Catch Ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Chooses between the old and new server-list calls by service version. Every failure path
    ''' returns the same empty array.
    ''' </summary>
    <Description("The GetListOfOPCServers Function returns a list of Registered OPC Servers from the Network Node as a String Array." & vbCr & _
    "Returns empty String Array if no Registered Servers are found or if the OPC Systems Service is not reachable." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetListOfOPCServers(Optional ByVal NetworkNode As String = "localhost") As String()
        ' A zero-length array serves as the single failure and empty result.
        Dim arrServerList(-1) As String
        Dim arrServerList2() As String
        Dim objOPCSystemService As OPCSystemsInterface.IOPCSystems
        Dim strInstanceGUID As String
        Dim iVersion As Integer

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemService = GetOPCSystemsService(NetworkNode)
            ' A second GetVersion on top of the probe inside GetOPCSystemsService. Its value
            ' selects the interface generation below, and its own failure also returns the empty
            ' array.
            Try
                iVersion = objOPCSystemService.GetVersion()
            Catch Ex As Exception
                Return arrServerList
            End Try
            ' Worked case: a service reporting version 1 takes the older call, with the node name
            ' as given, for example "localhost".
            If iVersion < 2 Then
                'this ensures backwards compatibility with old version of OPC Systems
                arrServerList2 = objOPCSystemService.GetListOfOPCServers(NetworkNode)
            Else
                ' From version 2 on, a local request is sent with an empty node, so "localhost"
                ' and an empty argument produce the same request.
                If NetworkNode = "localhost" Then
                    NetworkNode = ""
                End If
                ' The prefix marks the caller as local ("L") or remote ("R"). For example, node ""
                ' gives "L" plus InstanceGUID, while node "Plant2" gives "R" plus InstanceGUID.
                If NetworkNode = "" Then
                    strInstanceGUID = "L" & InstanceGUID
                Else
                    strInstanceGUID = "R" & InstanceGUID
                End If
                ' The node, now possibly "", travels along with the prefixed identifier.
                arrServerList2 = objOPCSystemService.GetListOfOPCServers2(NetworkNode, strInstanceGUID)
                ' Only the version 2+ branch checks for Nothing. The older call's result reaches
                ' the caller as it came.
                If arrServerList2 Is Nothing Then
                    Return arrServerList
                End If
            End If
            Return arrServerList2
        Catch Ex As Exception
            ' A lookup failure surfaces here as a null reference exception and maps to the empty
            ' array.
            Return arrServerList
        End Try

    End Function

    ''' <summary>
    ''' Browses branch names under ReferencePath on an OPC server through the service, choosing the
    ''' call by service version.
    ''' </summary>
    <Description("The GetOPCBranches Function returns a list of Branches from the OPC Servers as a String Array." & vbCr & _
    "Returns empty String Array if no Branches are found or if the OPC Systems Service is not reachable." & vbCr & _
    "OPCServer is the name of the OPC Server to browse." & vbCr & _
    "ReferencePath is a string of the branches path to browse." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetOPCBranches(ByVal OPCServer As String, ByVal ReferencePath As String, Optional ByVal NetworkNode As String = "localhost") As String()
        Dim arrServerBrowseList() As String
        Dim objOPCSystemService As OPCSystemsInterface.IOPCSystems
        Dim arrString(-1) As String
        Dim strInstanceGUID As String
        Dim iVersion As Integer

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemService = GetOPCSystemsService(NetworkNode)
            Try
                ' The version is read again here, even though GetOPCSystemsService just probed it,
                ' because its value picks the interface generation below.
                iVersion = objOPCSystemService.GetVersion()
            Catch Ex As Exception
                Return arrString
            End Try
            If iVersion < 2 Then
                'this ensures backwards compatibility with old version of OPC Systems
                arrServerBrowseList = objOPCSystemService.GetOPCBranches("localhost", OPCServer, ReferencePath)
            Else
                ' Here the rewrite of NetworkNode only decides the L/R prefix. It is not passed on
                ' as an argument.
                If NetworkNode = "localhost" Then
                    NetworkNode = ""
                End If
                If NetworkNode = "" Then
                    strInstanceGUID = "L" & InstanceGUID
                Else
                    strInstanceGUID = "R" & InstanceGUID
                End If
                ' Worked case: node "Plant2" on version 3 calls GetOPCBranches2("localhost", "R" &
                ' InstanceGUID, server, path).
                arrServerBrowseList = objOPCSystemService.GetOPCBranches2("localhost", strInstanceGUID, OPCServer, ReferencePath)
                ' A Nothing from the newer call becomes an empty array, so callers can loop over
                ' the result without a null check.
                If arrServerBrowseList Is Nothing Then
                    Return arrString
                End If
            End If
            Return arrServerBrowseList
        Catch Ex As Exception
            ' Any exception, including one from a Nothing proxy, gives the empty array.
            Return arrString
        End Try
    End Function

    ''' <summary>
    ''' Browses item names under ReferencePath, choosing among three service calls by version.
    ''' </summary>
    <Description("The GetOPCItems Function returns a list of Items from the OPC Servers as a String Array." & vbCr & _
    "Returns empty String Array if no Items are found or the OPC Systems Service is not reachable." & vbCr & _
    "OPCServer is the name of the OPC Server to browse." & vbCr & _
    "ReferencePath is a string of the branches path to browse." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetOPCItems(ByVal OPCServer As String, ByVal ReferencePath As String, Optional ByVal NetworkNode As String = "localhost") As String()
        Dim arrBrowseList3() As String
        Dim objOPCSystemService As OPCSystemsInterface.IOPCSystems
        Dim arrEmptyString(-1) As String
        Dim strInstanceGUID As String
        Dim iVersion As Integer

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemService = GetOPCSystemsService(NetworkNode)
            Try
                ' The version value decides which of the three browse calls below is used.
                iVersion = objOPCSystemService.GetVersion()
            Catch Ex As Exception
                Return arrEmptyString
            End Try
            ' Worked case: version 1 uses GetBrowseOPCItems, versions 2 through 11 use
            ' GetBrowseOPCItems2, and 12 or higher use GetBrowseOPCItems3.
            If iVersion < 2 Then
                'this ensures backwards compatibility with old version of OPC Systems
                arrBrowseList3 = objOPCSystemService.GetBrowseOPCItems("localhost", OPCServer, ReferencePath)
            Else
                ' As in GetOPCBranches, only the L/R prefix depends on this rewrite. The first
                ' argument stays "localhost".
                If NetworkNode = "localhost" Then
                    NetworkNode = ""
                End If
                If NetworkNode = "" Then
                    strInstanceGUID = "L" & InstanceGUID
                Else
                    strInstanceGUID = "R" & InstanceGUID
                End If
                ' The >= 12 test is checked inside the version 2+ branch, so 12 and above never
                ' reach the older calls.
                If iVersion >= 12 Then
                    'this version resolves issue with array capped at 32000 items
                    arrBrowseList3 = objOPCSystemService.GetBrowseOPCItems3("localhost", strInstanceGUID, OPCServer, ReferencePath)
                Else
                    arrBrowseList3 = objOPCSystemService.GetBrowseOPCItems2("localhost", strInstanceGUID, OPCServer, ReferencePath)
                End If
                ' The Nothing guard covers both newer calls but not the version 1 path.
                If arrBrowseList3 Is Nothing Then
                    Return arrEmptyString
                End If
            End If
            Return arrBrowseList3
        Catch Ex As Exception
            ' A failed lookup or remote call gives the empty array.
            Return arrEmptyString
        End Try
    End Function

    ''' <summary>
    ''' Returns the service's group names under ReferenceGroup.
    ''' </summary>
    <Description("The GetGroupNames Function returns a list of Groups in the specified ReferenceGroup path." & vbCr & _
    "Returns Empty String Array if service is not reachable." & vbCr & _
    "Returns a String Array of Groups in the ReferenceGroup." & vbCr & _
    "ReferenceGroup is a string of the Group path to retrieve the Groups from." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetGroupNames(Optional ByVal ReferenceGroup As String = "", _
                                  Optional ByVal NetworkNode As String = "localhost") As String()
        Dim arrEmptyString(-1) As String
        Dim arrGroupNames() As String
        Dim objOPCSystemService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemService = GetOPCSystemsService(NetworkNode)
            ' The service result is returned without a Nothing check, so a Nothing from the
            ' service reaches the caller as Nothing. Only a failed lookup or call gives the empty
            ' array.
            arrGroupNames = objOPCSystemService.GetGroupNames(ReferenceGroup)
            Return arrGroupNames
        Catch Ex As Exception
            ' Used when the lookup or the remote call throws.
            Return arrEmptyString
        End Try

    End Function

    ''' <summary>
    ''' Three-state result: 1 when the service returns True, 0 when it returns False, -1 when the
    ''' lookup or call throws.
    ''' </summary>
    <Description("The AddGroup Function adds a Group to the existing Tag configuration." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 1 if successful." & vbCr & _
    "Returns 0 if the Group already exists or adding the Group failed." & vbCr & _
    "Group is the name of the Group to add." & vbCr & _
    "ReferenceGroup is a string of the Group path to add the Group to." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function AddGroup(ByVal Group As String, Optional ByVal ReferenceGroup As String = "", _
                             Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The group name and its parent path go to the service in that order.
            If m_objOPCSystems.AddGroup(Group, ReferenceGroup) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' -1 is also the result for a Nothing proxy, because calling AddGroup on Nothing
            ' throws.
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Same three-state mapping as AddGroup, applied to the service's RemoveGroup.
    ''' </summary>
    <Description("The RemoveGroup Function removes a Group from the existing Tag configuration." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 1 if successful." & vbCr & _
    "Returns 0 if the Group does not exist or removing the Group failed." & vbCr & _
    "Group is the name of the Group to remove." & vbCr & _
    "ReferenceGroup is a string of the Group path to remove the Group from." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function RemoveGroup(ByVal Group As String, Optional ByVal ReferenceGroup As String = "", _
                                Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The group and the path are forwarded unchanged. Their meaning is left to the
            ' service.
            If m_objOPCSystems.RemoveGroup(Group, ReferenceGroup) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' Reached for an unreachable service or any remote exception.
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Renames a group in place. The service's True or False becomes 1 or 0, and exceptions become
    ''' -1.
    ''' </summary>
    <Description("The RenameGroup Function renames an existing Group in the Tag configuration." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 1 if successful." & vbCr & _
    "Returns 0 if the Old Group does not exist, the New Group already exists, or renaming the Group failed." & vbCr & _
    "OldGroup is the name of the existing Group to rename." & vbCr & _
    "NewGroup is the name to change the Group to." & vbCr & _
    "ReferenceGroup is a string of the Group path to rename the Group in." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function RenameGroup(ByVal OldGroupName As String, ByVal NewGroupName As String, Optional ByVal ReferenceGroup As String = "", _
                                Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The arguments go in the order old name, new name, path, matching the public
            ' signature.
            If m_objOPCSystems.RenameGroup(OldGroupName, NewGroupName, ReferenceGroup) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' A failed lookup or call maps to -1.
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Returns every alarm group in the tag configuration. Both Nothing and failure become an empty
    ''' array.
    ''' </summary>
    <Description("The GetAllAlarmGroups Function returns a list of Alarm Groups in the current Tag Configuration." & vbCr & _
    "Returns Empty String Array if service is not reachable." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetAllAlarmGroups(Optional ByVal NetworkNode As String = "localhost") As String()
        Dim objOPCSystemsService As OPCSystemsInterface.IOPCSystems
        Dim arrResult() As String
        Dim arrEmptyString(-1) As String

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemsService = GetOPCSystemsService(NetworkNode)
            ' Takes no node-specific argument. The chosen proxy alone decides which service
            ' answers.
            arrResult = objOPCSystemsService.GetAllAlarmGroups()
            ' Normalizes a Nothing reply to the empty array, so callers never need a null check.
            If arrResult Is Nothing Then
                Return arrEmptyString
            Else
                Return arrResult
            End If
        Catch Ex As Exception
            ' The exception path returns the same empty array.
            Return arrEmptyString
        End Try
    End Function

    ''' <summary>
    ''' Returns tag names under ReferenceGroup. Like GetGroupNames, it passes the service result
    ''' through unchecked.
    ''' </summary>
    <Description("The GetTagNames Function returns a list of Tags in the specified ReferenceGroup path." & vbCr & _
   "Returns Empty String Array if service is not reachable." & vbCr & _
   "Returns a String Array of Tags in the ReferenceGroup." & vbCr & _
   "ReferenceGroup is a string of the Group path to retrieve the Tags from." & vbCr & _
   "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetTagNames(Optional ByVal ReferenceGroup As String = "", _
                                 Optional ByVal NetworkNode As String = "localhost") As String()
        Dim arrEmptyString(-1) As String
        Dim arrTagList() As String
        Dim objOPCSystemService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemService = GetOPCSystemsService(NetworkNode)
            ' A Nothing from the service is returned as Nothing. Only exceptions give the empty
            ' array.
            arrTagList = objOPCSystemService.GetTagNames(ReferenceGroup)
            Return arrTagList
        Catch Ex As Exception
            ' Returned when the lookup or the call throws.
            Return arrEmptyString
        End Try

    End Function

    ''' <summary>
    ''' Adds a tag under ReferenceGroup, with the three-state result used by the group functions.
    ''' </summary>
    <Description("The AddTag Function adds a Tag to the existing Tag configuration." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 1 if successful." & vbCr & _
    "Returns 0 if the Tag already exists or adding the Tag failed." & vbCr & _
    "Tag is the name of the Tag to add." & vbCr & _
    "ReferenceGroup is a string of the Group path to add the Tag to." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function AddTag(ByVal Tag As String, Optional ByVal ReferenceGroup As String = "", _
                           Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The service's True or False maps to 1 or 0.
            If m_objOPCSystems.AddTag(Tag, ReferenceGroup) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' -1 when the service can't be reached or the call throws.
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Removes a tag. The service's Boolean maps to 1 or 0, and exceptions map to -1.
    ''' </summary>
    <Description("The RemoveTag Function removes a Tag from the existing Tag configuration." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 1 if successful." & vbCr & _
    "Returns 0 if the Tag does not exist." & vbCr & _
    "Tag is the name of the Tag to remove." & vbCr & _
    "ReferenceGroup is a string of the Group path to remove the Tag from." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function RemoveTag(ByVal Tag As String, Optional ByVal ReferenceGroup As String = "", _
                              Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' Tag name and path are forwarded in that order.
            If m_objOPCSystems.RemoveTag(Tag, ReferenceGroup) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' Reached for a Nothing proxy or a remote error.
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Clears every tag on the chosen node. The service call returns nothing, so success here only
    ''' means no exception was thrown.
    ''' </summary>
    <Description("The DeleteAllTags Function removes all Tags from the existing Tag configuration." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 1 if successful." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function DeleteAllTags(Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' This call's completion is the only success signal available.
            m_objOPCSystems.DeleteAllTags()
            ' With no status from the service, 0 never occurs: the result is either 1 or -1.
            Return 1
        Catch Ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns the parameter type names used as the Parameter argument of the tag value functions.
    ''' </summary>
    <Description("The GetTag_Parameter_Strings Function returns an array of Strings containing all Parameter Types available for each Tag." & vbCr & _
    "Returns Empty String Array if service is not reachable." & vbCr & _
    "Returns a String Array of Parameter Types for all Tags." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetTag_Parameter_Strings(Optional ByVal NetworkNode As String = "localhost") As String()
        Dim arrEmptyString(-1) As String
        Dim arrParamStrings() As String
        Dim objOPCSystemService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemService = GetOPCSystemsService(NetworkNode)
            ' The result is passed through without a Nothing check.
            arrParamStrings = objOPCSystemService.GetTag_Parameter_Strings()
            Return arrParamStrings
        Catch Ex As Exception
            ' The empty array covers a failed lookup or call.
            Return arrEmptyString
        End Try

    End Function

    ''' <summary>
    ''' Calls the service's GetTag_ParameterType_Strings; the public name differs from the service
    ''' name. The order of this list is the order used by GetTag_Parameter_Values.
    ''' </summary>
    <Description("The GetParameter_Property_Strings Function returns an array of Strings containing all property types available for each Parameter." & vbCr & _
    "Returns Empty String Array if service is not reachable." & vbCr & _
    "Returns a String Array of property types for all Parameters." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetParameter_Property_Strings(Optional ByVal NetworkNode As String = "localhost") As String()
        Dim arrEmptyString(-1) As String
        Dim arrParamStrings() As String
        Dim objOPCSystemService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemService = GetOPCSystemsService(NetworkNode)
            ' Public name and service name differ here, so a rename on either side has to be
            ' matched in this line.
            arrParamStrings = objOPCSystemService.GetTag_ParameterType_Strings()
            Return arrParamStrings
        Catch Ex As Exception
            ' Returned when the lookup or the call throws.
            Return arrEmptyString
        End Try

    End Function

    ''' <summary>
    ''' Reads one Tag.Parameter.Property value. Unlike the group value getters, it does no TimeSpan
    ''' or array conversion.
    ''' </summary>
    <Description("The GetTag_Parameter_Value Function returns an object value for the Tag.Parameter.Property specified." & vbCr & _
    "Returns nothing if service is not reachable." & vbCr & _
    "Parameter is a String of the Parameter Type desired of the Tag." & vbCr & _
    "PropertyType is a String of the Property Type desired of the Parameter." & vbCr & _
    "TagName is a String of the Tag desired." & vbCr & _
    "ReferenceGroup is a String of the Group(s) where the Tag is to be contained." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetTag_Parameter_Value(ByVal Parameter As String, ByVal PropertyType As String, _
                                    ByVal TagName As String, Optional ByVal ReferenceGroup As String = "", _
                                    Optional ByVal NetworkNode As String = "localhost") As Object

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The four arguments pass through in the order parameter, property, tag, group.
            Return m_objOPCSystems.GetTag_Parameter_Value(Parameter, PropertyType, TagName, ReferenceGroup)
        Catch Ex As Exception
            ' Nothing is the failure value. If the service itself returns Nothing, the caller
            ' can't tell the two apart.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns all property values of one tag parameter, ordered like
    ''' GetParameter_Property_Strings.
    ''' </summary>
    <Description("The GetTag_Parameter_Values Function returns an array of object values for the Tag.Parameter specified." & vbCr & _
    "The order of the array corresponds with the GetParameter_Property_Strings Function order." & vbCr & _
    "Returns empty array if service is not reachable." & vbCr & _
    "Parameter is a String of the Parameter Type desired of the Tag." & vbCr & _
    "TagName is a String of the Tag desired." & vbCr & _
    "ReferenceGroup is a String of the Group(s) where the Tag is to be contained." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetTag_Parameter_Values(ByVal Parameter As String, ByVal TagName As String, _
                                     Optional ByVal ReferenceGroup As String = "", _
                                    Optional ByVal NetworkNode As String = "localhost") As Object()
        ' Zero-length Object array used for every empty or failure result.
        Dim arrEmptyObject(-1) As Object
        Dim arrResults() As Object
        Dim objOPCSystemService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemService = GetOPCSystemsService(NetworkNode)
            ' The service result is used as is. It is tested for length on the next line.
            arrResults = objOPCSystemService.GetTag_Parameter_Values(Parameter, TagName, ReferenceGroup)
            ' Calling GetLength on a Nothing result throws, and the Catch handles it, so both
            ' Nothing and zero length end as the empty array.
            If arrResults.GetLength(0) > 0 Then
                Return arrResults
            Else
                Return arrEmptyObject
            End If
        Catch Ex As Exception
            ' The exception path, including a Nothing proxy, gives the empty array.
            Return arrEmptyObject
        End Try

    End Function

    ''' <summary>
    ''' Writes one Tag.Parameter.Property value. The service's Boolean maps to 1 or 0, and
    ''' exceptions map to -1.
    ''' </summary>
    <Description("The SetTag_Parameter_Value Function sets an object value for the Tag.Parameter.Property specified." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 1 if the function was successful." & vbCr & _
    "Parameter is a String of the Parameter Type desired of the Tag." & vbCr & _
    "PropertyType is a String of the Property Type desired of the Parameter." & vbCr & _
    "Value is the desired value to set." & vbCr & _
    "TagName is a String of the Tag desired." & vbCr & _
    "ReferenceGroup is a String of the Group(s) where the Tag is to be contained." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function SetTag_Parameter_Value(ByVal Parameter As String, ByVal PropertyType As String, ByVal Value As Object, _
                                   ByVal TagName As String, Optional ByVal ReferenceGroup As String = "", _
                                    Optional ByVal NetworkNode As String = "localhost") As Integer
        Dim objOPCSystemService As OPCSystemsInterface.IOPCSystems
        ' Holds 1 or 0 from the Boolean reply. The -1 case returns directly from the Catch.
        Dim iReturn As Integer

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemService = GetOPCSystemsService(NetworkNode)
            ' All five arguments are forwarded in their public order.
            If objOPCSystemService.SetTag_Parameter_Value(Parameter, PropertyType, Value, TagName, ReferenceGroup) Then
                iReturn = 1
            Else
                iReturn = 0
            End If
            ' Only reached when the remote call returned normally.
            Return iReturn
        Catch Ex As Exception
            ' A failed lookup or call maps to -1.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' An overload chosen by passing arrays: it keeps the singular public name but calls the
    ''' service's plural SetTag_Parameter_Values.
    ''' </summary>
    <Description("The SetTag_Parameter_Values Function sets an object value for the Tag.Parameter.Property specified." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 1 if the function was successful." & vbCr & _
    "Parameters is a String array of the Parameter Types desired of the Tag." & vbCr & _
    "PropertyTypes is a String array of the Property Type desired of the Parameter." & vbCr & _
    "Values is an Object array the desired values to set." & vbCr & _
    "TagName is a String of the Tag desired." & vbCr & _
    "ReferenceGroup is a String of the Group(s) where the Tag is to be contained." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
   Public Function SetTag_Parameter_Value(ByVal Parameters() As String, ByVal PropertyTypes() As String, ByVal Values() As Object, _
                                  ByVal TagName As String, Optional ByVal ReferenceGroup As String = "", _
                                   Optional ByVal NetworkNode As String = "localhost") As Integer
        Dim objOPCSystemService As OPCSystemsInterface.IOPCSystems
        ' Holds 1 or 0. The failure path returns -1 directly.
        Dim iReturn As Integer

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemService = GetOPCSystemsService(NetworkNode)
            ' Parameters, PropertyTypes and Values are meant to line up index by index. No length
            ' check is made here, so any mismatch is left to the service.
            If objOPCSystemService.SetTag_Parameter_Values(Parameters, PropertyTypes, Values, TagName, ReferenceGroup) Then
                iReturn = 1
            Else
                iReturn = 0
            End If
            Return iReturn
        Catch Ex As Exception
            ' An exception from the lookup or the service maps to -1.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Saves the tag configuration through the service's SaveConfiguration. The path is resolved on
    ''' the service's machine, since only the string crosses the channel.
    ''' </summary>
    <Description("The SaveTagConfiguration Subroutine saves the current Tag configuration to the specified file path." & vbCr & _
    "ConfigurationFilePath is the file path to save in reference to the OPC Systems Service." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Sub SaveTagConfiguration(ByVal ConfigurationFilePath As String, _
                                    Optional ByVal NetworkNode As String = "localhost")
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The path is forwarded unchanged. Failures are swallowed, so the caller can't tell
            ' whether the file was written.
            m_objOPCSystems.SaveConfiguration(ConfigurationFilePath)
        Catch Ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads the tag configuration through the service's LoadConfiguration. As with saving, the
    ''' path is read on the service's machine.
    ''' </summary>
    <Description("The LoadTagConfiguration Subroutine saves the current Tag configuration to the specified file path." & vbCr & _
    "ConfigurationFilePath is the file path to load in reference to the OPC Systems Service." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Sub LoadTagConfiguration(ByVal ConfigurationFilePath As String, _
                                    Optional ByVal NetworkNode As String = "localhost")
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' A failed load is not reported. Reading GetTagNames afterwards shows whether anything
            ' changed.
            m_objOPCSystems.LoadConfiguration(ConfigurationFilePath)
        Catch Ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the CSV header row that TagCSVExport rows follow and that TagCSVImport expects as
    ''' its first element.
    ''' </summary>
    <Description("The TagCSVHeaderString Function returns a String of comma seperated heading to be used with the TagCSVExport Function." & vbCr & _
    "Returns Empty String if service is not reachable." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function TagCSVHeaderString(Optional ByVal NetworkNode As String = "localhost") As String
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The header comes from the service and is returned unchanged.
            Dim strHeader As String = m_objOPCSystems.CSVHeaderString()
            Return strHeader
        Catch Ex As Exception
            ' "" on any failure.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns one CSV row per tag, with columns matching TagCSVHeaderString from the same node.
    ''' </summary>
    <Description("The TagCSVExport Function returns an array of comma seperated Strings, each String representing all attributes of a Tag." & vbCr & _
    "This function is to be used in conjuction with the TagCSVHeaderString Function." & vbCr & _
    "Returns Empty Array if service is not reachable." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function TagCSVExport(Optional ByVal NetworkNode As String = "localhost") As String()
        Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems
        Dim arrEmptyString(-1) As String

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            m_objOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The rows come from the service's GetCSVTagStrings.
            Dim arrCSV() As String = m_objOPCSystems.GetCSVTagStrings()
            ' A Nothing reply becomes the empty array.
            If arrCSV Is Nothing Then
                Return arrEmptyString
            Else
                Return arrCSV
            End If
        Catch Ex As Exception
            ' The exception path also returns the empty array.
            Return arrEmptyString
        End Try
    End Function

    ''' <summary>
    ''' Imports tag rows. The first element of CSVStrings must be the header row, and the service
    ''' reports the outcome as text.
    ''' </summary>
    <Description("The TagCSVImport Function is used to import comma seperated strings to the Tag configuration." & vbCr & _
    "Returns a status String describing the success or failure of the import." & vbCr & _
    "Returns Empty String if service is not reachable." & vbCr & _
    "CSVStrings is an array of comma seperated Strings." & vbCr & _
    "The first String in the passed array must be a header String with the unique heading columns that can be obtained with the TagCSVHeaderString Function." & vbCr & _
    "Import all or just a few selected columns, but as a minimum the Tag column must be specified." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function TagCSVImport(ByVal CSVStrings() As String, Optional ByVal NetworkNode As String = "localhost") As String
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' Returns the service's status text exactly as received. "" appears only when the call
            ' failed.
            Dim strHeader As String = m_objOPCSystems.CSVImport(CSVStrings)
            Return strHeader
        Catch Ex As Exception
            ' An empty string is the failure signal here.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Lists groups under ReferenceGroup that hold trend-enabled tags. The service result passes
    ''' through without a Nothing check.
    ''' </summary>
    <Description("The GetTrendPointGroupNames Function returns a list of Groups in the specified ReferenceGroup path that contain Tags that are enabled for trending." & vbCr & _
    "Returns Empty String if service is not reachable." & vbCr & _
    "Returns a String Array of Groups in the ReferenceGroup that have Tags that are enabled for trending." & vbCr & _
    "ReferenceGroup is a string of the Group path to retrieve the Groupss from." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetTrendPointGroupNames(Optional ByVal ReferenceGroup As String = "", Optional ByVal NetworkNode As String = "localhost") As String()
        Dim arrEmptyString(-1) As String
        Dim arrGroupNames() As String
        Dim objOPCSystemService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemService = GetOPCSystemsService(NetworkNode)
            ' A Nothing from the service reaches the caller unchanged.
            arrGroupNames = objOPCSystemService.GetTrendPointGroupNames(ReferenceGroup)
            Return arrGroupNames
        Catch Ex As Exception
            ' The empty array covers a failed lookup or call.
            Return arrEmptyString
        End Try
    End Function

    ''' <summary>
    ''' Lists trend-enabled tags under ReferenceGroup. Both Nothing and failure become an empty
    ''' array.
    ''' </summary>
    <Description("The GetTrendPointTagNames Function returns a list of Tags in the specified ReferenceGroup path that are enabled for trending." & vbCr & _
    "Returns Empty String if service is not reachable." & vbCr & _
    "Returns a String Array of Tags in the ReferenceGroup that are enabled for trending." & vbCr & _
    "ReferenceGroup is a string of the Group path to retrieve the Tags from." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetTrendPointTagNames(Optional ByVal ReferenceGroup As String = "", Optional ByVal NetworkNode As String = "localhost") As String()
        Dim arrEmptyString(-1) As String
        Dim arrTagNames() As String
        Dim objOPCSystemService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemService = GetOPCSystemsService(NetworkNode)
            arrTagNames = objOPCSystemService.GetTrendPointTagNames(ReferenceGroup)
            ' Normalizes a Nothing reply to the empty array.
            If arrTagNames Is Nothing Then
                Return arrEmptyString
            Else
                Return arrTagNames
            End If
        Catch Ex As Exception
            ' The exception path gives the same empty array.
            Return arrEmptyString
        End Try
    End Function

    ''' <summary>
    ''' Lists the trend-enabled parameters of one tag. Both Nothing and failure give an empty array.
    ''' </summary>
    <Description("The GetTrendPointParameterNames Function returns a list of Parameters of a Tag in the specified ReferenceGroup path that is enabled for trending." & vbCr & _
    "Returns Empty String if service is not reachable." & vbCr & _
    "Returns a String Array of Tags in the ReferenceGroup that are enabled for trending." & vbCr & _
    "TagName is a string of the tag name to query." & vbCr & _
    "ReferenceGroup is a string of the Group path to retrieve the Tags from." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetTrendPointParameterNames(ByVal TagName As String, Optional ByVal ReferenceGroup As String = "", Optional ByVal NetworkNode As String = "localhost") As String()
        Dim arrEmptyString(-1) As String
        Dim arrParameterName() As String
        Dim objOPCSystemService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemService = GetOPCSystemsService(NetworkNode)
            ' Tag name and path go to the service in that order.
            arrParameterName = objOPCSystemService.GetTrendPointParameterNames(TagName, ReferenceGroup)
            ' A Nothing reply is replaced by the empty array.
            If arrParameterName Is Nothing Then
                Return arrEmptyString
            Else
                Return arrParameterName
            End If
        Catch Ex As Exception
            ' Returned on any exception.
            Return arrEmptyString
        End Try
    End Function


    ''' <summary>
    ''' Lists field names of a data logging group. Group here names a logging group, not a tag group
    ''' path.
    ''' </summary>
    <Description("The GetHistoryTagNames Function returns a list of Field Names in the Data Logging Group." & vbCr & _
    "Returns Empty String if service is not reachable." & vbCr & _
    "Returns a String Array of Field Names in the Data Logging Group." & vbCr & _
    "Group is a string of the Data Logging Group path to retrieve the Field Names from." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetHistoryTagNames(ByVal Group As String, Optional ByVal NetworkNode As String = "localhost") As String()
        Dim arrEmptyString(-1) As String
        Dim arrTagList() As String
        Dim objOPCSystemService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemService = GetOPCSystemsService(NetworkNode)
            ' The group name is forwarded unchanged to the service's GetHistoryTagNames.
            arrTagList = objOPCSystemService.GetHistoryTagNames(Group)
            ' The early return replaces a Nothing reply with the empty array.
            If arrTagList Is Nothing Then
                Return arrEmptyString
            End If
            Return arrTagList
        Catch Ex As Exception
            ' Returned when the lookup or the call throws.
            Return arrEmptyString
        End Try

    End Function

    ''' <summary>
    ''' Lists data logging groups through the service's GetDBNames. Both Nothing and failure give an
    ''' empty array.
    ''' </summary>
    <Description("The GetDataLoggingNames Function returns a list of the Data Logging Groups." & vbCr & _
   "Returns Empty String Array if service is not reachable." & vbCr & _
   "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetDataLoggingNames(Optional ByVal NetworkNode As String = "localhost") As String()
        Dim arrEmptyString(-1) As String
        Dim arrDBNames() As String
        Dim objOPCSystemsService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemsService = GetOPCSystemsService(NetworkNode)
            ' "DB" is the service's name for data logging.
            arrDBNames = objOPCSystemsService.GetDBNames()
            ' A Nothing reply becomes the empty array.
            If arrDBNames Is Nothing Then
                Return arrEmptyString
            Else
                Return arrDBNames
            End If
        Catch Ex As Exception
            ' The exception path gives the empty array.
            Return arrEmptyString
        End Try
    End Function

    ''' <summary>
    ''' Adds a data logging group through the service's AddDB: 1 on True, 0 on False, -1 on
    ''' exception.
    ''' </summary>
    <Description("The AddDataLoggingGroup Function adds a Data Logging Group to the existing Data Logging configuration." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 1 if successful." & vbCr & _
    "Returns 0 if the Group already exists or adding the Group failed." & vbCr & _
    "Group is the name of the Group to add." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
        Public Function AddDataLoggingGroup(ByVal Group As String, Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The group name is the only argument.
            If m_objOPCSystems.AddDB(Group) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' -1 for an unreachable service or a remote error.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Removes a data logging group through RemoveDB, with the same three-state result.
    ''' </summary>
    <Description("The RemoveDataLoggingGroup Function removes a Data Logging Group from the existing Data Logging configuration." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 1 if successful." & vbCr & _
    "Returns 0 if the Group does not exist or removing the Group failed." & vbCr & _
    "Group is the name of the Group to remove." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
        Public Function RemoveDataLoggingGroup(ByVal Group As String, Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The service's Boolean decides between 1 and 0.
            If m_objOPCSystems.RemoveDB(Group) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' An exception maps to -1.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns the data logging parameter names. Their order is the order of
    ''' GetDataLogging_Parameter_Values.
    ''' </summary>
    <Description("The GetDataLoggingParameterStrings Function returns an array of Strings containing all property types available for each Data Logging Group." & vbCr & _
    "Returns Empty String Array if service is not reachable." & vbCr & _
    "Returns a String Array of property types for all possible Parameters for a Data Logging Group." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
            Public Function GetDataLoggingParameterStrings(Optional ByVal NetworkNode As String = "localhost") As String()
        Dim arrEmptyString(-1) As String
        Dim arrParamStrings() As String
        Dim objOPCSystemService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemService = GetOPCSystemsService(NetworkNode)
            ' Calls the service's GetDB_ParameterType_Strings.
            arrParamStrings = objOPCSystemService.GetDB_ParameterType_Strings()
            ' A Nothing reply becomes the empty array.
            If arrParamStrings Is Nothing Then
                Return arrEmptyString
            Else
                Return arrParamStrings
            End If
        Catch Ex As Exception
            ' Returned on any exception.
            Return arrEmptyString
        End Try
    End Function

    ''' <summary>
    ''' Reads one data logging group parameter and normalizes it: Nothing becomes "", and TimeSpan
    ''' becomes its string form.
    ''' </summary>
    <Description("The GetDataLogging_Parameter_Value Function returns an object value for the Data Logging Group and Parameter specified." & vbCr & _
    "Returns nothing if service is not reachable." & vbCr & _
    "Parameter is a String of the Parameter Type desired of the Data Logging Group." & vbCr & _
    "Group is a String of the Data Logging Group desired." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
   Public Function GetDataLogging_Parameter_Value(ByVal Parameter As String, ByVal Group As String, _
                                   Optional ByVal NetworkNode As String = "localhost") As Object
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The raw value can be of any type. Only the two cases below are changed.
            Dim oValue As Object = m_objOPCSystems.GetDB_Parameter_Value(Parameter, Group)
            ' A missing value becomes "", so Nothing from this function means only that the lookup
            ' or the call failed.
            If oValue Is Nothing = True Then
                oValue = ""
            ElseIf oValue.GetType Is GetType(TimeSpan) Then
                Dim TS As TimeSpan = oValue
                Return TS.ToString()
            End If
            ' Returns either the "" substitute or the untouched value.
            Return oValue
        Catch Ex As Exception
            ' Nothing is the failure result.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads all parameters of a data logging group in parameter string order, converting Nothing
    ''' to "" and TimeSpan to text element by element.
    ''' </summary>
    <Description("The GetDataLogging_Parameter_Values Function returns an array of object values for the Data Logging Group specified." & vbCr & _
    "The order of the array corresponds with the GetDataLoggingParameterStrings Function order." & vbCr & _
    "Returns empty array if service is not reachable." & vbCr & _
    "Group is a String of the Data Logging Group desired." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetDataLogging_Parameter_Values(ByVal Group As String, _
                                    Optional ByVal ReferenceGroup As String = "", _
                                   Optional ByVal NetworkNode As String = "localhost") As Object()
        Dim arrEmptyObject(-1) As Object
        Dim arrResults() As Object
        Dim objOPCSystemService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemService = GetOPCSystemsService(NetworkNode)
            ' Only Group is sent to the service.
            arrResults = objOPCSystemService.GetDB_Parameter_Values(Group)
            'NOTE: TimeSpan values are returned as strings.
            Dim oValue As Object
            ' For Each gives no index, so iLoop tracks the position that each element is written
            ' back to.
            Dim iLoop As Integer = 0
            ' Writing into arrResults while enumerating it is allowed for arrays. A Nothing result
            ' makes For Each throw, and the Catch turns that into the empty array.
            For Each oValue In arrResults
                If oValue Is Nothing = True Then
                    ' A Nothing element becomes "", so every slot in the result holds a value.
                    arrResults(iLoop) = ""
                Else
                    If oValue.GetType Is GetType(TimeSpan) Then
                        Dim TS As TimeSpan = oValue
                        ' For example, a thirty-second interval is stored back as "00:00:30".
                        arrResults(iLoop) = TS.ToString()
                    End If
                End If
                ' Advanced for every element, converted or not, so it stays in step with the
                ' enumeration.
                iLoop += 1
            Next
            ' A zero-length reply is swapped for the local empty array.
            If arrResults.GetLength(0) > 0 Then
                Return arrResults
            Else
                Return arrEmptyObject
            End If
        Catch Ex As Exception
            ' Any exception gives the empty array.
            Return arrEmptyObject
        End Try
    End Function

    ''' <summary>
    ''' Writes one data logging parameter through SetDB_Parameter_Value: 1 on True, 0 on False, -1
    ''' on exception.
    ''' </summary>
    <Description("The SetDataLogging_Parameter_Value Function sets an object value for the Data Logging Group and Parameter specified." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 0 if the Group does not exist or the value did not get set correctly." & vbCr & _
    "Returns 1 if the function was successful." & vbCr & _
    "Parameter is a String of the Parameter Type desired of the Data Logging Group." & vbCr & _
    "Value is the desired value to set." & vbCr & _
    "Group is a String of the Data Logging Group desired." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
        Public Function SetDataLogging_Parameter_Value(ByVal Parameter As String, ByVal Value As Object, _
                                       ByVal Group As String, Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' Arguments go in the order parameter, value, group.
            If m_objOPCSystems.SetDB_Parameter_Value(Parameter, Value, Group) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' A failed lookup or call maps to -1.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Writes several data logging parameters at once. Parameters and Values are paired by index.
    ''' </summary>
    <Description("The SetDataLogging_Parameter_Values Function sets multiple Parameter values for the Data Logging Group specified." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 1 if the function was successful." & vbCr & _
    "Parameters is a String array of the Parameter Types desired of the Data Logging Group." & vbCr & _
    "Values is an Object array the desired values to set." & vbCr & _
    "Group is a String of the Data Logging Group desired." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function SetDataLogging_Parameter_Values(ByVal Parameters() As String, ByVal Values() As Object, _
                                       ByVal Group As String, Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' Both arrays are forwarded unchanged. Any pairing or length check is left to the
            ' service.
            If m_objOPCSystems.SetDB_Parameter_Values(Parameters, Values, Group) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' An exception maps to -1.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Saves the data logging configuration through SaveDBConfiguration, using a path on the
    ''' service's machine.
    ''' </summary>
    <Description("The SaveDataLoggingConfiguration Subroutine saves the current Data Logging configuration to the specified file path." & vbCr & _
    "ConfigurationFilePath is the file path to save in reference to the OPC Systems Service." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Sub SaveDataLoggingConfiguration(ByVal ConfigurationFilePath As String, _
                                    Optional ByVal NetworkNode As String = "localhost")
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' Failures are swallowed, so the caller gets no confirmation that the file was
            ' written.
            m_objOPCSystems.SaveDBConfiguration(ConfigurationFilePath)
        Catch Ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads the data logging configuration through LoadDBConfiguration, using a path resolved on
    ''' the service's machine.
    ''' </summary>
    <Description("The LoadDataLoggingConfiguration Subroutine saves the current Data Logging configuration to the specified file path." & vbCr & _
    "ConfigurationFilePath is the file path to load in reference to the OPC Systems Service." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Sub LoadDataLoggingConfiguration(ByVal ConfigurationFilePath As String, _
                                    Optional ByVal NetworkNode As String = "localhost")
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' A failed load goes unreported. GetDataLoggingNames afterwards shows the resulting
            ' groups.
            m_objOPCSystems.LoadDBConfiguration(ConfigurationFilePath)
        Catch Ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Returns the header row for DataLoggingCSVExport and DataLoggingCSVImport, taken from the
    ''' service's CSVDBHeaderString.
    ''' </summary>
    <Description("The DataLoggingCSVHeaderString Function returns a String of comma seperated heading to be used with the DataLoggingCSVExport Function." & vbCr & _
    "Returns Empty String if service is not reachable." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function DataLoggingCSVHeaderString(Optional ByVal NetworkNode As String = "localhost") As String
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The header is returned as the service builds it.
            Dim strHeader As String = m_objOPCSystems.CSVDBHeaderString()
            Return strHeader
        Catch Ex As Exception
            ' "" on failure.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns one CSV row per data logging group, with columns matching
    ''' DataLoggingCSVHeaderString.
    ''' </summary>
    <Description("The DataLoggingCSVExport Function returns an array of comma seperated Strings, each String representing all attributes of a Data Logging Group." & vbCr & _
    "This function is to be used in conjuction with the DataLoggingCSVHeaderString Function." & vbCr & _
    "Returns Empty Array if service is not reachable." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function DataLoggingCSVExport(Optional ByVal NetworkNode As String = "localhost") As String()
        Dim objOPCSystemsService As OPCSystemsInterface.IOPCSystems
        Dim arrEmptyString(-1) As String

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemsService = GetOPCSystemsService(NetworkNode)
            ' The rows come from the service's GetCSVDBStrings.
            Dim arrCSV() As String = objOPCSystemsService.GetCSVDBStrings()
            ' A Nothing reply becomes the empty array.
            If arrCSV Is Nothing Then
                Return arrEmptyString
            Else
                Return arrCSV
            End If
        Catch Ex As Exception
            ' The exception path returns the empty array.
            Return arrEmptyString
        End Try
    End Function

    ''' <summary>
    ''' Imports data logging rows through CSVImportDBs. The first element must be the header row.
    ''' </summary>
    <Description("The DataLoggingCSVImport Function is used to import comma seperated strings to the Data Logging configuration." & vbCr & _
    "Returns a status String describing the success or failure of the import." & vbCr & _
    "Returns Empty String if service is not reachable." & vbCr & _
    "CSVStrings is an array of comma seperated Strings." & vbCr & _
    "The first String in the passed array must be a header String with the unique heading columns that can be obtained with the DataLoggingCSVHeaderString Function." & vbCr & _
    "Import all or just a few selected columns, but as a minimum the Logging Group Name column must be specified." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function DataLoggingCSVImport(ByVal CSVStrings() As String, Optional ByVal NetworkNode As String = "localhost") As String
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The service's status text is returned unchanged.
            Dim strHeader As String = m_objOPCSystems.CSVImportDBs(CSVStrings)
            Return strHeader
        Catch Ex As Exception
            ' "" signals a failed lookup or call.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Lists alarm logging groups through GetAlarmDBNames. Both Nothing and failure give an empty
    ''' array.
    ''' </summary>
    <Description("The GetAlarmLoggingNames Function returns a list of the Alarm Logging Groups." & vbCr & _
    "Returns Empty String Array if service is not reachable." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetAlarmLoggingNames(Optional ByVal NetworkNode As String = "localhost") As String()
        Dim arrEmptyString(-1) As String
        Dim arrDBNames() As String
        Dim objOPCSystemsService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemsService = GetOPCSystemsService(NetworkNode)
            ' "AlarmDB" is the service's name for alarm logging.
            arrDBNames = objOPCSystemsService.GetAlarmDBNames()
            ' A Nothing reply is replaced by the empty array.
            If arrDBNames Is Nothing Then
                Return arrEmptyString
            Else
                Return arrDBNames
            End If
        Catch Ex As Exception
            ' Returned on any exception.
            Return arrEmptyString
        End Try
    End Function

    ''' <summary>
    ''' Adds an alarm logging group through AddAlarmDB: 1 on True, 0 on False, -1 on exception.
    ''' </summary>
    <Description("The AddAlarmLoggingGroup Function adds an Alarm Logging Group to the existing Alarm Logging configuration." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 1 if successful." & vbCr & _
    "Returns 0 if the Group already exists or adding the Group failed." & vbCr & _
    "Group is the name of the Group to add." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
        Public Function AddAlarmLoggingGroup(ByVal Group As String, Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The group name is the only argument.
            If m_objOPCSystems.AddAlarmDB(Group) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' -1 when the node can't be reached.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Removes an alarm logging group through RemoveAlarmDB, with the same three-state mapping.
    ''' </summary>
    <Description("The RemoveAlarmLoggingGroup Function removes an Alarm Logging Group from the existing Alarm Logging configuration." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 1 if successful." & vbCr & _
    "Returns 0 if the Group does not exist or removing the Group failed." & vbCr & _
    "Group is the name of the Group to remove." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
        Public Function RemoveAlarmLoggingGroup(ByVal Group As String, Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The service's Boolean selects 1 or 0.
            If m_objOPCSystems.RemoveAlarmDB(Group) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' An exception maps to -1.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns the alarm logging parameter names. Their order is the order of
    ''' GetAlarmLogging_Parameter_Values.
    ''' </summary>
    <Description("The GetAlarmLoggingParameterStrings Function returns an array of Strings containing all property types available for each Alarm Logging Group." & vbCr & _
    "Returns Empty String Array if service is not reachable." & vbCr & _
    "Returns a String Array of property types for all possible Parameters for a Data Logging Group." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
        Public Function GetAlarmLoggingParameterStrings(Optional ByVal NetworkNode As String = "localhost") As String()
        Dim arrEmptyString(-1) As String
        Dim arrParamStrings() As String
        Dim objOPCSystemService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemService = GetOPCSystemsService(NetworkNode)
            ' Calls the service's GetAlarmDB_ParameterType_Strings.
            arrParamStrings = objOPCSystemService.GetAlarmDB_ParameterType_Strings()
            ' A Nothing reply becomes the empty array.
            If arrParamStrings Is Nothing Then
                Return arrEmptyString
            Else
                Return arrParamStrings
            End If
        Catch Ex As Exception
            ' Returned on any exception.
            Return arrEmptyString
        End Try
    End Function

    ''' <summary>
    ''' Reads one alarm logging parameter: Nothing becomes "", and a String array is joined with
    ''' semicolons. TimeSpan values are not converted here.
    ''' </summary>
    <Description("The GetAlarmLogging_Parameter_Value Function returns an object value for the Alarm Logging Group and Parameter specified." & vbCr & _
    "Returns nothing if service is not reachable." & vbCr & _
    "Parameter is a String of the Parameter Type desired of the Alarm Logging Group." & vbCr & _
    "Group is a String of the Alarm Logging Group desired." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetAlarmLogging_Parameter_Value(ByVal Parameter As String, ByVal Group As String, _
                                    Optional ByVal NetworkNode As String = "localhost") As Object
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The raw value may be a scalar or a String array.
            Dim oValue As Object = m_objOPCSystems.GetAlarmDB_Parameter_Value(Parameter, Group)
            ' Maps a missing value to "", keeping Nothing as the failure-only result.
            If oValue Is Nothing = True Then
                oValue = ""
            ElseIf oValue.GetType Is GetType(String()) Then
                Dim strValue As String = ""
                For Each strSingleValue As String In oValue
                    ' A separator is added only once something has been gathered, so leading empty
                    ' elements leave no trace: {"", "B"} gives "B", while {"A", "", "C"} gives
                    ' "A;;C".
                    If strValue <> "" Then
                        strValue += ";"
                    End If
                    strValue += strSingleValue
                Next
                ' Returns the joined string instead of the array.
                Return strValue
            End If
            ' Any other type is returned unchanged, or "" for Nothing.
            Return oValue
        Catch Ex As Exception
            ' Nothing means the lookup or the call failed.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads all alarm logging parameters in parameter string order, converting Nothing to "" and
    ''' joining String arrays with semicolons.
    ''' </summary>
    <Description("The GetAlarmLogging_Parameter_Values Function returns an array of object values for the Alarm Logging Group specified." & vbCr & _
    "The order of the array corresponds with the GetAlarmLoggingParameterStrings Function order." & vbCr & _
    "Returns empty array if service is not reachable." & vbCr & _
    "Group is a String of the Alarm Logging Group desired." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetAlarmLogging_Parameter_Values(ByVal Group As String, _
                                    Optional ByVal ReferenceGroup As String = "", _
                                   Optional ByVal NetworkNode As String = "localhost") As Object()
        Dim arrEmptyObject(-1) As Object
        Dim arrResults() As Object
        Dim objOPCSystemService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemService = GetOPCSystemsService(NetworkNode)
            ' Only Group is sent to the service.
            arrResults = objOPCSystemService.GetAlarmDB_Parameter_Values(Group)
            Dim oValue As Object
            ' Tracks the current index, because For Each provides none.
            Dim iLoop As Integer = 0
            ' A Nothing reply makes this loop throw, and the Catch turns that into the empty
            ' array.
            For Each oValue In arrResults
                If oValue Is Nothing = True Then
                    ' Nothing elements become "", so every slot holds a value.
                    arrResults(iLoop) = ""
                Else
                    ' Only String arrays are flattened. Other element types stay unchanged.
                    If oValue.GetType Is GetType(String()) Then
                        Dim strValue As String = ""
                        For Each strSingleValue As String In oValue
                            If strValue <> "" Then
                                strValue += ";"
                            End If
                            strValue += strSingleValue
                        Next
                        ' The joined text replaces the array in place. For example, {"X", "Y"}
                        ' becomes "X;Y".
                        arrResults(iLoop) = strValue
                    End If
                End If
                ' Incremented for every element, so writes stay aligned with the enumeration.
                iLoop += 1
            Next
            ' A zero-length reply is replaced by the local empty array.
            If arrResults.GetLength(0) > 0 Then
                Return arrResults
            Else
                Return arrEmptyObject
            End If
        Catch Ex As Exception
            ' Any exception gives the empty array.
            Return arrEmptyObject
        End Try

    End Function

    ''' <summary>
    ''' Writes one alarm logging parameter through SetAlarmDB_Parameter_Value: 1, 0 or -1.
    ''' </summary>
    <Description("The SetAlarmLogging_Parameter_Value Function sets an object value for the Alarm Logging Group and Parameter specified." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 0 if the Group does not exist or the value did not get set correctly." & vbCr & _
    "Returns 1 if the function was successful." & vbCr & _
    "Parameter is a String of the Parameter Type desired of the Alarm Logging Group." & vbCr & _
    "Value is the desired value to set." & vbCr & _
    "Group is a String of the Data Logging Group desired." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function SetAlarmLogging_Parameter_Value(ByVal Parameter As String, ByVal Value As Object, _
                                       ByVal Group As String, Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' Arguments go in the order parameter, value, group.
            If m_objOPCSystems.SetAlarmDB_Parameter_Value(Parameter, Value, Group) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' A failed lookup or call maps to -1.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Writes several alarm logging parameters. Parameters and Values are paired by index.
    ''' </summary>
    <Description("The SetAlarmLogging_Parameter_Values Function sets multiple Parameter values for the Alarm Logging Group specified." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 1 if the function was successful." & vbCr & _
    "Parameters is a String array of the Parameter Types desired of the Alarm Logging Group." & vbCr & _
    "Values is an Object array the desired values to set." & vbCr & _
    "Group is a String of the Data Logging Group desired." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function SetAlarmLogging_Parameter_Values(ByVal Parameters() As String, ByVal Values() As Object, _
                                       ByVal Group As String, Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' Both arrays are forwarded unchanged.
            If m_objOPCSystems.SetAlarmDB_Parameter_Values(Parameters, Values, Group) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' An exception maps to -1.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Saves the alarm logging configuration through SaveAlarmDBConfiguration, using a path on the
    ''' service's machine.
    ''' </summary>
    <Description("The SaveAlarmLoggingConfiguration Subroutine saves the current Alarm Logging configuration to the specified file path." & vbCr & _
    "ConfigurationFilePath is the file path to save in reference to the OPC Systems Service." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Sub SaveAlarmLoggingConfiguration(ByVal ConfigurationFilePath As String, _
                                    Optional ByVal NetworkNode As String = "localhost")
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' Failures are not reported to the caller.
            m_objOPCSystems.SaveAlarmDBConfiguration(ConfigurationFilePath)
        Catch Ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads the alarm logging configuration through LoadAlarmDBConfiguration.
    ''' </summary>
    <Description("The LoadAlarmLoggingConfiguration Subroutine saves the current Alarm Logging configuration to the specified file path." & vbCr & _
    "ConfigurationFilePath is the file path to load in reference to the OPC Systems Service." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Sub LoadAlarmLoggingConfiguration(ByVal ConfigurationFilePath As String, _
                                    Optional ByVal NetworkNode As String = "localhost")
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' A failed load is swallowed. GetAlarmLoggingNames afterwards shows the current
            ' groups.
            m_objOPCSystems.LoadAlarmDBConfiguration(ConfigurationFilePath)
        Catch Ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Returns the alarm logging CSV header from CSVAlarmDBHeaderString. This is the layout
    ''' AlarmLoggingCSVExport rows follow.
    ''' </summary>
    <Description("The AlarmLoggingCSVHeaderString Function returns a String of comma seperated heading to be used with the AlarmLoggingCSVExport Function." & vbCr & _
    "Returns Empty String if service is not reachable." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function AlarmLoggingCSVHeaderString(Optional ByVal NetworkNode As String = "localhost") As String
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' Passed through unchanged.
            Dim strHeader As String = m_objOPCSystems.CSVAlarmDBHeaderString()
            Return strHeader
        Catch Ex As Exception
            ' "" on failure.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns one CSV row per alarm logging group from GetCSVAlarmDBStrings.
    ''' </summary>
    <Description("The AlarmLoggingCSVExport Function returns an array of comma seperated Strings, each String representing all attributes of a Alarm Logging Group." & vbCr & _
    "This function is to be used in conjuction with the AlarmLoggingCSVHeaderString Function." & vbCr & _
    "Returns Empty Array if service is not reachable." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
        Public Function AlarmLoggingCSVExport(Optional ByVal NetworkNode As String = "localhost") As String()
        Dim arrEmptyString(-1) As String
        Dim objOPCSystemsService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemsService = GetOPCSystemsService(NetworkNode)
            ' Fetched in a single remote call.
            Dim arrCSV() As String = objOPCSystemsService.GetCSVAlarmDBStrings()
            ' A Nothing reply becomes the empty array.
            If arrCSV Is Nothing Then
                Return arrEmptyString
            Else
                Return arrCSV
            End If
        Catch Ex As Exception
            ' The exception path returns the empty array.
            Return arrEmptyString
        End Try
    End Function

    ''' <summary>
    ''' Imports alarm logging rows through CSVImportAlarmDBs. Its header row comes first, laid out
    ''' like AlarmLoggingCSVHeaderString.
    ''' </summary>
    <Description("The AlarmLoggingCSVImport Function is used to import comma seperated strings to the Alarm Logging configuration." & vbCr & _
   "Returns a status String describing the success or failure of the import." & vbCr & _
   "Returns Empty String if service is not reachable." & vbCr & _
   "CSVStrings is an array of comma seperated Strings." & vbCr & _
   "The first String in the passed array must be a header String with the unique heading columns that can be obtained with the DataLoggingCSVHeaderString Function." & vbCr & _
   "Import all or just a few selected columns, but as a minimum the Logging Group Name column must be specified." & vbCr & _
   "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
        Public Function AlarmLoggingCSVImport(ByVal CSVStrings() As String, Optional ByVal NetworkNode As String = "localhost") As String
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The service's status text is returned as is.
            Dim strHeader As String = m_objOPCSystems.CSVImportAlarmDBs(CSVStrings)
            Return strHeader
        Catch Ex As Exception
            ' "" means the lookup or the call failed.
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Lists alarm notification groups through GetAlarmNotificationNames. Both Nothing and failure
    ''' give an empty array.
    ''' </summary>
    <Description("The GetAlarmNotifcationNames Function returns a list of the Alarm Notification Groups." & vbCr & _
    "Returns Empty String Array if service is not reachable." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetAlarmNotifcationNames(Optional ByVal NetworkNode As String = "localhost") As String()
        Dim arrEmptyString(-1) As String
        Dim arrNotificationNames() As String
        Dim objOPCSystemsService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemsService = GetOPCSystemsService(NetworkNode)
            ' The service method name is spelled differently from this public function, so search
            ' for both when renaming.
            arrNotificationNames = objOPCSystemsService.GetAlarmNotificationNames()
            ' A Nothing reply is replaced by the empty array.
            If arrNotificationNames Is Nothing Then
                Return arrEmptyString
            Else
                Return arrNotificationNames
            End If
        Catch Ex As Exception
            ' Returned on any exception.
            Return arrEmptyString
        End Try
    End Function

    ''' <summary>
    ''' Adds an alarm notification group through AddAlarmNotification: 1 on True, 0 on False, -1 on
    ''' exception.
    ''' </summary>
    <Description("The AddAlarmNotificationGroup Function adds an Alarm Notification Group to the existing Alarm Logging configuration." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 1 if successful." & vbCr & _
    "Returns 0 if the Group already exists or adding the Group failed." & vbCr & _
    "Group is the name of the Group to add." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
        Public Function AddAlarmNotificationGroup(ByVal Group As String, Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The group name is the only argument.
            If m_objOPCSystems.AddAlarmNotification(Group) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' -1 for an unreachable node or a remote error.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Removes an alarm notification group through RemoveAlarmNotification, with the same
    ''' three-state result.
    ''' </summary>
    <Description("The RemoveAlarmNotificationGroup Function removes an Alarm Notification Group from the existing Alarm Logging configuration." & vbCr & _
   "Returns -1 if service is not reachable." & vbCr & _
   "Returns 1 if successful." & vbCr & _
   "Returns 0 if the Group does not exist or removing the Group failed." & vbCr & _
   "Group is the name of the Group to remove." & vbCr & _
   "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
        Public Function RemoveAlarmNotificationGroup(ByVal Group As String, Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The service's Boolean selects 1 or 0.
            If m_objOPCSystems.RemoveAlarmNotification(Group) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' An exception maps to -1.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns the alarm notification parameter names. Their order is the order of
    ''' GetAlarmNotification_Parameter_Values.
    ''' </summary>
    <Description("The GetAlarmNotificationParameterStrings Function returns an array of Strings containing all property types available for each Alarm Notification Group." & vbCr & _
    "Returns Empty String Array if service is not reachable." & vbCr & _
    "Returns a String Array of property types for all possible Parameters for a Data Logging Group." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetAlarmNotificationParameterStrings(Optional ByVal NetworkNode As String = "localhost") As String()
        Dim arrEmptyString(-1) As String
        Dim arrParamStrings() As String
        Dim objOPCSystemService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemService = GetOPCSystemsService(NetworkNode)
            ' Calls the service's GetAlarmNotification_ParameterType_Strings.
            arrParamStrings = objOPCSystemService.GetAlarmNotification_ParameterType_Strings()
            ' A Nothing reply becomes the empty array.
            If arrParamStrings Is Nothing Then
                Return arrEmptyString
            Else
                Return arrParamStrings
            End If
        Catch Ex As Exception
            ' Returned on any exception.
            Return arrEmptyString
        End Try
    End Function

    ''' <summary>
    ''' Reads one alarm notification parameter, converting Nothing to "" and joining String arrays
    ''' with semicolons, as the alarm logging getter does.
    ''' </summary>
    <Description("The GetAlarmNotification_Parameter_Value Function returns an object value for the Alarm Notification Group and Parameter specified." & vbCr & _
    "Returns nothing if service is not reachable." & vbCr & _
    "Parameter is a String of the Parameter Type desired of the Alarm Logging Group." & vbCr & _
    "Group is a String of the Alarm Notification Group desired." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetAlarmNotification_Parameter_Value(ByVal Parameter As String, ByVal Group As String, _
                                    Optional ByVal NetworkNode As String = "localhost") As Object
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The raw value may be a scalar or a String array.
            Dim oValue As Object = m_objOPCSystems.GetAlarmNotification_Parameter_Value(Parameter, Group)
            ' A missing value becomes "", so Nothing is returned only on failure.
            If oValue Is Nothing = True Then
                oValue = ""
            ElseIf oValue.GetType Is GetType(String()) Then
                Dim strValue As String = ""
                For Each strSingleValue As String In oValue
                    ' The separator is skipped while the gathered text is still empty, so {"",
                    ' "B"} yields "B".
                    If strValue <> "" Then
                        strValue += ";"
                    End If
                    strValue += strSingleValue
                Next
                ' Returns the joined text in place of the array.
                Return strValue
            End If
            ' Other types pass through unchanged.
            Return oValue
        Catch Ex As Exception
            ' Nothing signals a failed lookup or call.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads all alarm notification parameters, applying the same Nothing and String array
    ''' conversions element by element.
    ''' </summary>
    <Description("The GetAlarmNotification_Parameter_Values Function returns an array of object values for the Alarm Notification Group specified." & vbCr & _
    "The order of the array corresponds with the GetAlarmNotificationParameterStrings Function order." & vbCr & _
    "Returns empty array if service is not reachable." & vbCr & _
    "Group is a String of the Alarm Notification Group desired." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetAlarmNotification_Parameter_Values(ByVal Group As String, _
                                    Optional ByVal ReferenceGroup As String = "", _
                                   Optional ByVal NetworkNode As String = "localhost") As Object()
        Dim arrEmptyObject(-1) As Object
        Dim arrResults() As Object
        Dim objOPCSystemService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemService = GetOPCSystemsService(NetworkNode)
            ' Only Group is sent to the service.
            arrResults = objOPCSystemService.GetAlarmNotification_Parameter_Values(Group)
            Dim oValue As Object
            ' The index for write-back, because For Each supplies none.
            Dim iLoop As Integer = 0
            ' A Nothing reply throws here, and the Catch maps that to the empty array.
            For Each oValue In arrResults
                If oValue Is Nothing = True Then
                    ' Nothing elements become "".
                    arrResults(iLoop) = ""
                Else
                    ' Only String array elements are joined. Others stay as they are.
                    If oValue.GetType Is GetType(String()) Then
                        Dim strValue As String = ""
                        For Each strSingleValue As String In oValue
                            If strValue <> "" Then
                                strValue += ";"
                            End If
                            strValue += strSingleValue
                        Next
                        ' The joined text replaces that element.
                        arrResults(iLoop) = strValue
                    End If
                End If
                ' Kept in step with every pass of the loop.
                iLoop += 1
            Next
            ' A zero-length reply becomes the local empty array.
            If arrResults.GetLength(0) > 0 Then
                Return arrResults
            Else
                Return arrEmptyObject
            End If
        Catch Ex As Exception
            ' Any exception gives the empty array.
            Return arrEmptyObject
        End Try
    End Function

    ''' <summary>
    ''' Writes one alarm notification parameter through SetAlarmNotification_Parameter_Value: 1, 0
    ''' or -1.
    ''' </summary>
    <Description("The SetAlarmNotification_Parameter_Value Function sets an object value for the Alarm Notification Group and Parameter specified." & vbCr & _
   "Returns -1 if service is not reachable." & vbCr & _
   "Returns 0 if the Group does not exist or the value did not get set correctly." & vbCr & _
   "Returns 1 if the function was successful." & vbCr & _
   "Parameter is a String of the Parameter Type desired of the Alarm Notification Group." & vbCr & _
   "Value is the desired value to set." & vbCr & _
   "Group is a String of the Alarm Notification Group desired." & vbCr & _
   "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
        Public Function SetAlarmNotification_Parameter_Value(ByVal Parameter As String, ByVal Value As Object, _
                                           ByVal Group As String, Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' Arguments go in the order parameter, value, group.
            If m_objOPCSystems.SetAlarmNotification_Parameter_Value(Parameter, Value, Group) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' A failed lookup or call maps to -1.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Writes several alarm notification parameters. Parameters and Values are paired by index.
    ''' </summary>
    <Description("The SetAlarmNotification_Parameter_Values Function sets multiple Parameter values for the Alarm Notification Group specified." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 1 if the function was successful." & vbCr & _
    "Parameters is a String array of the Parameter Types desired of the Alarm Notificaiton Group." & vbCr & _
    "Values is an Object array the desired values to set." & vbCr & _
    "Group is a String of the Alarm Notification Group desired." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
        Public Function SetAlarmNotification_Parameter_Values(ByVal Parameters() As String, ByVal Values() As Object, _
                                           ByVal Group As String, Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' Both arrays are forwarded unchanged.
            If m_objOPCSystems.SetAlarmNotification_Parameter_Values(Parameters, Values, Group) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' An exception maps to -1.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Saves the alarm notification configuration, using a path on the service's machine.
    ''' </summary>
    <Description("The SaveAlarmNotificationConfiguration Subroutine saves the current Alarm Notification configuration to the specified file path." & vbCr & _
    "ConfigurationFilePath is the file path to save in reference to the OPC Systems Service." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Sub SaveAlarmNotificationConfiguration(ByVal ConfigurationFilePath As String, _
                                    Optional ByVal NetworkNode As String = "localhost")
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' Failures are swallowed without any signal to the caller.
            m_objOPCSystems.SaveAlarmNotificationConfiguration(ConfigurationFilePath)
        Catch Ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads the alarm notification configuration from a path on the service's machine.
    ''' </summary>
    <Description("The LoadAlarmNotificationConfiguration Subroutine saves the current Alarm Notification configuration to the specified file path." & vbCr & _
    "ConfigurationFilePath is the file path to load in reference to the OPC Systems Service." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Sub LoadAlarmNotificationConfiguration(ByVal ConfigurationFilePath As String, _
                                    Optional ByVal NetworkNode As String = "localhost")
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' A failed load is not reported. GetAlarmNotifcationNames shows the result.
            m_objOPCSystems.LoadAlarmNotificationConfiguration(ConfigurationFilePath)
        Catch Ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Returns the alarm notification CSV header from CSVAlarmNotificationHeaderString.
    ''' </summary>
    <Description("The AlarmNotificationCSVHeaderString Function returns a String of comma seperated heading to be used with the AlarmNotificationCSVExport Function." & vbCr & _
    "Returns Empty String if service is not reachable." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function AlarmNotificationCSVHeaderString(Optional ByVal NetworkNode As String = "localhost") As String
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' Passed through unchanged.
            Dim strHeader As String = m_objOPCSystems.CSVAlarmNotificationHeaderString()
            Return strHeader
        Catch Ex As Exception
            ' "" on failure.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns one CSV row per alarm notification group from GetCSVAlarmNotificationStrings.
    ''' </summary>
    <Description("The AlarmNotificationCSVExport Function returns an array of comma seperated Strings, each String representing all attributes of a Alarm Notification Group." & vbCr & _
    "This function is to be used in conjuction with the AlarmNotificationCSVHeaderString Function." & vbCr & _
    "Returns Empty Array if service is not reachable." & vbCr & _
   "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function AlarmNotificationCSVExport(Optional ByVal NetworkNode As String = "localhost") As String()
        Dim arrEmptyString(-1) As String
        Dim objOPCSystemsService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemsService = GetOPCSystemsService(NetworkNode)
            ' Fetched in one remote call.
            Dim arrCSV() As String = objOPCSystemsService.GetCSVAlarmNotificationStrings()
            ' A Nothing reply becomes the empty array.
            If arrCSV Is Nothing Then
                Return arrEmptyString
            Else
                Return arrCSV
            End If
        Catch Ex As Exception
            ' The exception path returns the empty array.
            Return arrEmptyString
        End Try
    End Function

    ''' <summary>
    ''' Imports alarm notification rows through CSVImportAlarmNotifications. The header row comes
    ''' first.
    ''' </summary>
    <Description("The AlarmNotificationCSVImport Function is used to import comma seperated strings to the Alarm Notification configuration." & vbCr & _
    "Returns a status String describing the success or failure of the import." & vbCr & _
    "Returns Empty String if service is not reachable." & vbCr & _
    "CSVStrings is an array of comma seperated Strings." & vbCr & _
    "The first String in the passed array must be a header String with the unique heading columns that can be obtained with the AlarmNotificationCSVHeaderString Function." & vbCr & _
    "Import all or just a few selected columns, but as a minimum the Notification Group Name column must be specified." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function AlarmNotificationCSVImport(ByVal CSVStrings() As String, Optional ByVal NetworkNode As String = "localhost") As String
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The service's status text is returned unchanged.
            Dim strHeader As String = m_objOPCSystems.CSVImportAlarmNotifications(CSVStrings)
            Return strHeader
        Catch Ex As Exception
            ' "" marks a failed lookup or call.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Lists recipe groups through GetRecipeNames. Both Nothing and failure give an empty array.
    ''' </summary>
    <Description("The GetRecipeNames Function returns a list of the Recipe Groups." & vbCr & _
    "Returns Empty String Array if service is not reachable." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetRecipeNames(Optional ByVal NetworkNode As String = "localhost") As String()
        Dim arrEmptyString(-1) As String
        Dim arrRecipeNames() As String
        Dim objOPCSystemsService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemsService = GetOPCSystemsService(NetworkNode)
            ' One remote call, with no arguments.
            arrRecipeNames = objOPCSystemsService.GetRecipeNames()
            ' A Nothing reply is replaced by the empty array.
            If arrRecipeNames Is Nothing Then
                Return arrEmptyString
            Else
                Return arrRecipeNames
            End If
        Catch Ex As Exception
            ' Returned on any exception.
            Return arrEmptyString
        End Try
    End Function

    ''' <summary>
    ''' Adds a recipe group through AddRecipe: 1 on True, 0 on False, -1 on exception.
    ''' </summary>
    <Description("The AddRecipeGroup Function adds a Recipe Group to the existing Recipe configuration." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 1 if successful." & vbCr & _
    "Returns 0 if the Group already exists or adding the Group failed." & vbCr & _
    "Group is the name of the Group to add." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
        Public Function AddRecipeGroup(ByVal Group As String, Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The group name is the only argument.
            If m_objOPCSystems.AddRecipe(Group) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' -1 when the node can't be reached.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Removes a recipe group through RemoveRecipe, with the same three-state mapping.
    ''' </summary>
    <Description("The RemoveRecipeGroup Function removes a Recipe Group from the existing Recipe configuration." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 1 if successful." & vbCr & _
    "Returns 0 if the Group does not exist or removing the Group failed." & vbCr & _
    "Group is the name of the Group to remove." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
        Public Function RemoveRecipeGroup(ByVal Group As String, Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The service's Boolean selects 1 or 0.
            If m_objOPCSystems.RemoveRecipe(Group) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' An exception maps to -1.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns the recipe parameter names. Their order is the order of GetRecipe_Parameter_Values.
    ''' </summary>
    <Description("The GetRecipeParameterStrings Function returns an array of Strings containing all property types available for each Recipe Group." & vbCr & _
    "Returns Empty String Array if service is not reachable." & vbCr & _
    "Returns a String Array of property types for all possible Parameters for a Recipe Group." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
            Public Function GetRecipeParameterStrings(Optional ByVal NetworkNode As String = "localhost") As String()
        Dim arrEmptyString(-1) As String
        Dim arrParamStrings() As String
        Dim objOPCSystemService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemService = GetOPCSystemsService(NetworkNode)
            ' Calls the service's GetRecipe_ParameterType_Strings.
            arrParamStrings = objOPCSystemService.GetRecipe_ParameterType_Strings()
            ' A Nothing reply becomes the empty array.
            If arrParamStrings Is Nothing Then
                Return arrEmptyString
            Else
                Return arrParamStrings
            End If
        Catch Ex As Exception
            ' Returned on any exception.
            Return arrEmptyString
        End Try
    End Function

    ''' <summary>
    ''' Reads one recipe parameter, converting Nothing to "" and TimeSpan to its string form, as the
    ''' data logging getter does.
    ''' </summary>
    <Description("The GetRecipe_Parameter_Value Function returns an object value for the Recipe Group and Parameter specified." & vbCr & _
    "Returns nothing if service is not reachable." & vbCr & _
    "Parameter is a String of the Parameter Type desired of the Recipe Group." & vbCr & _
    "Group is a String of the Recipe Group desired." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetRecipe_Parameter_Value(ByVal Parameter As String, ByVal Group As String, _
                                   Optional ByVal NetworkNode As String = "localhost") As Object
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The raw value can be of any type. Only Nothing and TimeSpan are changed.
            Dim oValue As Object = m_objOPCSystems.GetRecipe_Parameter_Value(Parameter, Group)
            ' A missing value becomes "", so Nothing is returned only on failure.
            If oValue Is Nothing = True Then
                oValue = ""
            ElseIf oValue.GetType Is GetType(TimeSpan) Then
                Dim TS As TimeSpan = oValue
                Return TS.ToString()
            End If
            ' Other types pass through unchanged.
            Return oValue
        Catch Ex As Exception
            ' Nothing signals a failed lookup or call.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads all recipe parameters in parameter string order. It has no ReferenceGroup argument,
    ''' unlike the other group value getters.
    ''' </summary>
    <Description("The GetRecipe_Parameter_Values Function returns an array of object values for the Recipe Group specified." & vbCr & _
    "The order of the array corresponds with the GetRecipeParameterStrings Function order." & vbCr & _
    "Returns empty array if service is not reachable." & vbCr & _
    "Group is a String of the Recipe Group desired." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetRecipe_Parameter_Values(ByVal Group As String, Optional ByVal NetworkNode As String = "localhost") As Object()
        Dim arrEmptyObject(-1) As Object
        Dim arrResults() As Object
        Dim objOPCSystemService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemService = GetOPCSystemsService(NetworkNode)
            ' Only Group is sent to the service.
            arrResults = objOPCSystemService.GetRecipe_Parameter_Values(Group)
            'NOTE: TimeSpan values are returned as strings.
            Dim oValue As Object
            ' The write-back index, because For Each supplies none.
            Dim iLoop As Integer = 0
            ' A Nothing reply throws here, and the Catch maps that to the empty array.
            For Each oValue In arrResults
                If oValue Is Nothing = True Then
                    ' Nothing elements become "".
                    arrResults(iLoop) = ""
                Else
                    If oValue.GetType Is GetType(TimeSpan) Then
                        Dim TS As TimeSpan = oValue
                        ' TimeSpan elements are replaced by their text, for example "01:00:00" for
                        ' one hour.
                        arrResults(iLoop) = TS.ToString()
                    End If
                End If
                ' Incremented for every element, so the writes stay aligned.
                iLoop += 1
            Next
            ' A zero-length reply becomes the local empty array.
            If arrResults.GetLength(0) > 0 Then
                Return arrResults
            Else
                Return arrEmptyObject
            End If
        Catch Ex As Exception
            ' Any exception gives the empty array.
            Return arrEmptyObject
        End Try
    End Function

    ''' <summary>
    ''' Writes one recipe parameter through SetRecipe_Parameter_Value: 1, 0 or -1.
    ''' </summary>
    <Description("The SetRecipe_Parameter_Value Function sets an object value for the Recipe Group and Parameter specified." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 0 if the Group does not exist or the value did not get set correctly." & vbCr & _
    "Returns 1 if the function was successful." & vbCr & _
    "Parameter is a String of the Parameter Type desired of the Recipe Group." & vbCr & _
    "Value is the desired value to set." & vbCr & _
    "Group is a String of the Recipe Group desired." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
        Public Function SetRecipe_Parameter_Value(ByVal Parameter As String, ByVal Value As Object, _
                                       ByVal Group As String, Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' Arguments go in the order parameter, value, group.
            If m_objOPCSystems.SetRecipe_Parameter_Value(Parameter, Value, Group) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' A failed lookup or call maps to -1.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Writes several recipe parameters. Parameters and Values are paired by index.
    ''' </summary>
    <Description("The SetRecipe_Parameter_Values Function sets multiple Parameter values for the Recipe Group specified." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 1 if the function was successful." & vbCr & _
    "Parameters is a String array of the Parameter Types desired of the Recipe Group." & vbCr & _
    "Values is an Object array the desired values to set." & vbCr & _
    "Group is a String of the Recipe Group desired." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function SetRecipe_Parameter_Values(ByVal Parameters() As String, ByVal Values() As Object, _
                                       ByVal Group As String, Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' Both arrays are forwarded unchanged.
            If m_objOPCSystems.SetRecipe_Parameter_Values(Parameters, Values, Group) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' An exception maps to -1.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Saves the recipe configuration, using a path on the service's machine.
    ''' </summary>
    <Description("The SaveRecipeConfiguration Subroutine saves the current Recipe configuration to the specified file path." & vbCr & _
    "ConfigurationFilePath is the file path to save in reference to the OPC Systems Service." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Sub SaveRecipeConfiguration(ByVal ConfigurationFilePath As String, _
                                    Optional ByVal NetworkNode As String = "localhost")
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' Failures are not reported.
            m_objOPCSystems.SaveRecipeConfiguration(ConfigurationFilePath)
        Catch Ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads the recipe configuration from a path on the service's machine.
    ''' </summary>
    <Description("The LoadRecipeConfiguration Subroutine saves the current Recipe configuration to the specified file path." & vbCr & _
    "ConfigurationFilePath is the file path to load in reference to the OPC Systems Service." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Sub LoadRecipeConfiguration(ByVal ConfigurationFilePath As String, _
                                    Optional ByVal NetworkNode As String = "localhost")
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' A failed load is swallowed. GetRecipeNames shows the result.
            m_objOPCSystems.LoadRecipeConfiguration(ConfigurationFilePath)
        Catch Ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Returns the recipe CSV header from CSVRecipeHeaderString.
    ''' </summary>
    <Description("The RecipeCSVHeaderString Function returns a String of comma seperated heading to be used with the RecipeCSVExport Function." & vbCr & _
    "Returns Empty String if service is not reachable." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function RecipeCSVHeaderString(Optional ByVal NetworkNode As String = "localhost") As String
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' Passed through unchanged.
            Dim strHeader As String = m_objOPCSystems.CSVRecipeHeaderString()
            Return strHeader
        Catch Ex As Exception
            ' "" on failure.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns one CSV row per recipe group from GetCSVRecipeStrings.
    ''' </summary>
    <Description("The RecipeCSVExport Function returns an array of comma seperated Strings, each String representing all attributes of a Recipe Group." & vbCr & _
    "This function is to be used in conjuction with the RecipeCSVHeaderString Function." & vbCr & _
    "Returns Empty Array if service is not reachable." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function RecipeCSVExport(Optional ByVal NetworkNode As String = "localhost") As String()
        Dim objOPCSystemsService As OPCSystemsInterface.IOPCSystems
        Dim arrEmptyString(-1) As String

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemsService = GetOPCSystemsService(NetworkNode)
            ' Fetched in one remote call.
            Dim arrCSV() As String = objOPCSystemsService.GetCSVRecipeStrings()
            ' A Nothing reply becomes the empty array.
            If arrCSV Is Nothing Then
                Return arrEmptyString
            Else
                Return arrCSV
            End If
        Catch Ex As Exception
            ' The exception path returns the empty array.
            Return arrEmptyString
        End Try
    End Function

    ''' <summary>
    ''' Imports recipe rows through CSVImportRecipes. The header row comes first.
    ''' </summary>
    <Description("The RecipeCSVImport Function is used to import comma seperated strings to the Recipe configuration." & vbCr & _
    "Returns a status String describing the success or failure of the import." & vbCr & _
    "Returns Empty String if service is not reachable." & vbCr & _
    "CSVStrings is an array of comma seperated Strings." & vbCr & _
    "The first String in the passed array must be a header String with the unique heading columns that can be obtained with the RecipeCSVHeaderString Function." & vbCr & _
    "Import all or just a few selected columns, but as a minimum the Logging Group Name column must be specified." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function RecipeCSVImport(ByVal CSVStrings() As String, Optional ByVal NetworkNode As String = "localhost") As String
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The service's status text is returned as is.
            Dim strHeader As String = m_objOPCSystems.CSVImportRecipes(CSVStrings)
            Return strHeader
        Catch Ex As Exception
            ' "" marks a failed lookup or call.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Lists report groups through GetReportNames. Both Nothing and failure give an empty array.
    ''' </summary>
    <Description("The GetReportNames Function returns a list of the Report Groups." & vbCr & _
    "Returns Empty String Array if service is not reachable." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetReportNames(Optional ByVal NetworkNode As String = "localhost") As String()
        Dim arrEmptyString(-1) As String
        Dim arrReportNames() As String
        Dim objOPCSystemsService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemsService = GetOPCSystemsService(NetworkNode)
            ' One remote call, with no arguments.
            arrReportNames = objOPCSystemsService.GetReportNames()
            ' A Nothing reply is replaced by the empty array.
            If arrReportNames Is Nothing Then
                Return arrEmptyString
            Else
                Return arrReportNames
            End If
        Catch Ex As Exception
            ' Returned on any exception.
            Return arrEmptyString
        End Try
    End Function

    ''' <summary>
    ''' Adds a report group through AddReport: 1 on True, 0 on False, -1 on exception.
    ''' </summary>
    <Description("The AddReportGroup Function adds a Report Group to the existing Report configuration." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 1 if successful." & vbCr & _
    "Returns 0 if the Group already exists or adding the Group failed." & vbCr & _
    "Group is the name of the Group to add." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
        Public Function AddReportGroup(ByVal Group As String, Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The group name is the only argument.
            If m_objOPCSystems.AddReport(Group) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' -1 when the node can't be reached.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Removes a report group through RemoveReport, with the same three-state mapping.
    ''' </summary>
    <Description("The RemoveReportGroup Function removes a Report Group from the existing Report configuration." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 1 if successful." & vbCr & _
    "Returns 0 if the Group does not exist or removing the Group failed." & vbCr & _
   "Group is the name of the Group to remove." & vbCr & _
   "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function RemoveReportGroup(ByVal Group As String, Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The service's Boolean selects 1 or 0.
            If m_objOPCSystems.RemoveReport(Group) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' An exception maps to -1.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns the report parameter names. Their order is the order of GetReport_Parameter_Values.
    ''' </summary>
    <Description("The GetReportParameterStrings Function returns an array of Strings containing all property types available for each Report Group." & vbCr & _
    "Returns Empty String Array if service is not reachable." & vbCr & _
    "Returns a String Array of property types for all possible Parameters for a Report Group." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function GetReportParameterStrings(Optional ByVal NetworkNode As String = "localhost") As String()
        Dim arrEmptyString(-1) As String
        Dim arrParamStrings() As String
        Dim objOPCSystemService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemService = GetOPCSystemsService(NetworkNode)
            ' Calls the service's GetReport_ParameterType_Strings.
            arrParamStrings = objOPCSystemService.GetReport_ParameterType_Strings()
            ' A Nothing reply becomes the empty array.
            If arrParamStrings Is Nothing Then
                Return arrEmptyString
            Else
                Return arrParamStrings
            End If
        Catch Ex As Exception
            ' Returned on any exception.
            Return arrEmptyString
        End Try
    End Function

    ''' <summary>
    ''' Reads one report parameter, converting Nothing to "" and TimeSpan to its string form.
    ''' </summary>
    <Description("The GetReport_Parameter_Value Function returns an object value for the Report Group and Parameter specified." & vbCr & _
    "Returns nothing if service is not reachable." & vbCr & _
    "Parameter is a String of the Parameter Type desired of the Report Group." & vbCr & _
    "Group is a String of the Report Group desired." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
     Public Function GetReport_Parameter_Value(ByVal Parameter As String, ByVal Group As String, _
                                   Optional ByVal NetworkNode As String = "localhost") As Object
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The raw value can be of any type. Only Nothing and TimeSpan are changed.
            Dim oValue As Object = m_objOPCSystems.GetReport_Parameter_Value(Parameter, Group)
            ' A missing value becomes "", so Nothing is returned only on failure.
            If oValue Is Nothing = True Then
                oValue = ""
            ElseIf oValue.GetType Is GetType(TimeSpan) Then
                Dim TS As TimeSpan = oValue
                Return TS.ToString()
            End If
            ' Other types pass through unchanged.
            Return oValue
        Catch Ex As Exception
            ' Nothing signals a failed lookup or call.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads all report parameters in parameter string order, with the same Nothing and TimeSpan
    ''' conversions per element.
    ''' </summary>
    <Description("The GetReport_Parameter_Values Function returns an array of object values for the Report Group specified." & vbCr & _
    "The order of the array corresponds with the GetReportParameterStrings Function order." & vbCr & _
    "Returns empty array if service is not reachable." & vbCr & _
    "Group is a String of the Report Group desired." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
        Public Function GetReport_Parameter_Values(ByVal Group As String, _
                                    Optional ByVal ReferenceGroup As String = "", _
                                   Optional ByVal NetworkNode As String = "localhost") As Object()
        Dim arrEmptyObject(-1) As Object
        Dim arrResults() As Object
        Dim objOPCSystemService As OPCSystemsInterface.IOPCSystems

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemService = GetOPCSystemsService(NetworkNode)
            ' Only Group is sent to the service.
            arrResults = objOPCSystemService.GetReport_Parameter_Values(Group)
            'NOTE: TimeSpan values are returned as strings.
            Dim oValue As Object
            ' The write-back index, because For Each supplies none.
            Dim iLoop As Integer = 0
            ' A Nothing reply throws here, and the Catch maps that to the empty array.
            For Each oValue In arrResults
                If oValue Is Nothing = True Then
                    ' Nothing elements become "".
                    arrResults(iLoop) = ""
                Else
                    If oValue.GetType Is GetType(TimeSpan) Then
                        Dim TS As TimeSpan = oValue
                        ' TimeSpan elements are replaced by their text form.
                        arrResults(iLoop) = TS.ToString()
                    End If
                End If
                ' Incremented for every element, so the writes stay aligned.
                iLoop += 1
            Next
            ' A zero-length reply becomes the local empty array.
            If arrResults.GetLength(0) > 0 Then
                Return arrResults
            Else
                Return arrEmptyObject
            End If
        Catch Ex As Exception
            ' Any exception gives the empty array.
            Return arrEmptyObject
        End Try
    End Function

    ''' <summary>
    ''' Writes one report parameter through SetReport_Parameter_Value: 1, 0 or -1.
    ''' </summary>
    <Description("The SetReport_Parameter_Value Function sets an object value for the Report Group and Parameter specified." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 0 if the Group does not exist or the value did not get set correctly." & vbCr & _
    "Returns 1 if the function was successful." & vbCr & _
    "Parameter is a String of the Parameter Type desired of the Report Group." & vbCr & _
    "Value is the desired value to set." & vbCr & _
    "Group is a String of the Report Group desired." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
        Public Function SetReport_Parameter_Value(ByVal Parameter As String, ByVal Value As Object, _
                                       ByVal Group As String, Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' Arguments go in the order parameter, value, group.
            If m_objOPCSystems.SetReport_Parameter_Value(Parameter, Value, Group) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' A failed lookup or call maps to -1.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Writes several report parameters. Parameters and Values are paired by index.
    ''' </summary>
    <Description("The SetReport_Parameter_Values Function sets multiple Parameter values for the Report Group specified." & vbCr & _
    "Returns -1 if service is not reachable." & vbCr & _
    "Returns 1 if the function was successful." & vbCr & _
    "Parameters is a String array of the Parameter Types desired of the Report Group." & vbCr & _
    "Values is an Object array the desired values to set." & vbCr & _
    "Group is a String of the Report Group desired." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function SetReport_Parameter_Values(ByVal Parameters() As String, ByVal Values() As Object, _
                                       ByVal Group As String, Optional ByVal NetworkNode As String = "localhost") As Integer
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' Both arrays are forwarded unchanged.
            If m_objOPCSystems.SetReport_Parameter_Values(Parameters, Values, Group) Then
                Return 1
            Else
                Return 0
            End If
        Catch Ex As Exception
            ' An exception maps to -1.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Saves the report configuration, using a path on the service's machine.
    ''' </summary>
    <Description("The SaveReportConfiguration Subroutine saves the current Report configuration to the specified file path." & vbCr & _
    "ConfigurationFilePath is the file path to save in reference to the OPC Systems Service." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Sub SaveReportConfiguration(ByVal ConfigurationFilePath As String, _
                                    Optional ByVal NetworkNode As String = "localhost")
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' Failures are not reported.
            m_objOPCSystems.SaveReportConfiguration(ConfigurationFilePath)
        Catch Ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads the report configuration from a path on the service's machine.
    ''' </summary>
    <Description("The LoadReportConfiguration Subroutine saves the current Report configuration to the specified file path." & vbCr & _
    "ConfigurationFilePath is the file path to load in reference to the OPC Systems Service." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Sub LoadReportConfiguration(ByVal ConfigurationFilePath As String, _
                                    Optional ByVal NetworkNode As String = "localhost")
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' A failed load is swallowed. GetReportNames shows the result.
            m_objOPCSystems.LoadReportConfiguration(ConfigurationFilePath)
        Catch Ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the report CSV header from CSVReportHeaderString.
    ''' </summary>
    <Description("The ReportCSVHeaderString Function returns a String of comma seperated heading to be used with the ReportCSVExport Function." & vbCr & _
    "Returns Empty String if service is not reachable." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function ReportCSVHeaderString(Optional ByVal NetworkNode As String = "localhost") As String
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' Passed through unchanged.
            Dim strHeader As String = m_objOPCSystems.CSVReportHeaderString()
            Return strHeader
        Catch Ex As Exception
            ' "" on failure.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns one CSV row per report group from GetCSVReportStrings.
    ''' </summary>
    <Description("The ReportCSVExport Function returns an array of comma seperated Strings, each String representing all attributes of a Report Group." & vbCr & _
    "This function is to be used in conjuction with the ReportCSVHeaderString Function." & vbCr & _
    "Returns Empty Array if service is not reachable." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function ReportCSVExport(Optional ByVal NetworkNode As String = "localhost") As String()
        Dim objOPCSystemsService As OPCSystemsInterface.IOPCSystems
        Dim arrEmptyString(-1) As String

        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            objOPCSystemsService = GetOPCSystemsService(NetworkNode)
            ' Fetched in one remote call.
            Dim arrCSV() As String = objOPCSystemsService.GetCSVReportStrings()
            ' A Nothing reply becomes the empty array.
            If arrCSV Is Nothing Then
                Return arrEmptyString
            Else
                Return arrCSV
            End If
        Catch Ex As Exception
            ' The exception path returns the empty array.
            Return arrEmptyString
        End Try
    End Function

    ''' <summary>
    ''' Imports report rows through CSVImportReports. The header row comes first.
    ''' </summary>
    <Description("The ReportCSVImport Function is used to import comma seperated strings to the Report configuration." & vbCr & _
    "Returns a status String describing the success or failure of the import." & vbCr & _
    "Returns Empty String if service is not reachable." & vbCr & _
    "CSVStrings is an array of comma seperated Strings." & vbCr & _
    "The first String in the passed array must be a header String with the unique heading columns that can be obtained with the ReportCSVHeaderString Function." & vbCr & _
    "Import all or just a few selected columns, but as a minimum the Logging Group Name column must be specified." & vbCr & _
    "NetworkNode is the name of the network node of the OPC Systems Service to connect to.  Leave blank for localhost connection.")> _
    Public Function ReportCSVImport(ByVal CSVStrings() As String, Optional ByVal NetworkNode As String = "localhost") As String
        If NetworkNode = "" Then
            NetworkNode = "localhost"
        End If

        Try
            Dim m_objOPCSystems As OPCSystemsInterface.IOPCSystems = GetOPCSystemsService(NetworkNode)
            ' The service's status text is returned unchanged.
            Dim strHeader As String = m_objOPCSystems.CSVImportReports(CSVStrings)
            Return strHeader
        Catch Ex As Exception
            ' "" marks a failed lookup or call.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns a live proxy for the node or Nothing; it never throws. Every public wrapper depends
    ''' on that: a Nothing result makes their next member call throw, and their own Catch converts
    ''' it.
    ''' </summary>
    Private Function GetOPCSystemsService(ByVal NetworkNode As String) As OPCSystemsInterface.IOPCSystems
        Dim m_objOPCSystemsService As OPCSystemsInterface.IOPCSystems

        'NOTE: the following section caches the service object per network node
        'so that it is not recreated every time the user calls something.
        Try
            ' The non-generic SortedList indexer yields Nothing for an unknown key instead of
            ' throwing, so the first call for a node falls straight through to creation.
            m_objOPCSystemsService = m_colOPCSystems(NetworkNode)
            If Not m_objOPCSystemsService Is Nothing Then
                'NOTE: this section checks to make sure it is alive
                Try
                    ' Liveness probe on the cached proxy. If it throws, for example after the
                    ' service restarted, the entry is evicted and a fresh proxy is built below.
                    m_objOPCSystemsService.GetVersion()
                    Return m_objOPCSystemsService
                Catch ex As Exception
                    ' Removing the key lets the Add below succeed for the same node.
                    m_colOPCSystems.Remove(NetworkNode)
                End Try
            End If
        Catch ex As Exception
            'don't care what error I got here.  Ignore all
        End Try

        'NOTE: below the object is created and cached for the network node
        Try
            ' Cleared so that nothing from the cache path is carried into the creation path.
            m_objOPCSystemsService = Nothing

            ' Called before every proxy creation, so it runs again after each eviction, not only
            ' on the first use.
            ModuleNetworkConnect.RegClientChannel()

            Dim strObjectPath = "tcp://" + NetworkNode + ":58723/OPC Systems Interface"
            ' Activator.GetObject only builds a proxy and does not contact the server, so
            ' reachability is unknown until the next call.
            m_objOPCSystemsService = CType(Activator.GetObject(GetType(OPCSystemsInterface.IOPCSystems), strObjectPath), _
                 OPCSystemsInterface.IOPCSystems)
            Try
                ' The first real round trip. On failure, Nothing is returned and nothing is
                ' cached, so the next call for this node starts over.
                m_objOPCSystemsService.GetVersion()
            Catch Ex As Exception
                m_objOPCSystemsService = Nothing
                Return Nothing
            End Try
            ' Only a proxy that has answered is cached. SortedList.Add throws on an existing key,
            ' and the outer Catch turns that into Nothing.
            m_colOPCSystems.Add(NetworkNode, m_objOPCSystemsService)
        Catch Ex As Exception
            Return Nothing
        End Try

        ' Reached only after a successful probe and cache insert, so the proxy returned here has
        ' just answered.
        Return m_objOPCSystemsService
    End Function

    ''' <summary>
    ''' Extracts the node from a tag written as "\\node\rest". Any tag without the leading two
    ''' backslashes is treated as local.
    ''' </summary>
    Private Function GetNetworkNodeFromTag(ByVal TagName As String) As String
        If TagName.Substring(0, 2) = "\\" Then
            ' VB strings have no escapes, so "\\" is two backslashes, and converting it to Char
            ' keeps only the first. For example, "\\Plant2\Tank1" splits into "", "", "Plant2",
            ' "Tank1".
            Dim arrNetwork() As String = TagName.Split(CType("\\", Char))
            ' Element 2 exists once there are three parts. "\\Plant2" alone gives "Plant2", while
            ' "\\" alone gives three empty strings and so an empty node name.
            If arrNetwork.GetLength(0) > 2 Then
                Return arrNetwork(2)
            Else
                Return "localhost"
            End If
        Else
            Return "localhost"
        End If
    End Function

    ''' <summary>
    ''' Returns the segment right after the node in a "\\node\..." tag, or the whole name for a
    ''' local tag.
    ''' </summary>
    Private Function GetShortNameFromTag(ByVal TagName As String) As String
        If TagName.Substring(0, 2) = "\\" Then
            ' Splits on single backslashes, as in GetNetworkNodeFromTag, so element 3 is the first
            ' segment after the node.
            Dim arrNetwork() As String = TagName.Split(CType("\\", Char))
            ' For example, "\\Plant2\Tank1" gives "Tank1", while "\\Plant2\Group\Tank1" gives
            ' "Group", because later segments are dropped. "\\Plant2" gives "".
            If arrNetwork.GetLength(0) > 3 Then
                Return arrNetwork(3)
            Else
                Return ""
            End If
        Else
            Return TagName
        End If
    End Function

End Class
