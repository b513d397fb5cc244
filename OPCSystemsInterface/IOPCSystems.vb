''' <summary>
''' Declares the contract a host object offers its clients for licence checks, editing tags, groups
''' and several kinds of named configuration records, saving and loading those records to files,
''' starting and stopping runtime, browsing OPC servers, and streaming live and historical data.
''' Most configuration areas share one shape: add, remove one or many, list names, set and get
''' parameters by type string, export and import CSV strings with a header, and save or load a file
''' path. Streaming and history calls come in pairs: one form hands results back through a ByRef
''' wrapper, and a Sync form has no wrapper and sits beside a SyncGet function that takes the same
''' GUID string and returns an Object array. Text messages reach subscribers through the
''' MessageArrived event.
''' </summary>
Public Interface IOPCSystems
#Region " OPCSystemsInterface Interface "

    ''' <summary>
    ''' Raised with a single String, following the MessageArrivedHandler delegate declared at the
    ''' end of the file; subscribers attach with AddHandler or WithEvents and receive only the
    ''' message text.
    ''' </summary>
    Event MessageArrived As MessageArrivedHandler

    ''' <summary>
    ''' Looks up a named object and returns it as Object, so callers must cast the result to the
    ''' type they expect; the matching setter reports success as a Boolean.
    ''' </summary>
    Function GetOPCSystemsObject(ByVal ObjectName As String) As Object
    Function SetOPCSystemsObject(ByVal ObjectName As String, ByVal Value As Object) As Boolean
    Sub LogSystemStatus()
    Sub ResetSystemStatus()
    ''' <summary>
    ''' The version comes back as a plain Integer, so callers compare numbers rather than parse a
    ''' version string.
    ''' </summary>
    Function GetVersion() As Integer
    Function GetLicenseString() As String
    ''' <summary>
    ''' Each product area has its own Boolean licence flag, and GetFullyLicensed is a separate query
    ''' rather than something a caller can only derive from the others.
    ''' </summary>
    Function GetOPCAlarmLicense() As Boolean
    Function GetOPCTrendLicense() As Boolean
    Function GetOPCDatabaseLicense() As Boolean
    Function GetOPCReportLicense() As Boolean
    Function GetOPCControlsLicense() As Boolean
    Function GetOPCRouteLicense() As Boolean
    Function GetOPCWebControlsLicense() As Boolean
    Function GetOPCRecipeLicense() As Boolean
    Function GetOPCMobileLicense() As Boolean
    Function GetFullyLicensed() As Boolean
    ''' <summary>
    ''' A Sub with no result, so a caller that wants the rescanned state calls the Get licence
    ''' functions again afterwards.
    ''' </summary>
    Sub ReScanLicense()
    ''' <summary>
    ''' Both return String arrays, so an empty result is an array with no elements rather than a
    ''' count.
    ''' </summary>
    Function ReturnHosts() As String()
    Function GetAllAlarmGroups() As String()


#End Region

