// Stand-in for the OPC Systems Service, the server program behind OPCSystemsInterface.IOPCSystems
// that OPCSystemsComponent reaches over .NET Remoting. The real service talks to OPC servers and
// commands other machines; it is not in the project and can't be had. This one keeps in memory
// what its callers store (tags in nested groups, the five named configurations, options, named
// objects) and answers from that; OPC browsing answers from a browse file. It is never licensed.
// The members that nothing in the project calls throw NotImplementedException.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Text;
using OPCSystemsInterface;

namespace OPCSystemsService
{
    public class OPCSystemsService : MarshalByRefObject, IOPCSystems
    {
        // Separates the groups of a path and the tag name after them, and the levels of a browse file line
        const char Separator = '\\';

        // One tag's values or one named configuration's parameter values, by column:
        // "Parameter.PropertyType" for a tag, the parameter type for a configuration
        class Item : SortedDictionary<string, object>
        {
            public object Get(string column)
            {
                object value;
                TryGetValue(column, out value);
                return value;
            }
        }

        class TagGroup
        {
            public readonly SortedDictionary<string, TagGroup> Groups = new SortedDictionary<string, TagGroup>();
            public readonly SortedDictionary<string, Item> Tags = new SortedDictionary<string, Item>();
        }

        // Data logging, alarm logging, alarm notification, recipe and report configurations
        class Configuration
        {
            readonly string keyColumn;
            readonly SortedDictionary<string, Item> items = new SortedDictionary<string, Item>();

            public Configuration(string keyColumn)
            {
                this.keyColumn = keyColumn;
            }

            public string[] Names() { return items.Keys.ToArray(); }
            public bool Add(string name) { if (items.ContainsKey(name)) return false; items.Add(name, new Item()); return true; }
            public bool Remove(string name) { return items.Remove(name); }
            public string[] Types() { return Distinct(items.Values.SelectMany(item => item.Keys)); }
            public object Get(string type, string name) { Item item = Find(name); return item == null ? null : item.Get(type); }
            public object[] Values(string name) { Item item = Find(name); return item == null ? null : Types().Select(item.Get).ToArray(); }
            public bool Set(string type, object value, string name) { return Set(new[] { type }, new[] { value }, name); }

            public bool Set(string[] types, object[] values, string name)
            {
                Item item = Find(name);
                if (item == null)
                    return false;
                for (int i = 0; i < types.Length; i++)
                    item[types[i]] = values[i];
                return true;
            }

            public string Header() { return CsvLine(new[] { keyColumn }.Concat(Types())); }

            public string[] Export()
            {
                string[] types = Types();
                return items.Select(item => CsvLine(new[] { item.Key }.Concat(types.Select(type => Text(item.Value.Get(type)))))).ToArray();
            }

            public string Import(string[] lines)
            {
                return OPCSystemsService.Import(lines, keyColumn, name => Find(name) ?? (items[name] = new Item()));
            }

            public void Save(string path) { File.WriteAllLines(path, new[] { Header() }.Concat(Export())); }
            public void Load(string path) { items.Clear(); Import(File.ReadAllLines(path)); }

            Item Find(string name)
            {
                Item item;
                items.TryGetValue(name, out item);
                return item;
            }
        }

        readonly int version;
        readonly string[] browseItems;
        TagGroup tags = new TagGroup();
        readonly Configuration dataLogging = new Configuration("Logging Group Name");
        readonly Configuration alarmLogging = new Configuration("Logging Group Name");
        readonly Configuration alarmNotifications = new Configuration("Notification Group Name");
        readonly Configuration recipes = new Configuration("Logging Group Name");
        readonly Configuration reports = new Configuration("Logging Group Name");
        readonly Dictionary<string, string> options = new Dictionary<string, string>();
        readonly Dictionary<string, object> objects = new Dictionary<string, object>();
        bool inRuntime;

        // The client instances (AppGUID) that have browsed OPC servers through this service
        public readonly SortedSet<string> BrowseClients = new SortedSet<string>();

        // version: what GetVersion answers; browseFile: one full OPC item path a line,
        // Server\Branch\...\Item, or null for none
        public OPCSystemsService(int version, string browseFile)
        {
            this.version = version;
            browseItems = browseFile == null ? new string[0] : File.ReadAllLines(browseFile).Where(line => line.Trim() != "").ToArray();
        }

        // Served for as long as the program runs
        public override object InitializeLifetimeService()
        {
            return null;
        }

        #region Helpers

        static string[] Distinct(IEnumerable<string> names)
        {
            return names.Distinct().OrderBy(name => name, StringComparer.Ordinal).ToArray();
        }

        static string Join(string path, string name)
        {
            return path == "" ? name : path + Separator + name;
        }

        static string Column(string parameter, string propertyType)
        {
            return parameter + "." + propertyType;
        }

        static bool IsTrue(object value)
        {
            return string.Equals(Convert.ToString(value, CultureInfo.InvariantCulture), "True", StringComparison.OrdinalIgnoreCase);
        }

        static string Text(object value)
        {
            string[] values = value as string[];
            return values != null ? string.Join(";", values) : Convert.ToString(value, CultureInfo.InvariantCulture);
        }

        static string CsvLine(IEnumerable<string> fields)
        {
            return string.Join(",", fields.Select(field => field == null ? "" :
                field.IndexOfAny(new[] { ',', '"' }) < 0 ? field : "\"" + field.Replace("\"", "\"\"") + "\""));
        }

