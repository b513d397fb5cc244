''' <summary>
''' One test per job of OPCSystemsComponent, each against the stand-in service hosted here.
''' </summary>
Public Class OPCSystemsComponentTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates this class once per test, so every test gets a new component and a newly
    ''' created service at the default version 12. Dispose disconnects that service, so groups, tags
    ''' and options set in one test are gone by the next.
    ''' </summary>
    Private ReadOnly Component As New OPCSystemsComponent()

    Public Sub New()
        StandIn.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        StandIn.Stop()
    End Sub

    <Fact>
    Public Sub GetNetworkNodes_ListsTheNodesNamedInTheSetting()
        ' Names are split on commas and trimmed, so "localhost, plant2" gives two names with no
        ' leading space. Once the variable is cleared the list is empty, not one blank name.
        Environment.SetEnvironmentVariable("NETWORK_NODES", "localhost, plant2")
        Assert.Equal(New String() {"localhost", "plant2"}, Component.GetNetworkNodes())
        Environment.SetEnvironmentVariable("NETWORK_NODES", Nothing)
        Assert.Empty(Component.GetNetworkNodes())
    End Sub

    <Fact>
    Public Sub VersionAndRuntime()
        ' 12 is the version StandIn.Start uses by default. InRuntime reads 0 before StartRuntime,
        ' 1 after it and 0 again after StopRuntime, and the "" overload reaches the same service
        ' as the one without an argument.
        Assert.Equal(12, Component.GetVersion())
        ' The channel that takes the service's calls back listens on this machine only
        Dim oChannel = CType(System.Runtime.Remoting.Channels.ChannelServices.GetChannel("tcp"), System.Runtime.Remoting.Channels.Tcp.TcpChannel)
        Assert.All(CType(oChannel.ChannelData, System.Runtime.Remoting.Channels.ChannelDataStore).ChannelUris, Sub(u) Assert.StartsWith("tcp://127.0.0.1:", u))
        Assert.Equal(0, Component.InRuntime())
        Component.StartRuntime()
        Assert.Equal(1, Component.InRuntime(""))
        Component.StopRuntime()
        Assert.Equal(0, Component.InRuntime())
    End Sub

    <Fact>
    Public Sub TheServiceIsNotLicensed()
        Assert.Equal(0, Component.GetFullyLicensed())
        Assert.StartsWith("Not licensed", Component.GetLicenseString())
    End Sub

    <Fact>
    Public Sub OptionsAreSavedAndLoadedAgain()
        ' Every option is set and then saved. The restart below creates a service with default
        ' options, as the False from AutoRuntime shows, so LoadOptions must restore each of them
        ' from what SaveOptions stored.
        Component.LoadDefaultTagConfiguration() = True
        Component.DefaultTagConfigurationFile() = "tags.csv"
        Component.LoadDefaultDataLoggingConfiguration() = True
        Component.DefaultDataLoggingConfigurationFile() = "logging.csv"
        Component.LoadDefaultAlarmLoggingConfiguration() = True
        Component.DefaultAlarmLoggingConfigurationFile() = "alarms.csv"
        Component.LoadDefaultAlarmNotificationConfiguration() = True
        Component.DefaultAlarmNotificationConfigurationFile() = "notifications.csv"
        Component.LoadDefaultRecipeConfiguration() = True
        Component.DefaultRecipeConfigurationFile() = "recipes.csv"
        Component.LoadDefaultReportConfiguration() = True
        Component.DefaultReportConfigurationFile() = "reports.csv"
        Component.AutoRuntime() = True
        Component.StartRuntimeDelay() = 5
        Component.OPCServerWatchDogRate() = 30
        Component.TimeStampFromOPC() = True
        Component.OEMCode() = "OEM-1"
        Assert.Equal("OEM-1", Component.OEMCode())
        Component.SaveOptions()

        StandIn.Start()
        Assert.False(Component.AutoRuntime())
        Component.LoadOptions()
        ' And on Booleans evaluates every operand, so all six properties are read and any single
        ' False fails the check.
        Assert.True(Component.LoadDefaultTagConfiguration() And Component.LoadDefaultDataLoggingConfiguration() And
                    Component.LoadDefaultAlarmLoggingConfiguration() And Component.LoadDefaultAlarmNotificationConfiguration() And
                    Component.LoadDefaultRecipeConfiguration() And Component.LoadDefaultReportConfiguration())
        Assert.Equal(New String() {"tags.csv", "logging.csv", "alarms.csv", "notifications.csv", "recipes.csv", "reports.csv"},
                     New String() {Component.DefaultTagConfigurationFile(), Component.DefaultDataLoggingConfigurationFile(),
                                   Component.DefaultAlarmLoggingConfigurationFile(), Component.DefaultAlarmNotificationConfigurationFile(),
                                   Component.DefaultRecipeConfigurationFile(), Component.DefaultReportConfigurationFile()})
        Assert.True(Component.AutoRuntime() And Component.TimeStampFromOPC())
        Assert.Equal(5, Component.StartRuntimeDelay())
        Assert.Equal(30, Component.OPCServerWatchDogRate())
    End Sub

    <Fact>
    Public Sub OPCServersBranchesAndItemsAreBrowsed()
        Dim strBrowseFile As String = Path.GetTempFileName()
        ' The last segment of each line is an item and the segments before it are branches.
        ' "Sim.Server\Plant\Area\Pump1" makes Area a branch under Plant with Pump1 beneath it, so
        ' Plant's own items are only Tank1.
        File.WriteAllLines(strBrowseFile, New String() {"Sim.Server\Plant\Tank1", "Sim.Server\Plant\Area\Pump1", "Sim.Server\Ramp", "Other.Server\Item"})
        StandIn.Start(12, strBrowseFile)
        ' Servers come back in the order of their first appearance in the file, Sim.Server then
        ' Other.Server, each listed once.
        Assert.Equal(New String() {"Sim.Server", "Other.Server"}, Component.GetListOfOPCServers())
        Assert.Equal(New String() {"Plant"}, Component.GetOPCBranches("Sim.Server", ""))
        Assert.Equal(New String() {"Area"}, Component.GetOPCBranches("Sim.Server", "Plant"))
        Assert.Equal(New String() {"Tank1"}, Component.GetOPCItems("Sim.Server", "Plant"))
        ' An empty branch path browses the server's root, where "Sim.Server\Ramp" leaves Ramp as
        ' the only item.
        Assert.Equal(New String() {"Ramp"}, Component.GetOPCItems("Sim.Server", ""))
    End Sub

    <Fact>
    Public Sub GroupsAreAddedRenamedAndRemoved()
        ' Add, rename and remove return 1 when done and 0 when refused. Adds are refused for a
        ' duplicate name or a missing parent; renames for a missing source or a target already in
        ' use, as when Area2 exists; removes for a name already removed.
        Assert.Equal(1, Component.AddGroup("Plant"))
        Assert.Equal(0, Component.AddGroup("Plant"))
        Assert.Equal(1, Component.AddGroup("Area", "Plant"))
        Assert.Equal(0, Component.AddGroup("Line", "Missing"))
        Assert.Equal(New String() {"Area"}, Component.GetGroupNames("Plant"))
        ' Once Area has become Area1 the old name is gone, so renaming Area again returns 0.
        Assert.Equal(1, Component.RenameGroup("Area", "Area1", "Plant"))
        Assert.Equal(0, Component.RenameGroup("Area", "Area2", "Plant"))
        Assert.Equal(1, Component.AddGroup("Area2", "Plant"))
        Assert.Equal(0, Component.RenameGroup("Area1", "Area2", "Plant"))
        Assert.Equal(1, Component.RemoveGroup("Area2", "Plant"))
        Assert.Equal(0, Component.RemoveGroup("Area2", "Plant"))
        Assert.Equal(New String() {"Area1"}, Component.GetGroupNames("Plant"))
        ' Without a parent only top-level groups are listed, so Area1, which sits under Plant,
        ' does not appear.
        Assert.Equal(New String() {"Plant"}, Component.GetGroupNames())
    End Sub

    <Fact>
    Public Sub TagsAreAddedRemovedAndDeleted()
        ' AddTag without a group adds the tag at the top level. A second add of the same name in a
        ' group returns 0, and so does removing a tag already removed.
        Component.AddGroup("Plant")
        Assert.Equal(1, Component.AddTag("Tank1", "Plant"))
        Assert.Equal(0, Component.AddTag("Tank1", "Plant"))
        Assert.Equal(1, Component.AddTag("Tank2", "Plant"))
        Assert.Equal(1, Component.AddTag("Pump1"))
        Assert.Equal(New String() {"Tank1", "Tank2"}, Component.GetTagNames("Plant"))
        Assert.Equal(1, Component.RemoveTag("Tank2", "Plant"))
        Assert.Equal(0, Component.RemoveTag("Tank2", "Plant"))
        Assert.Equal(New String() {"Tank1"}, Component.GetTagNames("Plant"))
        ' DeleteAllTags returns 1 and empties both the groups and the top level.
        Assert.Equal(1, Component.DeleteAllTags())
        Assert.Empty(Component.GetTagNames("Plant"))
        Assert.Empty(Component.GetTagNames())
    End Sub

    <Fact>
    Public Sub TagParametersAreSetAndRead()
        Component.AddGroup("Plant")
        Component.AddTag("Tank1", "Plant")
        ' Setting on a missing tag returns 0. The array overload pairs its three arrays by index:
        ' parameter Value gets Units "m3" and parameter Level gets Value 7, so Level's Units is
        ' never set.
        Assert.Equal(1, Component.SetTag_Parameter_Value("Value", "Value", 42.5, "Tank1", "Plant"))
        Assert.Equal(0, Component.SetTag_Parameter_Value("Value", "Value", 1, "Missing", "Plant"))
        Assert.Equal(1, Component.SetTag_Parameter_Value(New String() {"Value", "Level"}, New String() {"Units", "Value"},
                                                         New Object() {"m3", 7}, "Tank1", "Plant"))
        Assert.Equal(42.5, Component.GetTag_Parameter_Value("Value", "Value", "Tank1", "Plant"))
        ' The parameter and property names come back alphabetical, "Level" before "Value" and
        ' "Units" before "Value". GetTag_Parameter_Values gives one entry per property in that
        ' order, so Level's unset Units reads Nothing.
        Assert.Equal(New String() {"Level", "Value"}, Component.GetTag_Parameter_Strings())
        Assert.Equal(New String() {"Units", "Value"}, Component.GetParameter_Property_Strings())
        Assert.Equal(New Object() {"m3", 42.5}, Component.GetTag_Parameter_Values("Value", "Tank1", "Plant"))
        Assert.Equal(New Object() {Nothing, 7}, Component.GetTag_Parameter_Values("Level", "Tank1", "Plant"))
        Assert.Empty(Component.GetTag_Parameter_Values("Value", "Missing", "Plant"))
    End Sub

    <Fact>
    Public Sub TagConfigurationIsExportedImportedSavedAndLoaded()
        ' The first header cell is Tag, and the others name Parameter.Property. A path such as
        ' "Plant\Area\Tank1" creates Area under Plant and puts Tank1 there. The quoted field keeps
        ' its comma, and rows with empty cells still count, giving "3 imported".
        Assert.Equal("3 imported", Component.TagCSVImport(New String() {"Tag,Value.Value,Value.Units",
                                                                       "Plant\Area\Tank1,42,""m3, liquid""",
                                                                       "Plant\Tank2,7,",
                                                                       "Pump1,,"}))
        Assert.Equal(New String() {"Area"}, Component.GetGroupNames("Plant"))
        ' Imported values are held as text, so the value reads "42" rather than the number 42.
        Assert.Equal("42", Component.GetTag_Parameter_Value("Value", "Value", "Tank1", "Plant\Area"))
        ' The header puts property columns in alphabetical order, Units before Value. Export
        ' follows that order and quotes any field that holds a comma, so the values swap places
        ' against the import.
        Assert.Equal("Tag,Value.Units,Value.Value", Component.TagCSVHeaderString())
        Dim arrExport() As String = {"Pump1,,", "Plant\Tank2,,7", "Plant\Area\Tank1,""m3, liquid"",42"}
        Assert.Equal(arrExport, Component.TagCSVExport())
        ' With a first header cell other than Tag, no row is taken in and the result says so.
        Assert.StartsWith("Nothing imported", Component.TagCSVImport(New String() {"Name,Value.Value", "Tank3,1"}))

        ' Loading replaces the tags rather than merging with them. Tank9, added after the save, is
        ' gone after the load, and the export matches the one taken before the save.
        Dim strFile As String = Path.GetTempFileName()
        Component.SaveTagConfiguration(strFile)
        Component.DeleteAllTags()
        Component.AddTag("Tank9")
        Component.LoadTagConfiguration(strFile)
        Assert.Equal(arrExport, Component.TagCSVExport())
    End Sub

    <Fact>
    Public Sub TrendPointsHistoryFieldsAndAlarmGroupsFollowTheTagParameters()
        ' Trend points come from each tag's "Trend Point" parameters. Pumps is not a trend group
        ' because Pump1 has none. Tank2 counts through Level, and only Value counts for Tank1.
        Component.TagCSVImport(New String() {"Tag,Value.Trend Point,Level.Trend Point,Value.Data Logging Group,Value.Alarm Group",
                                             "Plant\Area\Tank1,True,False,Hourly,Tanks",
                                             "Plant\Tank2,False,True,,Tanks",
                                             "Pumps\Pump1,False,False,Hourly,Pumps"})
        Assert.Equal(New String() {"Plant"}, Component.GetTrendPointGroupNames())
        Assert.Equal(New String() {"Area"}, Component.GetTrendPointGroupNames("Plant"))
        Assert.Equal(New String() {"Tank2"}, Component.GetTrendPointTagNames("Plant"))
        Assert.Equal(New String() {"Value"}, Component.GetTrendPointParameterNames("Tank1", "Plant\Area"))
        ' History names take the form path.parameter for each parameter whose Data Logging Group
        ' matches; Tank2 has none, so it is left out. Alarm groups are listed once each, sorted.
        Assert.Equal(New String() {"Plant\Area\Tank1.Value", "Pumps\Pump1.Value"}, Component.GetHistoryTagNames("Hourly"))
        Assert.Equal(New String() {"Pumps", "Tanks"}, Component.GetAllAlarmGroups())
    End Sub

    ' The five named configurations are used through the same set of members, each under its own names
    Private Sub CheckConfiguration(ByVal Add As Func(Of String, Integer), ByVal Remove As Func(Of String, Integer),
                                   ByVal Names As Func(Of String()), ByVal ParameterStrings As Func(Of String()),
                                   ByVal SetValue As Func(Of String, Object, String, Integer), ByVal SetValues As Func(Of String(), Object(), String, Integer),
                                   ByVal GetValue As Func(Of String, String, Object), ByVal GetValues As Func(Of String, Object()),
                                   ByVal Header As Func(Of String), ByVal Export As Func(Of String()), ByVal Import As Func(Of String(), String),
                                   ByVal Save As Action(Of String), ByVal Load As Action(Of String))
        ' The same steps run for every named configuration. Add and remove return 1 or 0 as groups
        ' do, and setting a value on a missing name returns 0. Values come back in
        ' parameter-string order, and export gives one row per name with one cell per parameter.
        Assert.Equal(1, Add("Hourly"))
        Assert.Equal(0, Add("Hourly"))
        Assert.Equal(1, Add("Daily"))
        Assert.Equal(1, Remove("Daily"))
        Assert.Equal(0, Remove("Daily"))
        Assert.Equal(New String() {"Hourly"}, Names())
        Assert.Equal(1, SetValue("Table", "History", "Hourly"))
        Assert.Equal(0, SetValue("Table", "History", "Daily"))
        Assert.Equal(1, SetValues(New String() {"Enabled", "Table"}, New Object() {True, "Log"}, "Hourly"))
        Assert.Equal(New String() {"Enabled", "Table"}, ParameterStrings())
        Assert.Equal("Log", GetValue("Table", "Hourly"))
        Assert.Equal(New Object() {True, "Log"}, GetValues("Hourly"))
        ' The key column's title is taken from the header itself because it differs from one
        ' configuration to the next.
        Dim strKey As String = Header().Split(","c)(0)
        Assert.Equal(strKey & ",Enabled,Table", Header())
        Assert.Equal(New String() {"Hourly,True,Log"}, Export())
        ' The imported row gives only Table, so Daily's Enabled cell stays empty, as
        ' "Daily,,Archive" later shows.
        Assert.Equal("1 imported", Import(New String() {strKey & ",Table", "Daily,Archive"}))
        Dim strFile As String = Path.GetTempFileName()
        ' The save comes after the import, so the file holds both Hourly and Daily. Loading after
        ' both are removed brings them back, exported with Daily before Hourly.
        Save(strFile)
        Remove("Hourly")
        Remove("Daily")
        Load(strFile)
        Assert.Equal(New String() {"Daily,,Archive", "Hourly,True,Log"}, Export())
    End Sub

    <Fact>
    Public Sub DataLoggingConfiguration()
        ' Lambdas fit each configuration's own members to the shared signatures, so one body
        ' checks all five.
        CheckConfiguration(Function(n) Component.AddDataLoggingGroup(n), Function(n) Component.RemoveDataLoggingGroup(n),
                           Function() Component.GetDataLoggingNames(), Function() Component.GetDataLoggingParameterStrings(),
                           Function(p, v, n) Component.SetDataLogging_Parameter_Value(p, v, n), Function(p, v, n) Component.SetDataLogging_Parameter_Values(p, v, n),
                           Function(p, n) Component.GetDataLogging_Parameter_Value(p, n), Function(n) Component.GetDataLogging_Parameter_Values(n),
                           Function() Component.DataLoggingCSVHeaderString(), Function() Component.DataLoggingCSVExport(),
                           Function(l) Component.DataLoggingCSVImport(l), Sub(f) Component.SaveDataLoggingConfiguration(f), Sub(f) Component.LoadDataLoggingConfiguration(f))
    End Sub

    <Fact>
    Public Sub AlarmLoggingConfiguration()
        CheckConfiguration(Function(n) Component.AddAlarmLoggingGroup(n), Function(n) Component.RemoveAlarmLoggingGroup(n),
                           Function() Component.GetAlarmLoggingNames(), Function() Component.GetAlarmLoggingParameterStrings(),
                           Function(p, v, n) Component.SetAlarmLogging_Parameter_Value(p, v, n), Function(p, v, n) Component.SetAlarmLogging_Parameter_Values(p, v, n),
                           Function(p, n) Component.GetAlarmLogging_Parameter_Value(p, n), Function(n) Component.GetAlarmLogging_Parameter_Values(n),
                           Function() Component.AlarmLoggingCSVHeaderString(), Function() Component.AlarmLoggingCSVExport(),
                           Function(l) Component.AlarmLoggingCSVImport(l), Sub(f) Component.SaveAlarmLoggingConfiguration(f), Sub(f) Component.LoadAlarmLoggingConfiguration(f))
    End Sub

    <Fact>
    Public Sub AlarmNotificationConfiguration()
        CheckConfiguration(Function(n) Component.AddAlarmNotificationGroup(n), Function(n) Component.RemoveAlarmNotificationGroup(n),
                           Function() Component.GetAlarmNotifcationNames(), Function() Component.GetAlarmNotificationParameterStrings(),
                           Function(p, v, n) Component.SetAlarmNotification_Parameter_Value(p, v, n), Function(p, v, n) Component.SetAlarmNotification_Parameter_Values(p, v, n),
                           Function(p, n) Component.GetAlarmNotification_Parameter_Value(p, n), Function(n) Component.GetAlarmNotification_Parameter_Values(n),
                           Function() Component.AlarmNotificationCSVHeaderString(), Function() Component.AlarmNotificationCSVExport(),
                           Function(l) Component.AlarmNotificationCSVImport(l), Sub(f) Component.SaveAlarmNotificationConfiguration(f), Sub(f) Component.LoadAlarmNotificationConfiguration(f))
    End Sub

    <Fact>
    Public Sub RecipeConfiguration()
        CheckConfiguration(Function(n) Component.AddRecipeGroup(n), Function(n) Component.RemoveRecipeGroup(n),
                           Function() Component.GetRecipeNames(), Function() Component.GetRecipeParameterStrings(),
                           Function(p, v, n) Component.SetRecipe_Parameter_Value(p, v, n), Function(p, v, n) Component.SetRecipe_Parameter_Values(p, v, n),
                           Function(p, n) Component.GetRecipe_Parameter_Value(p, n), Function(n) Component.GetRecipe_Parameter_Values(n),
                           Function() Component.RecipeCSVHeaderString(), Function() Component.RecipeCSVExport(),
                           Function(l) Component.RecipeCSVImport(l), Sub(f) Component.SaveRecipeConfiguration(f), Sub(f) Component.LoadRecipeConfiguration(f))
    End Sub

    <Fact>
    Public Sub ReportConfiguration()
        ' Reports go through the same steps as the other four, under their own member names.
        CheckConfiguration(Function(n) Component.AddReportGroup(n), Function(n) Component.RemoveReportGroup(n),
                           Function() Component.GetReportNames(), Function() Component.GetReportParameterStrings(),
                           Function(p, v, n) Component.SetReport_Parameter_Value(p, v, n), Function(p, v, n) Component.SetReport_Parameter_Values(p, v, n),
                           Function(p, n) Component.GetReport_Parameter_Value(p, n), Function(n) Component.GetReport_Parameter_Values(n),
                           Function() Component.ReportCSVHeaderString(), Function() Component.ReportCSVExport(),
                           Function(l) Component.ReportCSVImport(l), Sub(f) Component.SaveReportConfiguration(f), Sub(f) Component.LoadReportConfiguration(f))
    End Sub

End Class
