using System;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using System.Runtime.Remoting;
using System.Windows.Forms;
using Xunit;

// The tests run one at a time: they share the stand-in service on the fixed port, and the display.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Controls.Tests
{
    // What the tests do in place of a person and of the program that hosts the controls: the
    // stand-in service hosted in the test process, the example form, menu clicks, and the
    // answers given to the modal dialogs that the controls open.
    public abstract class Host : IDisposable
    {
        static OPCSystemsService.OPCSystemsService service;
        protected readonly Example.ExampleForm Form = new Example.ExampleForm();
        protected readonly OPCSystems.OPCSystemsComponent Component = new OPCSystems.OPCSystemsComponent();

        // The stand-in holds Plant\Tank1 and Plant\Area\Pump1, with numeric values, and
        // Plant\Mode, whose value is not a number; localhost is the network's one node
        protected Host()
        {
            if (service != null)
                RemotingServices.Disconnect(service);
            service = new OPCSystemsService.OPCSystemsService(12, null);
            OPCSystemsService.Program.Host(service);
            Component.TagCSVImport(new[] { "Tag,Value.Value", @"Plant\Tank1,30", @"Plant\Area\Pump1,0", @"Plant\Mode,Auto" });
            Environment.SetEnvironmentVariable("NETWORK_NODES", "localhost");
            Form.Show();
        }

        // The timer waiting for a dialog to answer, and an exception met while answering one,
        // reported when the test ends
        static Timer answering;
        static Exception dialogError;

        // Closes every form the test opened, and stops waiting for a dialog
        public void Dispose()
        {
            foreach (Form form in Application.OpenForms.Cast<Form>().ToArray())
                form.Dispose();
            if (answering != null)
                answering.Dispose();
            Exception error = dialogError;
            dialogError = null;
            if (error != null)
                throw new Exception("Answering a dialog failed", error);
        }

        protected T Control<T>() where T : Control
        {
            return Form.HmiControls.OfType<T>().Single();
        }

        protected static T Field<T>(object owner, string name)
        {
            return (T)owner.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).GetValue(owner);
        }

        protected static void Click(object owner, string menuItemOrButton)
        {
            object item = Field<object>(owner, menuItemOrButton);
            item.GetType().GetMethod("PerformClick").Invoke(item, null);
        }

        // A click on a control itself (a picture box), as a person's click raises it
        protected static void ClickOn(Control control)
        {
            typeof(Control).GetMethod("OnClick", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(control, new object[] { EventArgs.Empty });
        }

        protected static void Type(object dialog, string textBox, string text, string button)
        {
            Field<TextBox>(dialog, textBox).Text = text;
            Click(dialog, button);
        }

        // Lets the message loop run (and the timers tick) until the condition holds, 5 s at most
        protected static bool WaitFor(Func<bool> condition, int milliseconds = 5000)
        {
            Stopwatch watch = Stopwatch.StartNew();
            while (!condition() && watch.ElapsedMilliseconds < milliseconds)
                Application.DoEvents();
            return condition();
        }

        // Answers the next modal dialog of type T, once it is shown, with the given steps, which end
        // with its OK or Cancel button (else it is cancelled): the test's own timer runs in the
        // dialog's message loop
        protected static void OnDialog<T>(Action<T> answer, Func<T, bool> which = null) where T : Form
        {
            Timer timer = answering = new Timer { Interval = 50 };
            timer.Tick += (sender, e) =>
            {
                T dialog = Application.OpenForms.OfType<T>().FirstOrDefault(form => form.Visible && (which == null || which(form)));
                if (dialog == null)
                    return;
                timer.Dispose();
                try
                {
                    answer(dialog);
                }
                catch (Exception error)
                {
                    dialogError = error;
                }
                if (dialog.DialogResult == DialogResult.None)
                    dialog.DialogResult = DialogResult.Cancel;
            };
            timer.Start();
        }

        // Picks the colour in the ColorDialog that the button of a config dialog opens
        protected static void ChooseColor(object dialog, string button, System.Drawing.Color color)
        {
            ColorDialog colorDialog = Field<ColorDialog>(dialog, "colorDialog1");
            colorDialog.Color = color;
            OnDialog<Form>(form => Click(colorDialog, "okButton"), form => form.GetType().DeclaringType == typeof(CommonDialog));
            Click(dialog, button);
        }

        // Picks host, group path and tag in the OPCConfig dialog, as a person clicks them
        protected static void PickTag(OPCClient.OPCConfig dialog, string tag, params string[] groupPath)
        {
            TreeView tree = Field<TreeView>(dialog, "opcTreeView");
            TreeNode node = tree.Nodes.Cast<TreeNode>().Single(n => n.Text == "localhost");
            tree.SelectedNode = node;
            foreach (string group in groupPath)
                tree.SelectedNode = node = node.Nodes.Cast<TreeNode>().Single(n => n.Text == group);
            ListBox tags = Field<ListBox>(dialog, "opcListBox");
            tags.SelectedIndex = tags.Items.IndexOf(tag);
        }
    }
}