        static string[] CsvFields(string line)
        {
            List<string> fields = new List<string>();
            StringBuilder field = new StringBuilder();
            bool quoted = false;
            for (int i = 0; i < line.Length; i++)
            {
                char c = line[i];
                if (quoted && c == '"' && i + 1 < line.Length && line[i + 1] == '"') { field.Append(c); i++; }
                else if (c == '"') quoted = !quoted;
                else if (c == ',' && !quoted) { fields.Add(field.ToString()); field.Clear(); }
                else field.Append(c);
            }
            fields.Add(field.ToString());
            return fields.ToArray();
        }

        // The header line first, then one item a line: creates or updates the item named in the
        // key column and sets the values of the other columns that are not empty
        static string Import(string[] lines, string keyColumn, Func<string, Item> itemFor)
        {
            if (lines == null || lines.Length == 0)
                return "Nothing imported: there is no header line";
            string[] header = CsvFields(lines[0]);
            int key = Array.IndexOf(header, keyColumn);
            if (key < 0)
                return "Nothing imported: the header has no " + keyColumn + " column";
            int count = 0;
            foreach (string line in lines.Skip(1).Where(line => line.Trim() != ""))
            {
                string[] fields = CsvFields(line);
                Item item = itemFor(fields[key]);
                for (int i = 0; i < header.Length && i < fields.Length; i++)
                    if (i != key && fields[i] != "")
                        item[header[i]] = fields[i];
                count++;
            }
            return count + " imported";
        }

        TagGroup FindGroup(string path)
        {
            TagGroup group = tags;
            if (!string.IsNullOrEmpty(path))
                foreach (string name in path.Split(Separator))
                    if (!group.Groups.TryGetValue(name, out group))
                        return null;
            return group;
        }

        Item FindTag(string tagName, string referenceGroup)
        {
            TagGroup group = FindGroup(referenceGroup);
            Item tag = null;
            if (group != null)
                group.Tags.TryGetValue(tagName, out tag);
            return tag;
        }

        // The tag at a full path (groups and tag name), made with its groups where missing
        Item TagAt(string path)
        {
            string[] names = path.Split(Separator);
            TagGroup group = tags;
            foreach (string name in names.Take(names.Length - 1))
            {
                TagGroup child;
                if (!group.Groups.TryGetValue(name, out child))
                    group.Groups.Add(name, child = new TagGroup());
                group = child;
            }
            Item tag;
            if (!group.Tags.TryGetValue(names.Last(), out tag))
                group.Tags.Add(names.Last(), tag = new Item());
            return tag;
        }

        // Every tag in the group and its groups, by full path
        static IEnumerable<KeyValuePair<string, Item>> AllTags(TagGroup group, string path)
        {
            foreach (KeyValuePair<string, Item> tag in group.Tags)
                yield return new KeyValuePair<string, Item>(Join(path, tag.Key), tag.Value);
            foreach (KeyValuePair<string, TagGroup> child in group.Groups)
                foreach (KeyValuePair<string, Item> tag in AllTags(child.Value, Join(path, child.Key)))
                    yield return tag;
        }

        IEnumerable<string> AllColumns()
        {
            return AllTags(tags, "").SelectMany(tag => tag.Value.Keys);
        }

        // The parameters of a tag whose "Trend Point" property is True
        static IEnumerable<string> TrendPointParameters(Item tag)
        {
            const string trendPoint = ".Trend Point";
            return tag.Where(value => value.Key.EndsWith(trendPoint) && IsTrue(value.Value))
                .Select(value => value.Key.Substring(0, value.Key.Length - trendPoint.Length));
        }

        // The options are kept as text, by property name
        string Option([CallerMemberName] string name = null)
        {
            string value;
            return options.TryGetValue(name, out value) ? value : "";
        }

        void SetOption(object value, [CallerMemberName] string name = null)
        {
            options[name] = Convert.ToString(value, CultureInfo.InvariantCulture);
        }

        static string OptionsFilePath
        {
            get { return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "OPCSystemsService.options"); }
        }

        // The browse file's branches (or items) right below the server and reference path
        string[] Browse(string serverName, string referencePath, bool branches)
        {
            string prefix = serverName + Separator + (string.IsNullOrEmpty(referencePath) ? "" : referencePath + Separator);
            return browseItems.Where(line => line.StartsWith(prefix)).Select(line => line.Substring(prefix.Length).Split(Separator))
                .Where(rest => (rest.Length > 1) == branches).Select(rest => rest[0]).Distinct().ToArray();
        }

        string[] BrowseFor(string appGUID, string[] result)
        {
            BrowseClients.Add(appGUID);
            return result;
        }

        #endregion

        #region Called by OPCSystemsComponent

        public object GetOPCSystemsObject(string ObjectName) { object value; objects.TryGetValue(ObjectName, out value); return value; }
        public bool SetOPCSystemsObject(string ObjectName, object Value) { objects[ObjectName] = Value; return true; }
        public int GetVersion() => version;
        public string GetLicenseString() => "Not licensed: this stand-in for the OPC Systems Service is never licensed";
        public bool GetFullyLicensed() => false;
        public string[] GetAllAlarmGroups() => Distinct(AllTags(tags, "").SelectMany(tag => tag.Value.Where(value => value.Key.EndsWith(".Alarm Group"))).Select(value => Text(value.Value)).Where(name => name != ""));

        public bool AddTag(string TagName, string ReferenceGroup = "")
        {
            TagGroup group = FindGroup(ReferenceGroup);
            if (group == null || group.Tags.ContainsKey(TagName))
                return false;
            group.Tags.Add(TagName, new Item());
            return true;
        }

