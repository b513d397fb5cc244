using System;
using System.Windows.Forms;
using OPCSystems;

namespace OPCClient
{
    public partial class OPCConfig : Form
    {

        // Creates an instance of the OPCTagConfig to hold the selected OPC Tag configuration
        public OPCTagConfig opcTagConfig = new OPCTagConfig();

        public OPCConfig()
        {
            InitializeComponent();
        }


        // Events

        private void OPCConfig_Load(object sender, EventArgs e)
        {
            // Gets the list of hosts on the network
            getHosts();
        }

        // Executed when the user selects (clicks) an item in the TreeView object 
        private void opcTreeView_AfterSelect(object sender, TreeViewEventArgs e)
        {
            // Clears the tag (list box) if there are any tags in there already
            opcListBox.Items.Clear();
            // A tag is picked again for the new selection
            okButton.Enabled = false;
            timer1.Stop();

            // First, check if the selected node is a node of the host (i.e. It should be the root of all the other branches).
            // If it is, all the branches of that host (node) should be removed.
            // Then the groups of that node will be 'gathered'
            if (e.Node.Level == 0)
            {
                // Sets the instance for the opcTag host
                opcTagConfig.Host = e.Node.Text;

                // Sets the instance for the opcTag group
                opcTagConfig.Group = "";
                // Clears all sub-nodes of the selected node (which is the host node).
                e.Node.Nodes.Clear();
                // Gets the list of groups for the selected node (host)
                getGroups("", e.Node);
                // Gets the list of tags of the selected group
                getTags();
            }
            //
            // If the selected node is a group, then the tags contained in that group will be 'gathered'
            else if (e.Node.Level > 0)
            {
                // Sets the instance for the opcTag host and group: the root of the node's path, and the path below it
                opcTagConfig.Host = e.Node.FullPath.Substring(0, e.Node.FullPath.IndexOf(opcTreeView.PathSeparator));
                opcTagConfig.Group = e.Node.FullPath.Substring(e.Node.FullPath.IndexOf(opcTreeView.PathSeparator) + 1);
                // Gets the list of tags of the selected group
                getTags();
            }

        }

        // Executed when the user selects (clicks) an item of the ListBox object
        private void opcListBox_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Nothing is selected (e.g. the list was cleared)
            if (opcListBox.SelectedIndex < 0)
                return;

            // Sets the instance for the opcTag tag
            opcTagConfig.Tag = (String)opcListBox.Items[opcListBox.SelectedIndex];
            // Displays the selected tag name on the window
            tagNameLabel.Text = opcTagConfig.Tag;

            // Must now call the 'getTagValue' function every x milliseconds, otherwise it will not refresh the tag value
            // Enables the OK button
            okButton.Enabled = true;
            // Start the timer object
            timer1.Start();   // the time of its calls can be controlled from its properties window
        }

        // Executed when the Timer calls the bellow function
        private void timer1_Tick(object sender, EventArgs e)
        {
            try
            {
                // Gets the current value of the selected tag
                getTagValue();
                tagValueLabel.Text = opcTagConfig.TempValue.ToString();
                RemoveErrorDescriptionText();
            }
            catch(Exception)
            {
                problemLabel.Text = "Error in displaying opc tag value";
                tagValueLabel.Text = "";
                causeOfProblemLabel.Text = "Choose a tag that represents a number value";
            }
        }


        // Functions

        // Gets the list of hosts using a function of the 'OPCSystemsComponent' class ('GetNetworkNodes')
        private void getHosts()
        {
            // Clears opc treeView and opc listBox if there are any items on them
            opcTreeView.Nodes.Clear();
            opcListBox.Items.Clear();

            foreach (string network_node in opcSystemsComponent1.GetNetworkNodes())
            {
                // Adds a "Node" to the opc treeview control
                opcTreeView.Nodes.Add(network_node);
            }
        }

        // Gets the group list of the selected host, using a function of the 'OPCSystemsComponent' class ('GetGroupNames')
        // this function is 'called upon' to get the root from which all the groups will come from, i.e. the parent node
        private void getGroups(String parentGroup, TreeNode parentNode)
        {
            TreeNode child_node;

            foreach (string child_group in opcSystemsComponent1.GetGroupNames(parentGroup, opcTagConfig.Host))
            {
                // Adds a "node" to the 'opcTreeView' object, which is the parent of all the branches that will come out
                // from that root
                child_node = parentNode.Nodes.Add(child_group);
                getGroups(parentGroup == "" ? child_group : parentGroup + opcTreeView.PathSeparator + child_group, child_node);
            }
        }

        // Gets the tags from the selected group of the selected host, using a function of the 'OPCSystemsComponent' ('GetTagNames')
        private void getTags()
        {
            foreach (string tag in opcSystemsComponent1.GetTagNames(opcTagConfig.Group, opcTagConfig.Host))
            {
                // Adds a tag to the 'opcListBox' object, which corresponds to all tags of the (selected)
                // group of the (selected) host
                opcListBox.Items.Add(tag);
            }
        }

        // Gets the current value of the selected tag, using a function of the 'OPCSystemsComponent' class ('GetTag_Parameter_Value')
        private void getTagValue()
        {
            opcTagConfig.TempValue = Convert.ToDouble(opcSystemsComponent1.GetTag_Parameter_Value("Value", "Value", opcTagConfig.Tag, opcTagConfig.Group, opcTagConfig.Host));
        }

        // Clears the error description labels
        private void RemoveErrorDescriptionText()
        {
            problemLabel.Text = "";
            causeOfProblemLabel.Text = "";
        }

        // Buttons

        private void okButton_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.OK;
        }

        private void cancelButton_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
        }

    }
}
