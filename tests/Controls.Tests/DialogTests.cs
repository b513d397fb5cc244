/*
 * Tests the dialogs behind the controls' menus and property grid. The OPCConfig test builds the
 * dialog itself and queues its answer with OnDialog, then calls ShowDialog last. So every step
 * inside the answer runs in the dialog's modal loop, and the results are asserted only after
 * ShowDialog returns. The editor test reaches the property grid's inner view by reflection to
 * press an entry's "..." button. The config test shows three config dialogs modelessly and types
 * into them directly.
 */
using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using OPCClient;
using Xunit;

namespace Controls.Tests
{
    public class DialogTests : Host
    {
        [Fact]
        public void OPCConfigListsNodesGroupsAndTagsShowsTheTagValueAndReturnsTheTag()
        {
            // Two nodes in place of the Host's one, so the tree's first level lists both, in this
            // order.
            Environment.SetEnvironmentVariable("NETWORK_NODES", "localhost,127.0.0.1");
            OPCConfig opcConfig = new OPCConfig();
            string[] nodes = null, groups = null, rootTags = null, groupTags = null;
            string value = null, badValueProblem = null, goodValueProblem = null;
            OnDialog<OPCConfig>(dialog =>
            {
                TreeView tree = Field<TreeView>(dialog, "opcTreeView");
                nodes = tree.Nodes.Cast<TreeNode>().Select(node => node.Text).ToArray();
                PickTag(dialog, "Mode", "Plant");
                // Mode's value is not a number. The problem labels are filled while the loop runs,
                // so the test waits for the first one before reading both.
                WaitFor(() => Field<Label>(dialog, "problemLabel").Text != "");
                badValueProblem = Field<Label>(dialog, "problemLabel").Text + " / " + Field<Label>(dialog, "causeOfProblemLabel").Text;
                PickTag(dialog, "Pump1", "Plant", "Area");
                // A group picked under the first node after the second node was opened is the first node's
                tree.SelectedNode = tree.Nodes[1];
                tree.SelectedNode = tree.Nodes[0].Nodes[0].Nodes[0];
                Field<ListBox>(dialog, "opcListBox").SelectedItem = "Pump1";
                // Collects the first node's groups and their subgroups depth first, giving Plant
                // and then its child Area. Tags such as Tank1 and Pump1 appear in the list box,
                // not in the tree.
                rootTags = tree.Nodes[0].Nodes.Cast<TreeNode>().SelectMany(node => new[] { node.Text }.Concat(node.Nodes.Cast<TreeNode>().Select(child => child.Text))).ToArray();
                groups = rootTags;
                groupTags = Field<ListBox>(dialog, "opcListBox").Items.Cast<string>().ToArray();
                // Setting Pump1 to 12.5 in the service must reach the value label, and a numeric
                // value leaves the problem label empty.
                Component.SetTag_Parameter_Value("Value", "Value", 12.5, "Pump1", @"Plant\Area");
                WaitFor(() => Field<Label>(dialog, "tagValueLabel").Text == "12.5");
                value = Field<Label>(dialog, "tagValueLabel").Text;
                goodValueProblem = Field<Label>(dialog, "problemLabel").Text;
                Click(dialog, "okButton");
            });
            // ShowDialog blocks until the queued answer clicks OK. The group path comes back
            // joined with a backslash.
            Assert.Equal(DialogResult.OK, opcConfig.ShowDialog());
            Assert.Equal(new[] { "localhost", "127.0.0.1" }, nodes);
            Assert.Equal(new[] { "Plant", "Area" }, groups);
            Assert.Equal(new[] { "Pump1" }, groupTags);
            Assert.Equal("Error in displaying opc tag value / Choose a tag that represents a number value", badValueProblem);
            Assert.Equal(new[] { "12.5", "" }, new[] { value, goodValueProblem });
            Assert.Equal(new[] { "localhost", @"Plant\Area", "Pump1" }, new[] { opcConfig.opcTagConfig.Host, opcConfig.opcTagConfig.Group, opcConfig.opcTagConfig.Tag });
        }