        public bool RemoveTag(string TagName, string ReferenceGroup = "") { TagGroup group = FindGroup(ReferenceGroup); return group != null && group.Tags.Remove(TagName); }
        public string[] GetTagNames(string ReferenceGroup = "") { TagGroup group = FindGroup(ReferenceGroup); return group == null ? new string[0] : group.Tags.Keys.ToArray(); }
        public string[] GetTrendPointTagNames(string ReferenceGroup = "") { TagGroup group = FindGroup(ReferenceGroup); return group == null ? new string[0] : group.Tags.Where(tag => TrendPointParameters(tag.Value).Any()).Select(tag => tag.Key).ToArray(); }
        public string[] GetTrendPointParameterNames(string TagName, string ReferenceGroup = "") { Item tag = FindTag(TagName, ReferenceGroup); return tag == null ? new string[0] : TrendPointParameters(tag).ToArray(); }

        // The field names of a data logging group: Tag.Parameter of each tag parameter whose
        // "Data Logging Group" property names the group
        public string[] GetHistoryTagNames(string DBGroup) => AllTags(tags, "").SelectMany(tag => tag.Value
            .Where(value => value.Key.EndsWith(".Data Logging Group") && Text(value.Value) == DBGroup)
            .Select(value => tag.Key + "." + value.Key.Substring(0, value.Key.LastIndexOf('.')))).ToArray();

        public bool SetTag_Parameter_Values(string[] Parameters, string[] ParameterTypes, object[] Values, string TagName, string ReferenceGroup = "")
        {
            Item tag = FindTag(TagName, ReferenceGroup);
            if (tag == null)
                return false;
            for (int i = 0; i < Parameters.Length; i++)
                tag[Column(Parameters[i], ParameterTypes[i])] = Values[i];
            return true;
        }

        public bool SetTag_Parameter_Value(string Parameter, string ParameterType, object Value, string TagName, string ReferenceGroup = "") => SetTag_Parameter_Values(new[] { Parameter }, new[] { ParameterType }, new[] { Value }, TagName, ReferenceGroup);
        public string[] GetTag_Parameter_Strings() => Distinct(AllColumns().Select(column => column.Substring(0, column.LastIndexOf('.'))));
        public string[] GetTag_ParameterType_Strings() => Distinct(AllColumns().Select(column => column.Substring(column.LastIndexOf('.') + 1)));
        public object GetTag_Parameter_Value(string Parameter, string ParameterType, string TagName, string ReferenceGroup = "") { Item tag = FindTag(TagName, ReferenceGroup); return tag == null ? null : tag.Get(Column(Parameter, ParameterType)); }
        public object[] GetTag_Parameter_Values(string Parameter, string TagName, string ReferenceGroup = "") { Item tag = FindTag(TagName, ReferenceGroup); return tag == null ? null : GetTag_ParameterType_Strings().Select(type => tag.Get(Column(Parameter, type))).ToArray(); }

        public string[] GetCSVTagStrings()
        {
            string[] columns = Distinct(AllColumns());
            return AllTags(tags, "").Select(tag => CsvLine(new[] { tag.Key }.Concat(columns.Select(column => Text(tag.Value.Get(column)))))).ToArray();
        }

        public string CSVHeaderString() => CsvLine(new[] { "Tag" }.Concat(Distinct(AllColumns())));
        public string CSVImport(string[] TagStrings) => Import(TagStrings, "Tag", TagAt);
        public void SaveConfiguration(string ConfigurationFilePath) => File.WriteAllLines(ConfigurationFilePath, new[] { CSVHeaderString() }.Concat(GetCSVTagStrings()));
        public void LoadConfiguration(string ConfigurationFilePath) { tags = new TagGroup(); CSVImport(File.ReadAllLines(ConfigurationFilePath)); }

        public bool AddGroup(string GroupName, string ReferenceGroup = "")
        {
            TagGroup group = FindGroup(ReferenceGroup);
            if (group == null || group.Groups.ContainsKey(GroupName))
                return false;
            group.Groups.Add(GroupName, new TagGroup());
            return true;
        }

        public bool RemoveGroup(string GroupName, string ReferenceGroup = "") { TagGroup group = FindGroup(ReferenceGroup); return group != null && group.Groups.Remove(GroupName); }

        public bool RenameGroup(string OldGroupName, string NewGroupName, string ReferenceGroup = "")
        {
            TagGroup group = FindGroup(ReferenceGroup), renamed;
            if (group == null || !group.Groups.TryGetValue(OldGroupName, out renamed) || group.Groups.ContainsKey(NewGroupName))
                return false;
            group.Groups.Remove(OldGroupName);
            group.Groups.Add(NewGroupName, renamed);
            return true;
        }

        public string[] GetGroupNames(string ReferenceGroup = "") { TagGroup group = FindGroup(ReferenceGroup); return group == null ? new string[0] : group.Groups.Keys.ToArray(); }
        public string[] GetTrendPointGroupNames(string ReferenceGroup = "") { TagGroup group = FindGroup(ReferenceGroup); return group == null ? new string[0] : group.Groups.Where(child => AllTags(child.Value, "").Any(tag => TrendPointParameters(tag.Value).Any())).Select(child => child.Key).ToArray(); }

        public void DeleteAllTags() => DeleteAllTags(tags);

        static void DeleteAllTags(TagGroup group)
        {
            group.Tags.Clear();
            foreach (TagGroup child in group.Groups.Values)
                DeleteAllTags(child);
        }