#Region " Tag, DB, Security, AlarmDB, AlarmNotification, Report & Recipe Interface"

    ''' <summary>
    ''' ReferenceGroup is optional and defaults to an empty String, so omitting it and passing an
    ''' empty String are the same call; the same default appears on every single tag and group
    ''' method below.
    ''' </summary>
    Function AddTag(ByVal TagName As String, Optional ByVal ReferenceGroup As String = "") As Boolean
    Function RemoveTag(ByVal TagName As String, Optional ByVal ReferenceGroup As String = "") As Boolean
    ''' <summary>
    ''' The batch form has no optional group: names and groups come as two separate arrays that the
    ''' caller supplies together, and one Boolean covers the whole batch rather than each tag.
    ''' </summary>
    Function RemoveTags(ByVal TagNames() As String, ByVal ReferenceGroups() As String) As Boolean


    Function GetTagNames(Optional ByVal ReferenceGroup As String = "") As String()
    ''' <summary>
    ''' Unlike the other tag queries, this takes one full tag path string instead of a tag name plus
    ''' an optional group.
    ''' </summary>
    Function GetParameterNames(ByVal FullTagPath As String) As String()
    Function GetTagAndParameterNames(Optional ByVal ReferenceGroup As String = "") As String()
    Function GetTrendPointTagNames(Optional ByVal ReferenceGroup As String = "") As String()
    Function GetTrendPointParameterNames(ByVal TagName As String, Optional ByVal ReferenceGroup As String = "") As String()

    Function GetHistoryTagNames(ByVal DBGroup As String) As String()
    ''' <summary>
    ''' Takes two paths, a full one and a local one, where GetHistoryTagNames takes a database group
    ''' name instead.
    ''' </summary>
    Function GetHistoryTagNames_FromTagPath(ByVal FullTagPath As String, ByVal LocalTagPath As String) As String()

    ''' <summary>
    ''' Parameters, ParameterTypes and Values are three separate arrays handed over together with
    ''' one tag, and a single Boolean reports the result for all of them.
    ''' </summary>
    Function SetTag_Parameter_Values(ByVal Parameters() As String, ByVal ParameterTypes() As String, ByVal Values() As Object, ByVal TagName As String, Optional ByVal ReferenceGroup As String = "") As Boolean
    Function SetTag_Parameter_Value(ByVal Parameter As String, ByVal ParameterType As String, ByVal Value As Object, ByVal TagName As String, Optional ByVal ReferenceGroup As String = "") As Boolean
    ''' <summary>
    ''' These two functions return String arrays that can supply the Parameter and ParameterType
    ''' arguments used by the tag setters and getters.
    ''' </summary>
    Function GetTag_Parameter_Strings() As String()
    Function GetTag_ParameterType_Strings() As String()
    ''' <summary>
    ''' Returns one Object for a parameter and type pair, so the caller casts it to the expected
    ''' type.
    ''' </summary>
    Function GetTag_Parameter_Value(ByVal Parameter As String, ByVal ParameterType As String, ByVal TagName As String, Optional ByVal ReferenceGroup As String = "") As Object
    ''' <summary>
    ''' Takes a Parameter but no ParameterType and returns an array, whereas the single-value getter
    ''' needs both strings.
    ''' </summary>
    Function GetTag_Parameter_Values(ByVal Parameter As String, ByVal TagName As String, Optional ByVal ReferenceGroup As String = "") As Object()
    ''' <summary>
    ''' Returns every parameter value of one tag as an Object array, with no filter argument.
    ''' </summary>
    Function GetAllTag_Parameter_Values(ByVal TagName As String, Optional ByVal ReferenceGroup As String = "") As Object()

    ''' <summary>
    ''' The second form limits the export to one group path; the first takes no argument.
    ''' </summary>
    Function GetCSVTagStrings() As String()
    Function GetCSVTagStringsByGroup(ByVal ReferenceGroupPath As String) As String()

    ''' <summary>
    ''' Group methods use the same optional ReferenceGroup default as the tag methods, and the batch
    ''' removal again takes explicit arrays with no default.
    ''' </summary>
    Function AddGroup(ByVal GroupName As String, Optional ByVal ReferenceGroup As String = "") As Boolean
    Function RemoveGroup(ByVal GroupName As String, Optional ByVal ReferenceGroup As String = "") As Boolean
    Function RemoveGroups(ByVal GroupNames() As String, ByVal ReferenceGroups() As String) As Boolean
    ''' <summary>
    ''' Takes both old and new names in one call, so a rename is a single operation rather than a
    ''' remove followed by an add.
    ''' </summary>
    Function RenameGroup(ByVal OldGroupName As String, ByVal NewGroupName As String, Optional ByVal ReferenceGroup As String = "") As Boolean
    Function GetGroupNames(Optional ByVal ReferenceGroup As String = "") As String()
    Function GetTrendPointGroupNames(Optional ByVal ReferenceGroup As String = "") As String()

    ''' <summary>
    ''' Takes no arguments and returns nothing, so callers get no count or success flag from it.
    ''' </summary>
    Sub DeleteAllTags()
    ''' <summary>
    ''' Save and load take an explicit file path and return nothing, so the caller has no return
    ''' value to check.
    ''' </summary>
    Sub SaveConfiguration(ByVal ConfigurationFilePath As String)
    Sub LoadConfiguration(ByVal ConfigurationFilePath As String)
    ''' <summary>
    ''' Import takes an array of CSV lines and returns a String rather than a Boolean;
    ''' CSVHeaderString gives the header line that goes with these CSV strings.
    ''' </summary>
    Function CSVImport(ByVal TagStrings() As String) As String
    Function CSVHeaderString() As String

    ''' <summary>
    ''' The database area repeats the tag shape without groups: records are keyed only by DBName.
    ''' </summary>
    Function AddDB(ByVal DBName As String) As Boolean
    Function RemoveDB(ByVal DBName As String) As Boolean
    Function RemoveDBs(ByVal DBNames() As String) As Boolean
    Function GetDBNames() As String()
    ''' <summary>
    ''' Database setters take only ParameterTypes and Values, with no separate Parameter argument as
    ''' the tag setters have.
    ''' </summary>
    Function SetDB_Parameter_Values(ByVal ParameterTypes() As String, ByVal Values() As Object, ByVal DBName As String) As Boolean
    Function SetDB_Parameter_Value(ByVal ParameterType As String, ByVal Value As Object, ByVal DBName As String) As Boolean

    ''' <summary>
    ''' The list of valid type strings takes no DBName, so it is the same for every database record.
    ''' </summary>
    Function GetDB_ParameterType_Strings() As String()
    Function GetDB_Parameter_Value(ByVal ParameterType As String, ByVal DBName As String) As Object
    Function GetDB_Parameter_Values(ByVal DBName As String) As Object()
    Function GetCSVDBStrings() As String()
    ''' <summary>
    ''' As with tags, save and load are Subs that take the path and return nothing.
    ''' </summary>
    Sub SaveDBConfiguration(ByVal ConfigurationFilePath As String)
    Sub LoadDBConfiguration(ByVal ConfigurationFilePath As String)
    Function CSVImportDBs(ByVal DBStrings() As String) As String
    Function CSVDBHeaderString() As String


    ''' <summary>
    ''' Every Secure method takes a user name and an already encrypted password as its first two
    ''' arguments, and the ones that change or save data return a String instead of a Boolean.
    ''' </summary>
    Function SecureAddSecurity(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String, ByVal GroupName As String) As String
    Function SecureRemoveSecurity(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String, ByVal GroupName As String) As String
    ''' <summary>
    ''' The batch form takes an array of group names after the same two credential arguments.
    ''' </summary>
    Function SecureRemoveSecurities(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String, ByVal GroupName() As String) As String
    Function SecureGetSecurityNames(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String) As String()
    Function SecureSetSecurity_Parameter_Values(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String, ByVal ParameterTypes() As String, ByVal Values() As Object, ByVal GroupName As String) As String
    Function SecureSetSecurity_Parameter_Value(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String, ByVal ParameterType As String, ByVal Value As Object, ByVal GroupName As String) As String
    ''' <summary>
    ''' The type list and CSVSecurityHeaderString take no credentials, unlike the other security
    ''' calls.
    ''' </summary>
    Function GetSecurity_ParameterType_Strings() As String()
    Function SecureGetSecurity_Parameter_Value(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String, ByVal ParameterType As String, ByVal GroupName As String) As Object
    Function SecureGetSecurity_Parameter_Values(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String, ByVal GroupName As String) As Object()
    Function SecureGetCSVSecurityStrings(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String) As String()
    ''' <summary>
    ''' Saving and loading the security configuration go through credentials and return a String,
    ''' unlike the tag and database saves, which are Subs.
    ''' </summary>
    Function SecureSaveSecurityConfiguration(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String, ByVal ConfigurationFilePath As String) As String
    Function SecureLoadSecurityConfiguration(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String, ByVal ConfigurationFilePath As String) As String
    Function SecureCSVImportSecurities(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String, ByVal SecurityStrings() As String) As String
    Function CSVSecurityHeaderString() As String


    ''' <summary>
    ''' User records follow the same credential-first pattern as security groups, keyed by UserName.
    ''' </summary>
    Function SecureAddUser(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String, ByVal UserName As String) As String
    Function SecureRemoveUser(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String, ByVal UserName As String) As String
    ''' <summary>
    ''' Takes an array of user names and returns one String for the whole batch.
    ''' </summary>
    Function SecureRemoveUsers(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String, ByVal UserName() As String) As String
    Function SecureGetUserNames(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String) As String()
    Function SecureSetUser_Parameter_Values(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String, ByVal ParameterTypes() As String, ByVal Values() As Object, ByVal UserName As String) As String
    Function SecureSetUser_Parameter_Value(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String, ByVal ParameterType As String, ByVal Value As Object, ByVal UserName As String) As String
    ''' <summary>
    ''' Like the other type-string lists, this takes no credentials.
    ''' </summary>
    Function GetUser_ParameterType_Strings() As String()
    Function SecureGetUser_Parameter_Value(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String, ByVal ParameterType As String, ByVal UserName As String) As Object
    Function SecureGetUser_Parameter_Values(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String, ByVal UserName As String) As Object()
    Function SecureGetCSVUserStrings(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String) As String()
    Function SecureCSVImportUsers(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String, ByVal UserStrings() As String) As String
    Function CSVUserHeaderString() As String

    ''' <summary>
    ''' These two functions have no As clause, so their declared return type is Object and callers
    ''' must cast the result.
    ''' </summary>
    Function SecureGetLoadDefaultSecurityConfiguration(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String)
    Function SecureGetSecurityConfigurationFilePath(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String)
    ''' <summary>
    ''' The last-used path getter and its setter take no credentials, while the default-load flag
    ''' and configuration path go through the Secure methods.
    ''' </summary>
    Function GetLastUsedSecurityConfigurationFilePath() As String

    ''' <summary>
    ''' Setters for the security options are Subs taking credentials plus the new value, with no
    ''' return value to check.
    ''' </summary>
    Sub SecureSetLoadDefaultSecurityConfiguration(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String, ByVal Value As Boolean)
    Sub SecureSetSecurityConfigurationFilePath(ByVal SecUserName As String, ByVal SecPasswordEncrypted As String, ByVal Value As String)
    Sub SetLastUsedSecurityConfigurationFilePath(ByVal Value As String)

    ''' <summary>
    ''' Alarm database records repeat the database shape: add, remove, list, set and get by
    ''' parameter type, CSV export and import, and file save and load.
    ''' </summary>
    Function AddAlarmDB(ByVal DBName As String) As Boolean
    Function RemoveAlarmDB(ByVal DBName As String) As Boolean
    Function RemoveAlarmDBs(ByVal DBNames() As String) As Boolean
    Function GetAlarmDBNames() As String()
    ''' <summary>
    ''' Like the database setters, this takes ParameterTypes and Values with no separate Parameter
    ''' argument.
    ''' </summary>
    Function SetAlarmDB_Parameter_Values(ByVal ParameterTypes() As String, ByVal Values() As Object, ByVal DBName As String) As Boolean
    Function SetAlarmDB_Parameter_Value(ByVal ParameterType As String, ByVal Value As Object, ByVal DBName As String) As Boolean
    Function GetAlarmDB_ParameterType_Strings() As String()
    Function GetAlarmDB_Parameter_Value(ByVal ParameterType As String, ByVal DBName As String) As Object
    Function GetAlarmDB_Parameter_Values(ByVal DBName As String) As Object()
    Function GetCSVAlarmDBStrings() As String()
    Sub SaveAlarmDBConfiguration(ByVal ConfigurationFilePath As String)
    Sub LoadAlarmDBConfiguration(ByVal ConfigurationFilePath As String)
    Function CSVImportAlarmDBs(ByVal DBStrings() As String) As String
    Function CSVAlarmDBHeaderString() As String

    ''' <summary>
    ''' Alarm notification records are keyed by a plain Name rather than a DBName.
    ''' </summary>
    Function AddAlarmNotification(ByVal Name As String) As Boolean
    Function RemoveAlarmNotification(ByVal Name As String) As Boolean
    Function RemoveAlarmNotifications(ByVal Names() As String) As Boolean
    Function GetAlarmNotificationNames() As String()
    Function SetAlarmNotification_Parameter_Values(ByVal ParameterTypes() As String, ByVal Values() As Object, ByVal Name As String) As Boolean
    Function SetAlarmNotification_Parameter_Value(ByVal ParameterType As String, ByVal Value As Object, ByVal Name As String) As Boolean
    Function GetAlarmNotification_ParameterType_Strings() As String()
    Function GetAlarmNotification_Parameter_Value(ByVal ParameterType As String, ByVal Name As String) As Object
    Function GetAlarmNotification_Parameter_Values(ByVal Name As String) As Object()
    Function GetCSVAlarmNotificationStrings() As String()
    Sub SaveAlarmNotificationConfiguration(ByVal ConfigurationFilePath As String)
    Sub LoadAlarmNotificationConfiguration(ByVal ConfigurationFilePath As String)
    ''' <summary>
    ''' The import argument is written as Strings As String(), which is the same array type as the
    ''' other CSV imports.
    ''' </summary>
    Function CSVImportAlarmNotifications(ByVal Strings As String()) As String
    Function CSVAlarmNotificationHeaderString() As String

    ''' <summary>
    ''' Report records repeat the shape of the other named configuration areas, keyed by ReportName.
    ''' </summary>
    Function AddReport(ByVal ReportName As String) As Boolean
    Function RemoveReport(ByVal ReportName As String) As Boolean
    Function RemoveReports(ByVal ReportNames() As String) As Boolean
    Function GetReportNames() As String()
    Function SetReport_Parameter_Values(ByVal ParameterTypes() As String, ByVal Values() As Object, ByVal ReportName As String) As Boolean
    Function SetReport_Parameter_Value(ByVal ParameterType As String, ByVal Value As Object, ByVal ReportName As String) As Boolean
    Function GetReport_ParameterType_Strings() As String()
    Function GetReport_Parameter_Value(ByVal ParameterType As String, ByVal ReportName As String) As Object
    Function GetReport_Parameter_Values(ByVal ReportName As String) As Object()
    ''' <summary>
    ''' Takes an XML file name and returns a String array, separate from the report configuration
    ''' file passed to save and load.
    ''' </summary>
    Function GetReportList(ByVal XMLFileName As String) As String()
    Function GetCSVReportStrings() As String()
    Sub SaveReportConfiguration(ByVal ConfigurationFilePath As String)
    Sub LoadReportConfiguration(ByVal ConfigurationFilePath As String)
    Function CSVImportReports(ByVal ReportStrings() As String) As String
    Function CSVReportHeaderString() As String

    ''' <summary>
    ''' Recipe records repeat the same shape, keyed by RecipeName.
    ''' </summary>
    Function AddRecipe(ByVal RecipeName As String) As Boolean
    Function RemoveRecipe(ByVal RecipeName As String) As Boolean
    Function RemoveRecipes(ByVal RecipeNames() As String) As Boolean
    Function GetRecipeNames() As String()
    ''' <summary>
    ''' Takes ParameterTypes and Values with no separate Parameter argument, the same as the other
    ''' non-tag setters.
    ''' </summary>
    Function SetRecipe_Parameter_Values(ByVal ParameterTypes() As String, ByVal Values() As Object, ByVal RecipeName As String) As Boolean
    Function SetRecipe_Parameter_Value(ByVal ParameterType As String, ByVal Value As Object, ByVal RecipeName As String) As Boolean
    Function GetRecipe_ParameterType_Strings() As String()
    Function GetRecipe_Parameter_Value(ByVal ParameterType As String, ByVal RecipeName As String) As Object
    Function GetRecipe_Parameter_Values(ByVal RecipeName As String) As Object()
    Function GetCSVRecipeStrings() As String()
    ''' <summary>
    ''' Save and load are Subs taking the file path, as in the other unsecured areas.
    ''' </summary>
    Sub SaveRecipeConfiguration(ByVal ConfigurationFilePath As String)
    Sub LoadRecipeConfiguration(ByVal ConfigurationFilePath As String)
    Function CSVImportRecipes(ByVal RecipeStrings() As String) As String
    Function CSVRecipeHeaderString() As String

#End Region

#Region " Options Properties "

    ''' <summary>
    ''' Each unsecured configuration area gets three properties: a Boolean load-default flag, a
    ''' configuration file path and a last-used file path; the security area has the same three
    ''' values as methods instead.
    ''' </summary>
    Property LoadDefaultTagConfiguration() As Boolean
    Property TagConfigurationFilePath() As String
    Property LastUsedTagConfigurationFilePath() As String
    Property LoadDefaultDBConfiguration() As Boolean
    Property DBConfigurationFilePath() As String
    Property LastUsedDBConfigurationFilePath() As String
    Property LoadDefaultAlarmDBConfiguration() As Boolean
    Property AlarmDBConfigurationFilePath() As String
    Property LastUsedAlarmDBConfigurationFilePath() As String
    Property LoadDefaultAlarmNotificationConfiguration() As Boolean
    Property AlarmNotificationConfigurationFilePath() As String
    Property LastUsedAlarmNotificationConfigurationFilePath() As String
    Property LoadDefaultReportConfiguration() As Boolean
    Property ReportConfigurationFilePath() As String
    Property LastUsedReportConfigurationFilePath() As String
    Property LoadDefaultRecipeConfiguration() As Boolean
    Property RecipeConfigurationFilePath() As String
    Property LastUsedRecipeConfigurationFilePath() As String
    ''' <summary>
    ''' AutoRuntime is a Boolean and StartRuntimeDelay an Integer; no unit for the delay appears in
    ''' the contract.
    ''' </summary>
    Property AutoRuntime() As Boolean
    Property StartRuntimeDelay() As Integer
    ''' <summary>
    ''' The watchdog rate is an Integer; the per-client watchdog rate below is also passed as an
    ''' Integer.
    ''' </summary>
    Property OPCServerWatchDogRate() As Integer
    Property TimeStampFromOPC() As Boolean
    ''' <summary>
    ''' Error and transaction logging each pair a Boolean switch with a String path.
    ''' </summary>
    Property LogErrors() As Boolean
    Property LogErrorsPath() As String
    Property LogTransactions() As Boolean
    Property LogTransactionsPath() As String

    ''' <summary>
    ''' These take no path, unlike the configuration saves, so where the options are stored is left
    ''' to the implementation.
    ''' </summary>
    Sub SaveOptions()
    Sub LoadOptions()

#End Region

#Region " Other Interfaces "


    ''' <summary>
    ''' Start and stop return nothing; the read-only InRuntime and Stopped properties are what a
    ''' caller reads to see the resulting state.
    ''' </summary>
    Sub StartRuntime()
    Sub StopRuntime()
    ReadOnly Property InRuntime() As Boolean
    ReadOnly Property Stopped() As Boolean
    ''' <summary>
    ''' A Sub with no arguments or result.
    ''' </summary>
    Sub InitVariables()
    ''' <summary>
    ''' Three functions each take the same full OPC item string and return one piece of it: node
    ''' name, server name or short item name.
    ''' </summary>
    Function GetNodeNameFromFullOPCItem(ByVal FullOPCItem As String) As String
    Function GetServerNameFromFullOPCItem(ByVal FullOPCItem As String) As String
    Function GetShortItemNameFromFullOPCItem(ByVal FullOPCItem As String) As String
    Function GetListOfNetworkNodes() As String()
    ''' <summary>
    ''' Takes the AppGUID that the numbered browse functions also accept.
    ''' </summary>
    Sub DisconnectFromServers(ByVal AppGUID As String)
    Function GetListOfOPCServers(ByVal NodeName As String) As String()
    ''' <summary>
    ''' Numbered variants add arguments: the 2 form adds AppGUID and the 3 form adds an Integer
    ''' SpecVersion.
    ''' </summary>
    Function GetListOfOPCServers2(ByVal NodeName As String, ByVal AppGUID As String) As String()
    Function GetListOfOPCServers3(ByVal NodeName As String, ByVal AppGUID As String, ByVal SpecVersion As Integer) As String()
    ''' <summary>
    ''' GetOPCBranches2, 3 and 4 have identical parameter lists, so only the method name separates
    ''' them for a caller.
    ''' </summary>
    Function GetOPCBranches(ByVal NodeName As String, ByVal ServerName As String, Optional ByVal ReferencePath As String = "") As String()
    Function GetOPCBranches2(ByVal NodeName As String, ByVal AppGUID As String, ByVal ServerName As String, Optional ByVal ReferencePath As String = "") As String()
    Function GetOPCBranches3(ByVal NodeName As String, ByVal AppGUID As String, ByVal ServerName As String, Optional ByVal ReferencePath As String = "") As String()
    Function GetOPCBranches4(ByVal NodeName As String, ByVal AppGUID As String, ByVal ServerName As String, Optional ByVal ReferencePath As String = "") As String()
    ''' <summary>
    ''' GetBrowseOPCItems2 and 3 also share one signature; each form keeps the optional
    ''' ReferencePath defaulting to an empty String.
    ''' </summary>
    Function GetBrowseOPCItems(ByVal NodeName As String, ByVal ServerName As String, Optional ByVal ReferencePath As String = "") As String()
    Function GetBrowseOPCItems2(ByVal NodeName As String, ByVal AppGUID As String, ByVal ServerName As String, Optional ByVal ReferencePath As String = "") As String()
    Function GetBrowseOPCItems3(ByVal NodeName As String, ByVal AppGUID As String, ByVal ServerName As String, Optional ByVal ReferencePath As String = "") As String()

    ' Property Browsing
    Function GetPropertyItems(ByVal NodeName As String, ByVal AppGUID As String, ByVal ServerName As String, ByVal FullItemPath As String, ByVal PropertiesToReturn() As Boolean) As Object()

    ' Streaming Communication
    Sub RefreshChartData(ByVal ChartInstanceGUID As String, ByVal UpdateRate As Double, ByVal TimeFrame As Double, ByVal Tags() As String, ByRef wrapper As BroadcastTrendDataWrapper)
    ''' <summary>
    ''' The Sync form takes the same arguments as RefreshChartData except the ByRef wrapper.
    ''' </summary>
    Sub SyncRefreshChartData(ByVal ChartInstanceGUID As String, ByVal UpdateRate As Double, ByVal TimeFrame As Double, ByVal Tags() As String)
    ''' <summary>
    ''' Takes the chart GUID along with the rate and time frame, and returns an Object array that
    ''' the caller casts element by element.
    ''' </summary>
    Function SyncGetChartData(ByVal ChartInstanceGUID As String, ByVal UpdateRate As Double, ByVal TimeFrame As Double) As Object()
    ''' <summary>
    ''' The wrapper is passed ByRef, so the implementation may replace the caller's variable with a
    ''' different instance.
    ''' </summary>
    Sub RefreshLogData(ByVal NetworkNode_OPCSystemsInstanceGUID As String, ByVal LoggingGroup As String, ByVal LoggingType As Integer, ByVal LoggingRate As Double, ByVal Tags() As String, ByRef wrapper As BroadcastLogDataWrapper)
    ''' <summary>
    ''' Same arguments as RefreshLogData without the wrapper; SyncGetLogData takes only the instance
    ''' GUID and logging group.
    ''' </summary>
    Sub SyncRefreshLogData(ByVal NetworkNode_OPCSystemsInstanceGUID As String, ByVal LoggingGroup As String, ByVal LoggingType As Integer, ByVal LoggingRate As Double, ByVal Tags() As String)
    Function SyncGetLogData(ByVal NetworkNode_OPCSystemsInstanceGUID As String, ByVal LoggingGroup As String) As Object()
    ''' <summary>
    ''' Alarm log refresh takes only the instance GUID and logging group, with no tags or rate.
    ''' </summary>
    Sub RefreshAlarmLogData(ByVal NetworkNode_OPCSystemsInstanceGUID As String, ByVal LoggingGroup As String, ByRef wrapper As BroadcastAlarmLogDataWrapper)
    Sub SyncRefreshAlarmLogData(ByVal NetworkNode_OPCSystemsInstanceGUID As String, ByVal LoggingGroup As String)
    ''' <summary>
    ''' The WithUser variant has exactly the same parameters as the plain Sync form.
    ''' </summary>
    Sub SyncRefreshAlarmLogDataWithUser(ByVal NetworkNode_OPCSystemsInstanceGUID As String, ByVal LoggingGroup As String)
    Function SyncGetAlarmLogData(ByVal NetworkNode_OPCSystemsInstanceGUID As String, ByVal LoggingGroup As String) As Object()
    ''' <summary>
    ''' Plain and Specific refreshes take identical arguments, a GUID, a tag array and a ByRef
    ''' wrapper.
    ''' </summary>
    Sub RefreshClientTagData(ByVal NetworkNode_OPCSystemsInstanceGUID As String, ByVal Tags() As String, ByRef wrapper As BroadcastClientDataWrapper)
    Sub RefreshSpecificClientTagData(ByVal NetworkNode_OPCSystemsInstanceGUID As String, ByVal Tags() As String, ByRef wrapper As BroadcastClientDataWrapper)
    ''' <summary>
    ''' Sync forms drop the wrapper; the client tag set is keyed by the instance GUID.
    ''' </summary>
    Sub SyncRefreshClientTagData(ByVal NetworkNode_OPCSystemsInstanceGUID As String, ByVal Tags() As String)
    Sub SyncRefreshSpecificClientTagData(ByVal NetworkNode_OPCSystemsInstanceGUID As String, ByVal Tags() As String)
    ''' <summary>
    ''' Adds an Integer WatchDogRate to the plain Sync refresh.
    ''' </summary>
    Sub SyncRefreshClientTagDataWithWatchDogRate(ByVal NetworkNode_OPCSystemsInstanceGUID As String, ByVal Tags() As String, ByVal WatchDogRate As Integer)
    ''' <summary>
    ''' Adds both WatchDogRate and a RefreshingAllTags flag to the Specific Sync refresh.
    ''' </summary>
    Sub SyncRefreshSpecificClientTagDataWithWatchDogRate(ByVal NetworkNode_OPCSystemsInstanceGUID As String, ByVal Tags() As String, ByVal WatchDogRate As Integer, ByVal RefreshingAllTags As Boolean)
    ''' <summary>
    ''' Takes only the instance GUID and returns an Object array.
    ''' </summary>
    Function SyncGetClientTagData(ByVal NetworkNode_OPCSystemsInstanceGUID As String) As Object()
    ''' <summary>
    ''' Alarm refreshes are keyed by a single alarm instance GUID with no tag list.
    ''' </summary>
    Sub RefreshAlarmData(ByVal AlarmInstanceGUID As String, ByRef wrapper As BroadcastAlarmDataWrapper)
    ''' <summary>
    ''' Sync and WithUser forms take only the GUID; SyncGetAlarmData takes the same GUID and returns
    ''' an Object array.
    ''' </summary>
    Sub SyncRefreshAlarmData(ByVal AlarmInstanceGUID As String)
    Sub SyncRefreshAlarmDataWithUser(ByVal AlarmInstanceGUID As String)
    Function SyncGetAlarmData(ByVal AlarmInstanceGUID As String) As Object()

    ' Write OPC Tag Values
    Sub WriteTagValues(ByVal Tags() As String, ByVal Values() As Object)
    ''' <summary>
    ''' Tags, Values and TimeStamps are separate arrays handed over together; the second form
    ''' carries timestamps as strings instead of DateTime values.
    ''' </summary>
    Sub WriteTagValuesWithTimeStamps(ByVal Tags() As String, ByVal Values() As Object, ByVal TimeStamps() As DateTime)
    Sub WriteTagValuesWithTimeStampValues(ByVal Tags() As String, ByVal Values() As Object, ByVal TimeStampValues() As String)
    'Sets Values With Event Data
    Sub WriteTagValuesWithEventData(ByVal OperatorName As String, ByVal Tags() As String, ByVal Values() As Object, ByVal IncludeTimeStamps() As Boolean, ByVal TimeStampValues() As String, ByVal IncludeEventData() As Boolean, ByVal EventDescriptions() As String, ByVal EventPriorities() As Integer, ByVal EventGroups() As String)

    ' Remove Communication
    Sub RemoveTrendBroadcasts(ByVal NetworkNode_GUIDToRemove As String, ByVal ChartInstanceGUIDToRemove As String, ByVal RefreshConnections As Boolean)
    ''' <summary>
    ''' Log, alarm log and client tag removals take one GUID, while trend and alarm removals take a
    ''' node GUID and an instance GUID; each has a RefreshConnections flag.
    ''' </summary>
    Sub RemoveLogBroadcasts(ByVal GUIDToRemove As String, ByVal RefreshConnections As Boolean)
    Sub RemoveAlarmLogBroadcasts(ByVal GUIDToRemove As String, ByVal RefreshConnections As Boolean)
    Sub RemoveClientTagBroadcasts(ByVal GUIDToRemove As String, ByVal RefreshConnections As Boolean)
    Sub RemoveAlarmBroadcasts(ByVal NetworkNode_GUIDToRemove As String, ByVal AlarmInstanceGUIDToRemove As String, ByVal RefreshConnections As Boolean)

    ' History
    Sub HistoryChartData(ByVal ChartInstanceGUID As String, ByVal HistoryTags() As String, ByVal FullTagPaths() As String, ByVal StatProcessing() As Integer, ByVal StartDateTime As DateTime, ByVal EndDateTime As DateTime, ByVal TimeFrame As Double, ByVal SampleRate As Double, ByVal HistoryMatchingIndex As Integer, ByRef SendTrendDataWrapper As BroadcastTrendDataWrapper)
    ''' <summary>
    ''' The Sync form matches HistoryChartData minus the ByRef wrapper; HistoryTags, FullTagPaths
    ''' and StatProcessing are separate arrays passed together.
    ''' </summary>
    Sub SyncHistoryChartData(ByVal ChartInstanceGUID As String, ByVal HistoryTags() As String, ByVal FullTagPaths() As String, ByVal StatProcessing() As Integer, ByVal StartDateTime As DateTime, ByVal EndDateTime As DateTime, ByVal TimeFrame As Double, ByVal SampleRate As Double, ByVal HistoryMatchingIndex As Integer)
    ''' <summary>
    ''' Same as the DateTime form except the start and end are passed as strings.
    ''' </summary>
    Sub HistoryChartDataWithStrings(ByVal ChartInstanceGUID As String, ByVal HistoryTags() As String, ByVal FullTagPaths() As String, ByVal StatProcessing() As Integer, ByVal StartDateTime As String, ByVal EndDateTime As String, ByVal TimeFrame As Double, ByVal SampleRate As Double, ByVal HistoryMatchingIndex As Integer, ByRef SendTrendDataWrapper As BroadcastTrendDataWrapper)
    ''' <summary>
    ''' String-dated Sync form, again without the wrapper.
    ''' </summary>
    Sub SyncHistoryChartDataWithStrings(ByVal ChartInstanceGUID As String, ByVal HistoryTags() As String, ByVal FullTagPaths() As String, ByVal StatProcessing() As Integer, ByVal StartDateTime As String, ByVal EndDateTime As String, ByVal TimeFrame As Double, ByVal SampleRate As Double, ByVal HistoryMatchingIndex As Integer)
    ''' <summary>
    ''' Returns a Double sample rate from the tag list and time frame, the same value types
    ''' HistoryChartData takes for SampleRate and TimeFrame.
    ''' </summary>
    Function GetHistorySampleRate(ByVal HistoryTags() As String, ByVal TimeFrame As Double) As Double
    ''' <summary>
    ''' Alarm history takes a GUID, a start and end DateTime and a matching index, plus a ByRef
    ''' wrapper.
    ''' </summary>
    Sub HistoryAlarmData(ByVal AlarmInstanceGUID As String, ByVal StartDateTime As DateTime, ByVal EndDateTime As DateTime, ByVal HistoryMatchingIndex As Integer, ByRef SendAlarmDataWrapper As BroadcastAlarmDataWrapper)
    ''' <summary>
    ''' Sync alarm history drops the wrapper and otherwise matches HistoryAlarmData.
    ''' </summary>
    Sub SyncHistoryAlarmData(ByVal AlarmInstanceGUID As String, ByVal StartDateTime As DateTime, ByVal EndDateTime As DateTime, ByVal HistoryMatchingIndex As Integer)
    ''' <summary>
    ''' String-dated forms; the WithUser variant below has the same parameters as the plain Sync
    ''' form.
    ''' </summary>
    Sub HistoryAlarmDataWithStrings(ByVal AlarmInstanceGUID As String, ByVal StartDateTime As String, ByVal EndDateTime As String, ByVal HistoryMatchingIndex As Integer, ByRef SendAlarmDataWrapper As BroadcastAlarmDataWrapper)
    Sub SyncHistoryAlarmDataWithStrings(ByVal AlarmInstanceGUID As String, ByVal StartDateTime As String, ByVal EndDateTime As String, ByVal HistoryMatchingIndex As Integer)
    Sub SyncHistoryAlarmDataWithStringsAndUser(ByVal AlarmInstanceGUID As String, ByVal StartDateTime As String, ByVal EndDateTime As String, ByVal HistoryMatchingIndex As Integer)

    'Alarm Viewer Specific
    Sub AckAlarms(ByVal AlarmIDs() As String)
    ''' <summary>
    ''' Same alarm ID array as AckAlarms plus a User string.
    ''' </summary>
    Sub AckAlarmsWithUser(ByVal AlarmIDs() As String, ByVal User As String)

#End Region
End Interface

#Region " Delegates "

' Delegates for OPCSystems Interface
Public Delegate Sub TrendDataArrivedHandler(ByVal trendData As Object())
''' <summary>
''' Takes a single Object array and returns nothing, the same shape as TrendDataArrivedHandler.
''' </summary>
Public Delegate Sub LogDataArrivedHandler(ByVal logData As Object())
''' <summary>
''' The signature the MessageArrived event uses: one String argument, no return value.
''' </summary>
Public Delegate Sub MessageArrivedHandler(ByVal msg As String)


#End Region
