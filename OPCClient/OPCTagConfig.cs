/*
 * Holds the host, group and tag picked in the OPCConfig dialog, plus the tag's latest value, which
 * that dialog's timer converts to double and stores on each tick.
 */
namespace OPCClient
{
    public class OPCTagConfig
    {

        // Class Atributes

        private string host = null;
        /// <summary>
        /// Empty when a host root is selected; otherwise the tree path below the host.
        /// </summary>
        private string group = null;
        private string tag = null;
        private double tempValue;


        // Getter and Setter methods

        public string Host
        {
            get { return host; }
            set { host = value; }
        }
        public string Group
        {
            get { return group; }
            set { group = value; }
        }
        public string Tag
        {
            get { return tag; }
            set { tag = value; }
        }
        public double TempValue
        {
            get { return tempValue; }
            set { tempValue = value; }
        }
    }
}