        public bool AddDB(string DBName) => dataLogging.Add(DBName);
        public bool RemoveDB(string DBName) => dataLogging.Remove(DBName);
        public string[] GetDBNames() => dataLogging.Names();
        public bool SetDB_Parameter_Values(string[] ParameterTypes, object[] Values, string DBName) => dataLogging.Set(ParameterTypes, Values, DBName);
        public bool SetDB_Parameter_Value(string ParameterType, object Value, string DBName) => dataLogging.Set(ParameterType, Value, DBName);
        public string[] GetDB_ParameterType_Strings() => dataLogging.Types();
        public object GetDB_Parameter_Value(string ParameterType, string DBName) => dataLogging.Get(ParameterType, DBName);
        public object[] GetDB_Parameter_Values(string DBName) => dataLogging.Values(DBName);
        public string[] GetCSVDBStrings() => dataLogging.Export();
        public void SaveDBConfiguration(string ConfigurationFilePath) => dataLogging.Save(ConfigurationFilePath);
        public void LoadDBConfiguration(string ConfigurationFilePath) => dataLogging.Load(ConfigurationFilePath);
        public string CSVImportDBs(string[] DBStrings) => dataLogging.Import(DBStrings);
        public string CSVDBHeaderString() => dataLogging.Header();

        public bool AddAlarmDB(string DBName) => alarmLogging.Add(DBName);
        public bool RemoveAlarmDB(string DBName) => alarmLogging.Remove(DBName);
        public string[] GetAlarmDBNames() => alarmLogging.Names();
        public bool SetAlarmDB_Parameter_Values(string[] ParameterTypes, object[] Values, string DBName) => alarmLogging.Set(ParameterTypes, Values, DBName);
        public bool SetAlarmDB_Parameter_Value(string ParameterType, object Value, string DBName) => alarmLogging.Set(ParameterType, Value, DBName);
        public string[] GetAlarmDB_ParameterType_Strings() => alarmLogging.Types();
        public object GetAlarmDB_Parameter_Value(string ParameterType, string DBName) => alarmLogging.Get(ParameterType, DBName);
        public object[] GetAlarmDB_Parameter_Values(string DBName) => alarmLogging.Values(DBName);
        public string[] GetCSVAlarmDBStrings() => alarmLogging.Export();
        public void SaveAlarmDBConfiguration(string ConfigurationFilePath) => alarmLogging.Save(ConfigurationFilePath);
        public void LoadAlarmDBConfiguration(string ConfigurationFilePath) => alarmLogging.Load(ConfigurationFilePath);
        public string CSVImportAlarmDBs(string[] DBStrings) => alarmLogging.Import(DBStrings);
        public string CSVAlarmDBHeaderString() => alarmLogging.Header();

        public bool AddAlarmNotification(string Name) => alarmNotifications.Add(Name);
        public bool RemoveAlarmNotification(string Name) => alarmNotifications.Remove(Name);
        public string[] GetAlarmNotificationNames() => alarmNotifications.Names();
        public bool SetAlarmNotification_Parameter_Values(string[] ParameterTypes, object[] Values, string Name) => alarmNotifications.Set(ParameterTypes, Values, Name);
        public bool SetAlarmNotification_Parameter_Value(string ParameterType, object Value, string Name) => alarmNotifications.Set(ParameterType, Value, Name);
        public string[] GetAlarmNotification_ParameterType_Strings() => alarmNotifications.Types();
        public object GetAlarmNotification_Parameter_Value(string ParameterType, string Name) => alarmNotifications.Get(ParameterType, Name);
        public object[] GetAlarmNotification_Parameter_Values(string Name) => alarmNotifications.Values(Name);
        public string[] GetCSVAlarmNotificationStrings() => alarmNotifications.Export();
        public void SaveAlarmNotificationConfiguration(string ConfigurationFilePath) => alarmNotifications.Save(ConfigurationFilePath);
        public void LoadAlarmNotificationConfiguration(string ConfigurationFilePath) => alarmNotifications.Load(ConfigurationFilePath);
        public string CSVImportAlarmNotifications(string[] Strings) => alarmNotifications.Import(Strings);
        public string CSVAlarmNotificationHeaderString() => alarmNotifications.Header();

        public bool AddReport(string ReportName) => reports.Add(ReportName);
        public bool RemoveReport(string ReportName) => reports.Remove(ReportName);
        public string[] GetReportNames() => reports.Names();
        public bool SetReport_Parameter_Values(string[] ParameterTypes, object[] Values, string ReportName) => reports.Set(ParameterTypes, Values, ReportName);
        public bool SetReport_Parameter_Value(string ParameterType, object Value, string ReportName) => reports.Set(ParameterType, Value, ReportName);
        public string[] GetReport_ParameterType_Strings() => reports.Types();
        public object GetReport_Parameter_Value(string ParameterType, string ReportName) => reports.Get(ParameterType, ReportName);
        public object[] GetReport_Parameter_Values(string ReportName) => reports.Values(ReportName);
        public string[] GetCSVReportStrings() => reports.Export();
        public void SaveReportConfiguration(string ConfigurationFilePath) => reports.Save(ConfigurationFilePath);
        public void LoadReportConfiguration(string ConfigurationFilePath) => reports.Load(ConfigurationFilePath);
        public string CSVImportReports(string[] ReportStrings) => reports.Import(ReportStrings);
        public string CSVReportHeaderString() => reports.Header();

