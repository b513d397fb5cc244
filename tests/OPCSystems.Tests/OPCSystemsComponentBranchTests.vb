''' <summary>
''' The branches that OPCSystemsComponent's jobs rest on: the fallbacks for an unreachable node,
''' the service-version branches of OPC browsing, and the conversion of configuration values.
''' </summary>
Public Class OPCSystemsComponentBranchTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so every test gets a fresh
    ''' component. Dispose disconnects whatever service that test started.
    ''' </summary>
    Private ReadOnly Component As New OPCSystemsComponent()

    Public Sub Dispose() Implements IDisposable.Dispose
        StandIn.Stop()
    End Sub

    <Fact>
    Public Sub AnUnreachableNodeGivesTheDocumentedFallbacks()
        ' With no service connected, integer results are expected as -1, lists as empty arrays,
        ' single parameter values as Nothing, text as "", and the start-up options as 0 and False.
        ' StartRuntime must return without throwing.
        StandIn.Stop()
        Assert.Equal(-1, Component.GetVersion())
        Assert.Equal(-1, Component.InRuntime())
        Assert.Equal(-1, Component.GetFullyLicensed())
        Assert.Equal("OPC Systems Service Not Reachable", Component.GetLicenseString())
        Assert.Equal(-1, Component.AddGroup("Plant"))
        Assert.Equal(-1, Component.SetTag_Parameter_Value("Value", "Value", 1, "Tank1"))
        Assert.Equal(-1, Component.DeleteAllTags())
        Assert.Equal(-1, Component.AddRecipeGroup("Batch"))
        Assert.Empty(Component.GetGroupNames())
        Assert.Empty(Component.GetTag_Parameter_Values("Value", "Tank1"))
        Assert.Empty(Component.GetListOfOPCServers())
        Assert.Empty(Component.GetOPCItems("Sim.Server", ""))
        Assert.Empty(Component.DataLoggingCSVExport())
        Assert.Null(Component.GetTag_Parameter_Value("Value", "Value", "Tank1"))
        Assert.Null(Component.GetAlarmLogging_Parameter_Value("Table", "Alarms"))
        Assert.Equal("", Component.TagCSVHeaderString())
        Assert.Equal("", Component.ReportCSVImport(New String() {"Logging Group Name"}))
        Assert.Equal("", Component.OEMCode())
        Assert.Equal(0, Component.StartRuntimeDelay())
        Assert.False(Component.AutoRuntime())
        Component.StartRuntime()
    End Sub

    <Fact>
    Public Sub BrowsingFollowsTheServiceVersion()
        ' One item more than the older item browses return
        Dim strBrowseFile As String = Path.GetTempFileName()
        ' All 32001 lines sit under Sim.Server\Plant, so an item browse that stops at 32000 is
        ' told apart from one that returns everything.
        File.WriteAllLines(strBrowseFile, Enumerable.Range(0, 32001).Select(Function(i) "Sim.Server\Plant\Item" & i))

        ' At version 1 the browses are expected to record nothing in BrowseClients.
        Dim oService As OPCSystemsService.OPCSystemsService = StandIn.Start(1, strBrowseFile)
        Assert.Equal(New String() {"Sim.Server"}, Component.GetListOfOPCServers())
        Assert.Equal(New String() {"Plant"}, Component.GetOPCBranches("Sim.Server", ""))
        Assert.Equal(32000, Component.GetOPCItems("Sim.Server", "Plant").Length)
        Assert.Empty(oService.BrowseClients)

        ' At version 11 the overloads take a node name. These three browse calls are expected to
        ' leave exactly two records, and the item browse still stops at 32000.
        oService = StandIn.Start(11, strBrowseFile)
        Assert.Equal(New String() {"Sim.Server"}, Component.GetListOfOPCServers(""))
        Assert.Equal(New String() {"Plant"}, Component.GetOPCBranches("Sim.Server", "", "127.0.0.1"))
        Assert.Equal(32000, Component.GetOPCItems("Sim.Server", "Plant").Length)
        ' A local call sends "L" and a call to another node "R", each with the component's instance identifier
        Dim arrClients() As String = oService.BrowseClients.ToArray()
        Assert.Equal(2, arrClients.Length)
        ' Both records share the text after their one-letter prefix. That text is 36 characters
        ' long, the length of a GUID written with hyphens, so a record is 37 characters in all.
        Assert.Equal(arrClients(0).Substring(1), arrClients(1).Substring(1))
        Assert.Equal("LR", arrClients(0)(0) & arrClients(1)(0))
        Assert.Equal(36, arrClients(0).Length - 1)

        ' At version 12 all 32001 items come back. The item browse is recorded once, locally, with
        ' the same identifier as at version 11, so the identifier stays with the component across
        ' service restarts.
        oService = StandIn.Start(12, strBrowseFile)
        Assert.Equal(32001, Component.GetOPCItems("Sim.Server", "Plant").Length)
        Assert.Equal(New String() {arrClients(0)}, oService.BrowseClients.ToArray())
    End Sub

    <Fact>
    Public Sub DataLoggingAndRecipeTimeSpansComeBackAsText()
        ' A TimeSpan is expected back as its text: FromSeconds(5) reads "00:00:05" and 1 h 30 min
        ' reads "01:30:00". A parameter never set on a group reads "", and an unknown group gives
        ' an empty array.
        StandIn.Start()
        Component.AddDataLoggingGroup("Hourly")
        Component.AddDataLoggingGroup("Daily")
        Component.SetDataLogging_Parameter_Value("Rate", TimeSpan.FromSeconds(5), "Hourly")
        Component.SetDataLogging_Parameter_Value("Table", "Log", "Daily")
        Assert.Equal("00:00:05", Component.GetDataLogging_Parameter_Value("Rate", "Hourly"))
        Assert.Equal("", Component.GetDataLogging_Parameter_Value("Table", "Hourly"))
        ' Values follow the order of the parameter strings, here alphabetical. "Rate" comes before
        ' "Table", and for recipes "Amount" comes before "Duration", which gives {"", "01:30:00"}.
        Assert.Equal(New Object() {"00:00:05", ""}, Component.GetDataLogging_Parameter_Values("Hourly"))
        Assert.Empty(Component.GetDataLogging_Parameter_Values("Missing"))

        Component.AddRecipeGroup("Batch")
        Component.AddRecipeGroup("Mix")
        Component.SetRecipe_Parameter_Value("Duration", New TimeSpan(1, 30, 0), "Batch")
        Component.SetRecipe_Parameter_Value("Amount", 3, "Mix")
        Assert.Equal("01:30:00", Component.GetRecipe_Parameter_Value("Duration", "Batch"))
        Assert.Equal(New Object() {"", "01:30:00"}, Component.GetRecipe_Parameter_Values("Batch"))
    End Sub

    <Fact>
    Public Sub AlarmLoggingAndNotificationListsAreJoinedWithSemicolons()
        StandIn.Start()
        Component.AddAlarmLoggingGroup("Alarms")
        Component.AddAlarmLoggingGroup("Events")
        ' Arrays are joined with ";" and inner empty entries are kept, yet {"", "Tanks", "",
        ' "Pumps"} reads back as "Tanks;;Pumps", so the leading empty entry is not kept. A value
        ' set to Nothing reads back as "".
        Component.SetAlarmLogging_Parameter_Value("Groups", New String() {"", "Tanks", "", "Pumps"}, "Alarms")
        Component.SetAlarmLogging_Parameter_Value("Table", "Log", "Events")
        Assert.Equal("Tanks;;Pumps", Component.GetAlarmLogging_Parameter_Value("Groups", "Alarms"))
        Assert.Equal("", Component.GetAlarmLogging_Parameter_Value("Table", "Alarms"))
        Assert.Equal(New Object() {"Tanks;;Pumps", ""}, Component.GetAlarmLogging_Parameter_Values("Alarms"))

        Component.AddAlarmNotificationGroup("Operators")
        Component.SetAlarmNotification_Parameter_Value("Recipients", New String() {"a@localhost", "b@localhost"}, "Operators")
        Component.SetAlarmNotification_Parameter_Value("Subject", Nothing, "Operators")
        Assert.Equal("a@localhost;b@localhost", Component.GetAlarmNotification_Parameter_Value("Recipients", "Operators"))
        Assert.Equal(New Object() {"a@localhost;b@localhost", ""}, Component.GetAlarmNotification_Parameter_Values("Operators"))
    End Sub

End Class