        // The property grid's OpcTagConfig entry opens the part's OPC editor, which takes the tag
        // chosen in OPCConfig: the test clicks the entry's "..." button as a person would
        [Fact]
        public void EachOPCEditorSetsTheOpcTagConfigFromTheExamplesPropertyGrid()
        {
            // The example form holds one property grid and one list of control names. Choosing a
            // name puts that control in the grid, as the type-name check below confirms.
            PropertyGrid grid = Form.Controls.OfType<PropertyGrid>().Single();
            ListBox list = Form.Controls.OfType<ListBox>().Single();
            // The grid's view is found among the grid's children and grandchildren as the one that
            // implements IWindowsFormsEditorService. Its DialogButtonClicked handler is what the
            // "..." button raises.
            Control gridView = grid.Controls.Cast<Control>().SelectMany(control => control.Controls.Cast<Control>().Concat(new[] { control }))
                .Single(control => control is IWindowsFormsEditorService);
            foreach (string control in new[] { "BarControl", "HorizontalPumpControl", "HorizontalPipeControl", "HorizontalValveControl" })
            {
                list.SelectedItem = control;
                GridItem root = grid.SelectedGridItem;
                // Climbs from the selected entry to the root, so the search covers every category.
                while (root.Parent != null)
                    root = root.Parent;
                grid.SelectedGridItem = root.GridItems.Cast<GridItem>().SelectMany(category => category.GridItems.Cast<GridItem>()).Single(entry => entry.Label == "OpcTagConfig");
                // A Modal edit style is what gives the entry its "..." button.
                Assert.Equal(UITypeEditorEditStyle.Modal, ((UITypeEditor)grid.SelectedGridItem.PropertyDescriptor.GetEditor(typeof(UITypeEditor))).GetEditStyle());

                OnDialog<OPCConfig>(dialog => { PickTag(dialog, "Tank1", "Plant"); Click(dialog, "okButton"); });
                // Invoked with a null sender, as a click would call it. The editor opens OPCConfig
                // modally, and the answer queued above picks Plant\Tank1.
                gridView.GetType().GetMethod("DialogButtonClicked", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(gridView, new object[] { null, EventArgs.Empty });
                // Reads the value back through TypeDescriptor, the same path the grid uses, from
                // the control now selected.
                OPCTagConfig tag = (OPCTagConfig)TypeDescriptor.GetProperties(grid.SelectedObject)["OpcTagConfig"].GetValue(grid.SelectedObject);
                Assert.Equal(control, grid.SelectedObject.GetType().Name);
                Assert.Equal(new[] { "localhost", "Plant", "Tank1" }, new[] { tag.Host, tag.Group, tag.Tag });
            }
        }

        [Fact]
        public void TheConfigDialogsTakeValidInputAndShowTheErrorOfBadInput()
        {
            // The three dialogs are shown modelessly, so typing and clicking take effect at once,
            // without a modal loop or OnDialog.
            var barConfig = new Bar.BarControlConfig();
            var pumpConfig = new Pump.PumpControlConfig();
            var pipeConfig = new Pipeline.PipelineControlConfig();
            // Each dialog's entry and its button, the value read back, and the problem its bad input shows
            var entries = new (Form dialog, string textBox, string button, Func<double> value, string problem)[]
            {
                (barConfig, "capacityTextBox", "setCapacityButton", () => barConfig.TempCapacity, "Tank capacity is not configured"),
                (barConfig, "maxBarValueTextBox", "setMaxBarValueButton", () => barConfig.TempMaxBarValue, "Max bar value is not configured"),
                (barConfig, "minBarValueTextBox", "setMinBarValueButton", () => barConfig.TempMinBarValue, "Min bar value is not configured"),
                (barConfig, "refreshTimeTextBox", "refreshTimeConfigurationButton", () => barConfig.RefreshTime, "Refresh time is not configured"),
                (pumpConfig, "setLimitValueTextBox", "setLimitValueButton", () => pumpConfig.TempLimitValue, "Pump Limit value is not configured"),
                (pumpConfig, "refreshTimeTextBox", "refreshTimeConfigurationButton", () => pumpConfig.RefreshTime, "Indicator of permitted value is not configured"),
                (pipeConfig, "refreshTimeTextBox", "refreshTimeConfigurationButton", () => pipeConfig.RefreshTime, "Indicator of permitted value is not configured"),
            };
            foreach (Form dialog in new Form[] { barConfig, pumpConfig, pipeConfig })
                dialog.Show();
            foreach (var entry in entries)
            {
                // A good value is taken first so that each bad input can be checked against it:
                // the read-back value must stay 25.
                Type(entry.dialog, entry.textBox, "25", entry.button);
                Assert.Equal(25, entry.value());
                // Not a number, a number too large, and a refresh time that is not above 0
                foreach (string badInput in entry.textBox == "refreshTimeTextBox" ? new[] { "2x5", new string('9', 400), "0" } : new[] { "2x5", new string('9', 400) })
                {
                    // Cleared before each try, so the assertion sees the text set by this click
                    // and not one left from the previous try.
                    Field<Label>(entry.dialog, "problemLabel").Text = "";
                    Type(entry.dialog, entry.textBox, badInput, entry.button);
                    Assert.Equal(25, entry.value());
                    Assert.Equal(entry.problem, Field<Label>(entry.dialog, "problemLabel").Text);
                    Assert.EndsWith("is not entered in a correct format", Field<Label>(entry.dialog, "causeOfProblemLabel").Text);
                }
            }
            // OK is enabled once a value is set, and a good value clears the error labels
            Type(barConfig, "capacityTextBox", "30", "setCapacityButton");
            Assert.Equal("", Field<Label>(barConfig, "problemLabel").Text);
            // Each of the two dialogs has its OK button enabled by a value set above.
            Assert.True(Field<Button>(barConfig, "okButton").Enabled && Field<Button>(pumpConfig, "okButton").Enabled);
            // Cancel sets the dialog's result to Cancel even though ShowDialog was never called.
            Click(pumpConfig, "cancelButton");
            Assert.Equal(DialogResult.Cancel, pumpConfig.DialogResult);
        }
    }
}