        public bool AddRecipe(string RecipeName) => recipes.Add(RecipeName);
        public bool RemoveRecipe(string RecipeName) => recipes.Remove(RecipeName);
        public string[] GetRecipeNames() => recipes.Names();
        public bool SetRecipe_Parameter_Values(string[] ParameterTypes, object[] Values, string RecipeName) => recipes.Set(ParameterTypes, Values, RecipeName);
        public bool SetRecipe_Parameter_Value(string ParameterType, object Value, string RecipeName) => recipes.Set(ParameterType, Value, RecipeName);
        public string[] GetRecipe_ParameterType_Strings() => recipes.Types();
        public object GetRecipe_Parameter_Value(string ParameterType, string RecipeName) => recipes.Get(ParameterType, RecipeName);
        public object[] GetRecipe_Parameter_Values(string RecipeName) => recipes.Values(RecipeName);
        public string[] GetCSVRecipeStrings() => recipes.Export();
        public void SaveRecipeConfiguration(string ConfigurationFilePath) => recipes.Save(ConfigurationFilePath);
        public void LoadRecipeConfiguration(string ConfigurationFilePath) => recipes.Load(ConfigurationFilePath);
        public string CSVImportRecipes(string[] RecipeStrings) => recipes.Import(RecipeStrings);
        public string CSVRecipeHeaderString() => recipes.Header();

        public bool LoadDefaultTagConfiguration { get => IsTrue(Option()); set => SetOption(value); }
        public string TagConfigurationFilePath { get => Option(); set => SetOption(value); }
        public bool LoadDefaultDBConfiguration { get => IsTrue(Option()); set => SetOption(value); }
        public string DBConfigurationFilePath { get => Option(); set => SetOption(value); }
        public bool LoadDefaultAlarmDBConfiguration { get => IsTrue(Option()); set => SetOption(value); }
        public string AlarmDBConfigurationFilePath { get => Option(); set => SetOption(value); }
        public bool LoadDefaultAlarmNotificationConfiguration { get => IsTrue(Option()); set => SetOption(value); }
        public string AlarmNotificationConfigurationFilePath { get => Option(); set => SetOption(value); }
        public bool LoadDefaultReportConfiguration { get => IsTrue(Option()); set => SetOption(value); }
        public string ReportConfigurationFilePath { get => Option(); set => SetOption(value); }
        public bool LoadDefaultRecipeConfiguration { get => IsTrue(Option()); set => SetOption(value); }
        public string RecipeConfigurationFilePath { get => Option(); set => SetOption(value); }
        public bool AutoRuntime { get => IsTrue(Option()); set => SetOption(value); }
        public int StartRuntimeDelay { get => Option() == "" ? 0 : int.Parse(Option()); set => SetOption(value); }
        public int OPCServerWatchDogRate { get => Option() == "" ? 0 : int.Parse(Option()); set => SetOption(value); }
        public bool TimeStampFromOPC { get => IsTrue(Option()); set => SetOption(value); }

        // Writes and reads the options, one Name=Value a line, in a file beside the program
        public void SaveOptions() => File.WriteAllLines(OptionsFilePath, options.Select(option => option.Key + "=" + option.Value));

        public void LoadOptions()
        {
            foreach (string line in File.ReadAllLines(OptionsFilePath))
                options[line.Substring(0, line.IndexOf('='))] = line.Substring(line.IndexOf('=') + 1);
        }

        public void StartRuntime() => inRuntime = true;
        public void StopRuntime() => inRuntime = false;
        public bool InRuntime => inRuntime;

        // Every variant browses the browse file; the ones that an AppGUID calls remember the client.
        // The older item browses return 32000 items at most, as they did in the service.
        public string[] GetListOfOPCServers(string NodeName) => browseItems.Select(line => line.Split(Separator)[0]).Distinct().ToArray();
        /// <summary>
        /// NodeName is never read here: the list comes from the first level of every browse file
        /// line, whatever node is asked. The real service lists the OPC servers found on the named
        /// network node.
        /// </summary>
        public string[] GetListOfOPCServers2(string NodeName, string AppGUID) => BrowseFor(AppGUID, GetListOfOPCServers(NodeName));
        /// <summary>
        /// SpecVersion is ignored as well as NodeName, so every OPC specification version gets the
        /// same server list from the browse file.
        /// </summary>
        public string[] GetListOfOPCServers3(string NodeName, string AppGUID, int SpecVersion) => BrowseFor(AppGUID, GetListOfOPCServers(NodeName));
        /// <summary>
        /// NodeName is ignored: branches come from the browse file for any node. The real service
        /// browses the server on the node it is given.
        /// </summary>
        public string[] GetOPCBranches(string NodeName, string ServerName, string ReferencePath = "") => Browse(ServerName, ReferencePath, true);
        public string[] GetOPCBranches2(string NodeName, string AppGUID, string ServerName, string ReferencePath = "") => BrowseFor(AppGUID, Browse(ServerName, ReferencePath, true));
        public string[] GetOPCBranches3(string NodeName, string AppGUID, string ServerName, string ReferencePath = "") => BrowseFor(AppGUID, Browse(ServerName, ReferencePath, true));
        public string[] GetOPCBranches4(string NodeName, string AppGUID, string ServerName, string ReferencePath = "") => BrowseFor(AppGUID, Browse(ServerName, ReferencePath, true));
        public string[] GetBrowseOPCItems(string NodeName, string ServerName, string ReferencePath = "") => Browse(ServerName, ReferencePath, false).Take(32000).ToArray();
        public string[] GetBrowseOPCItems2(string NodeName, string AppGUID, string ServerName, string ReferencePath = "") => BrowseFor(AppGUID, GetBrowseOPCItems(NodeName, ServerName, ReferencePath));
        public string[] GetBrowseOPCItems3(string NodeName, string AppGUID, string ServerName, string ReferencePath = "") => BrowseFor(AppGUID, Browse(ServerName, ReferencePath, false));

        #endregion

        #region Not called by anything in the project

        public event MessageArrivedHandler MessageArrived { add => throw new NotImplementedException(); remove => throw new NotImplementedException(); }
        public void LogSystemStatus() => throw new NotImplementedException();
        public void ResetSystemStatus() => throw new NotImplementedException();
        public bool GetOPCAlarmLicense() => throw new NotImplementedException();
        public bool GetOPCTrendLicense() => throw new NotImplementedException();
        public bool GetOPCDatabaseLicense() => throw new NotImplementedException();
        public bool GetOPCReportLicense() => throw new NotImplementedException();
        public bool GetOPCControlsLicense() => throw new NotImplementedException();
        public bool GetOPCRouteLicense() => throw new NotImplementedException();
        public bool GetOPCWebControlsLicense() => throw new NotImplementedException();
        public bool GetOPCRecipeLicense() => throw new NotImplementedException();
        public bool GetOPCMobileLicense() => throw new NotImplementedException();
        public void ReScanLicense() => throw new NotImplementedException();
        public string[] ReturnHosts() => throw new NotImplementedException();
        public bool RemoveTags(string[] TagNames, string[] ReferenceGroups) => throw new NotImplementedException();
        public string[] GetParameterNames(string FullTagPath) => throw new NotImplementedException();
        public string[] GetTagAndParameterNames(string ReferenceGroup = "") => throw new NotImplementedException();
        public string[] GetHistoryTagNames_FromTagPath(string FullTagPath, string LocalTagPath) => throw new NotImplementedException();
        public object[] GetAllTag_Parameter_Values(string TagName, string ReferenceGroup = "") => throw new NotImplementedException();
        public string[] GetCSVTagStringsByGroup(string ReferenceGroupPath) => throw new NotImplementedException();
        public bool RemoveGroups(string[] GroupNames, string[] ReferenceGroups) => throw new NotImplementedException();
        public bool RemoveDBs(string[] DBNames) => throw new NotImplementedException();
        public string SecureAddSecurity(string SecUserName, string SecPasswordEncrypted, string GroupName) => throw new NotImplementedException();
        public string SecureRemoveSecurity(string SecUserName, string SecPasswordEncrypted, string GroupName) => throw new NotImplementedException();
        public string SecureRemoveSecurities(string SecUserName, string SecPasswordEncrypted, string[] GroupName) => throw new NotImplementedException();
        public string[] SecureGetSecurityNames(string SecUserName, string SecPasswordEncrypted) => throw new NotImplementedException();
        public string SecureSetSecurity_Parameter_Values(string SecUserName, string SecPasswordEncrypted, string[] ParameterTypes, object[] Values, string GroupName) => throw new NotImplementedException();
        public string SecureSetSecurity_Parameter_Value(string SecUserName, string SecPasswordEncrypted, string ParameterType, object Value, string GroupName) => throw new NotImplementedException();
        public string[] GetSecurity_ParameterType_Strings() => throw new NotImplementedException();
        public object SecureGetSecurity_Parameter_Value(string SecUserName, string SecPasswordEncrypted, string ParameterType, string GroupName) => throw new NotImplementedException();
        public object[] SecureGetSecurity_Parameter_Values(string SecUserName, string SecPasswordEncrypted, string GroupName) => throw new NotImplementedException();
        public string[] SecureGetCSVSecurityStrings(string SecUserName, string SecPasswordEncrypted) => throw new NotImplementedException();
        public string SecureSaveSecurityConfiguration(string SecUserName, string SecPasswordEncrypted, string ConfigurationFilePath) => throw new NotImplementedException();
        public string SecureLoadSecurityConfiguration(string SecUserName, string SecPasswordEncrypted, string ConfigurationFilePath) => throw new NotImplementedException();
        public string SecureCSVImportSecurities(string SecUserName, string SecPasswordEncrypted, string[] SecurityStrings) => throw new NotImplementedException();
        public string CSVSecurityHeaderString() => throw new NotImplementedException();
        public string SecureAddUser(string SecUserName, string SecPasswordEncrypted, string UserName) => throw new NotImplementedException();
        public string SecureRemoveUser(string SecUserName, string SecPasswordEncrypted, string UserName) => throw new NotImplementedException();
        public string SecureRemoveUsers(string SecUserName, string SecPasswordEncrypted, string[] UserName) => throw new NotImplementedException();
        public string[] SecureGetUserNames(string SecUserName, string SecPasswordEncrypted) => throw new NotImplementedException();
        public string SecureSetUser_Parameter_Values(string SecUserName, string SecPasswordEncrypted, string[] ParameterTypes, object[] Values, string UserName) => throw new NotImplementedException();
        public string SecureSetUser_Parameter_Value(string SecUserName, string SecPasswordEncrypted, string ParameterType, object Value, string UserName) => throw new NotImplementedException();
        public string[] GetUser_ParameterType_Strings() => throw new NotImplementedException();
        public object SecureGetUser_Parameter_Value(string SecUserName, string SecPasswordEncrypted, string ParameterType, string UserName) => throw new NotImplementedException();
        public object[] SecureGetUser_Parameter_Values(string SecUserName, string SecPasswordEncrypted, string UserName) => throw new NotImplementedException();
        public string[] SecureGetCSVUserStrings(string SecUserName, string SecPasswordEncrypted) => throw new NotImplementedException();
        public string SecureCSVImportUsers(string SecUserName, string SecPasswordEncrypted, string[] UserStrings) => throw new NotImplementedException();
        public string CSVUserHeaderString() => throw new NotImplementedException();
        public object SecureGetLoadDefaultSecurityConfiguration(string SecUserName, string SecPasswordEncrypted) => throw new NotImplementedException();
        public object SecureGetSecurityConfigurationFilePath(string SecUserName, string SecPasswordEncrypted) => throw new NotImplementedException();
        public string GetLastUsedSecurityConfigurationFilePath() => throw new NotImplementedException();
        public void SecureSetLoadDefaultSecurityConfiguration(string SecUserName, string SecPasswordEncrypted, bool Value) => throw new NotImplementedException();
        public void SecureSetSecurityConfigurationFilePath(string SecUserName, string SecPasswordEncrypted, string Value) => throw new NotImplementedException();
        public void SetLastUsedSecurityConfigurationFilePath(string Value) => throw new NotImplementedException();
        public bool RemoveAlarmDBs(string[] DBNames) => throw new NotImplementedException();
        public bool RemoveAlarmNotifications(string[] Names) => throw new NotImplementedException();
        public bool RemoveReports(string[] ReportNames) => throw new NotImplementedException();
        public string[] GetReportList(string XMLFileName) => throw new NotImplementedException();
        public bool RemoveRecipes(string[] RecipeNames) => throw new NotImplementedException();
        public string LastUsedTagConfigurationFilePath { get => throw new NotImplementedException(); set => throw new NotImplementedException(); }
        public string LastUsedDBConfigurationFilePath { get => throw new NotImplementedException(); set => throw new NotImplementedException(); }
        public string LastUsedAlarmDBConfigurationFilePath { get => throw new NotImplementedException(); set => throw new NotImplementedException(); }
        public string LastUsedAlarmNotificationConfigurationFilePath { get => throw new NotImplementedException(); set => throw new NotImplementedException(); }
        public string LastUsedReportConfigurationFilePath { get => throw new NotImplementedException(); set => throw new NotImplementedException(); }
        public string LastUsedRecipeConfigurationFilePath { get => throw new NotImplementedException(); set => throw new NotImplementedException(); }
        public bool LogErrors { get => throw new NotImplementedException(); set => throw new NotImplementedException(); }
        public string LogErrorsPath { get => throw new NotImplementedException(); set => throw new NotImplementedException(); }
        public bool LogTransactions { get => throw new NotImplementedException(); set => throw new NotImplementedException(); }
        public string LogTransactionsPath { get => throw new NotImplementedException(); set => throw new NotImplementedException(); }
        public bool Stopped { get => throw new NotImplementedException(); }
        public void InitVariables() => throw new NotImplementedException();
        public string GetNodeNameFromFullOPCItem(string FullOPCItem) => throw new NotImplementedException();
        public string GetServerNameFromFullOPCItem(string FullOPCItem) => throw new NotImplementedException();
        public string GetShortItemNameFromFullOPCItem(string FullOPCItem) => throw new NotImplementedException();
        public string[] GetListOfNetworkNodes() => throw new NotImplementedException();
        public void DisconnectFromServers(string AppGUID) => throw new NotImplementedException();
        public object[] GetPropertyItems(string NodeName, string AppGUID, string ServerName, string FullItemPath, bool[] PropertiesToReturn) => throw new NotImplementedException();
        public void RefreshChartData(string ChartInstanceGUID, double UpdateRate, double TimeFrame, string[] Tags, ref BroadcastTrendDataWrapper wrapper) => throw new NotImplementedException();
        public void SyncRefreshChartData(string ChartInstanceGUID, double UpdateRate, double TimeFrame, string[] Tags) => throw new NotImplementedException();
        public object[] SyncGetChartData(string ChartInstanceGUID, double UpdateRate, double TimeFrame) => throw new NotImplementedException();
        public void RefreshLogData(string NetworkNode_OPCSystemsInstanceGUID, string LoggingGroup, int LoggingType, double LoggingRate, string[] Tags, ref BroadcastLogDataWrapper wrapper) => throw new NotImplementedException();
        public void SyncRefreshLogData(string NetworkNode_OPCSystemsInstanceGUID, string LoggingGroup, int LoggingType, double LoggingRate, string[] Tags) => throw new NotImplementedException();
        public object[] SyncGetLogData(string NetworkNode_OPCSystemsInstanceGUID, string LoggingGroup) => throw new NotImplementedException();
        public void RefreshAlarmLogData(string NetworkNode_OPCSystemsInstanceGUID, string LoggingGroup, ref BroadcastAlarmLogDataWrapper wrapper) => throw new NotImplementedException();
        public void SyncRefreshAlarmLogData(string NetworkNode_OPCSystemsInstanceGUID, string LoggingGroup) => throw new NotImplementedException();
        public void SyncRefreshAlarmLogDataWithUser(string NetworkNode_OPCSystemsInstanceGUID, string LoggingGroup) => throw new NotImplementedException();
        public object[] SyncGetAlarmLogData(string NetworkNode_OPCSystemsInstanceGUID, string LoggingGroup) => throw new NotImplementedException();
        public void RefreshClientTagData(string NetworkNode_OPCSystemsInstanceGUID, string[] Tags, ref BroadcastClientDataWrapper wrapper) => throw new NotImplementedException();
        public void RefreshSpecificClientTagData(string NetworkNode_OPCSystemsInstanceGUID, string[] Tags, ref BroadcastClientDataWrapper wrapper) => throw new NotImplementedException();
        public void SyncRefreshClientTagData(string NetworkNode_OPCSystemsInstanceGUID, string[] Tags) => throw new NotImplementedException();
        public void SyncRefreshSpecificClientTagData(string NetworkNode_OPCSystemsInstanceGUID, string[] Tags) => throw new NotImplementedException();
        public void SyncRefreshClientTagDataWithWatchDogRate(string NetworkNode_OPCSystemsInstanceGUID, string[] Tags, int WatchDogRate) => throw new NotImplementedException();
        public void SyncRefreshSpecificClientTagDataWithWatchDogRate(string NetworkNode_OPCSystemsInstanceGUID, string[] Tags, int WatchDogRate, bool RefreshingAllTags) => throw new NotImplementedException();
        public object[] SyncGetClientTagData(string NetworkNode_OPCSystemsInstanceGUID) => throw new NotImplementedException();
        public void RefreshAlarmData(string AlarmInstanceGUID, ref BroadcastAlarmDataWrapper wrapper) => throw new NotImplementedException();
        public void SyncRefreshAlarmData(string AlarmInstanceGUID) => throw new NotImplementedException();
        public void SyncRefreshAlarmDataWithUser(string AlarmInstanceGUID) => throw new NotImplementedException();
        public object[] SyncGetAlarmData(string AlarmInstanceGUID) => throw new NotImplementedException();
        public void WriteTagValues(string[] Tags, object[] Values) => throw new NotImplementedException();
        public void WriteTagValuesWithTimeStamps(string[] Tags, object[] Values, DateTime[] TimeStamps) => throw new NotImplementedException();
        public void WriteTagValuesWithTimeStampValues(string[] Tags, object[] Values, string[] TimeStampValues) => throw new NotImplementedException();
        public void WriteTagValuesWithEventData(string OperatorName, string[] Tags, object[] Values, bool[] IncludeTimeStamps, string[] TimeStampValues, bool[] IncludeEventData, string[] EventDescriptions, int[] EventPriorities, string[] EventGroups) => throw new NotImplementedException();
        public void RemoveTrendBroadcasts(string NetworkNode_GUIDToRemove, string ChartInstanceGUIDToRemove, bool RefreshConnections) => throw new NotImplementedException();
        public void RemoveLogBroadcasts(string GUIDToRemove, bool RefreshConnections) => throw new NotImplementedException();
        public void RemoveAlarmLogBroadcasts(string GUIDToRemove, bool RefreshConnections) => throw new NotImplementedException();
        public void RemoveClientTagBroadcasts(string GUIDToRemove, bool RefreshConnections) => throw new NotImplementedException();
        public void RemoveAlarmBroadcasts(string NetworkNode_GUIDToRemove, string AlarmInstanceGUIDToRemove, bool RefreshConnections) => throw new NotImplementedException();
        public void HistoryChartData(string ChartInstanceGUID, string[] HistoryTags, string[] FullTagPaths, int[] StatProcessing, DateTime StartDateTime, DateTime EndDateTime, double TimeFrame, double SampleRate, int HistoryMatchingIndex, ref BroadcastTrendDataWrapper SendTrendDataWrapper) => throw new NotImplementedException();
        public void SyncHistoryChartData(string ChartInstanceGUID, string[] HistoryTags, string[] FullTagPaths, int[] StatProcessing, DateTime StartDateTime, DateTime EndDateTime, double TimeFrame, double SampleRate, int HistoryMatchingIndex) => throw new NotImplementedException();
        public void HistoryChartDataWithStrings(string ChartInstanceGUID, string[] HistoryTags, string[] FullTagPaths, int[] StatProcessing, string StartDateTime, string EndDateTime, double TimeFrame, double SampleRate, int HistoryMatchingIndex, ref BroadcastTrendDataWrapper SendTrendDataWrapper) => throw new NotImplementedException();
        public void SyncHistoryChartDataWithStrings(string ChartInstanceGUID, string[] HistoryTags, string[] FullTagPaths, int[] StatProcessing, string StartDateTime, string EndDateTime, double TimeFrame, double SampleRate, int HistoryMatchingIndex) => throw new NotImplementedException();
        public double GetHistorySampleRate(string[] HistoryTags, double TimeFrame) => throw new NotImplementedException();
        public void HistoryAlarmData(string AlarmInstanceGUID, DateTime StartDateTime, DateTime EndDateTime, int HistoryMatchingIndex, ref BroadcastAlarmDataWrapper SendAlarmDataWrapper) => throw new NotImplementedException();
        public void SyncHistoryAlarmData(string AlarmInstanceGUID, DateTime StartDateTime, DateTime EndDateTime, int HistoryMatchingIndex) => throw new NotImplementedException();
        public void HistoryAlarmDataWithStrings(string AlarmInstanceGUID, string StartDateTime, string EndDateTime, int HistoryMatchingIndex, ref BroadcastAlarmDataWrapper SendAlarmDataWrapper) => throw new NotImplementedException();
        public void SyncHistoryAlarmDataWithStrings(string AlarmInstanceGUID, string StartDateTime, string EndDateTime, int HistoryMatchingIndex) => throw new NotImplementedException();
        public void SyncHistoryAlarmDataWithStringsAndUser(string AlarmInstanceGUID, string StartDateTime, string EndDateTime, int HistoryMatchingIndex) => throw new NotImplementedException();
        public void AckAlarms(string[] AlarmIDs) => throw new NotImplementedException();
        public void AckAlarmsWithUser(string[] AlarmIDs, string User) => throw new NotImplementedException();

        #endregion
    }
}
