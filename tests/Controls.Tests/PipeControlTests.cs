/*
 * Runs every pipe control on the example form through the same checks. The horizontal, vertical
 * and corner pipes are reached through dynamic and reflection by shared member names such as
 * FillPipe and OpcTagConfig. Whether a pipe is filled is judged from one rendered pixel compared
 * with its BackColor1. The menu test follows the bar's pattern: answers are queued with OnDialog
 * before each menu click, then the apply items run, then the pipe's timer follows
 * Plant\Area\Pump1.
 */
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using OPCClient;
using Pipeline;
using Xunit;

namespace Controls.Tests
{
    public class PipeControlTests : Host
    {
        /// <summary>
        /// Recomputed on each access, this picks out the pipes by their type's namespace.
        /// </summary>
        Control[] Pipes { get { return Form.HmiControls.Where(control => control.GetType().Namespace == "Pipeline").ToArray(); } }

        // Each pipe's value property: HorizontalPipeValue, VerticalPipeValue or CornerPipeValue
        static double PipeValue(Control pipe)
        {
            // Single requires each pipe type to have exactly one public property whose name ends
            // in PipeValue, and throws otherwise.
            return (double)pipe.GetType().GetProperties().Single(property => property.Name.EndsWith("PipeValue")).GetValue(pipe);
        }

        static void SetPipeValue(Control pipe, double value)
        {
            pipe.GetType().GetProperties().Single(property => property.Name.EndsWith("PipeValue")).SetValue(pipe, value);
        }

        // Whether the pipe's middle is painted in its BackColor1
        static bool Filled(dynamic pipe)
        {
            using (Bitmap bitmap = new Bitmap(pipe.Width, pipe.Height))
            {
                pipe.DrawToBitmap(bitmap, new Rectangle(0, 0, pipe.Width, pipe.Height));
                // The sample point lies inside the pipe's body: 20 px in across a vertical pipe or
                // down a horizontal one, otherwise the middle. Corners sample 20 px from their top
                // or bottom edge, so a bottom corner 100 px high is sampled at y = 80.
                int x = pipe is VerticalPipeControl ? 20 : pipe.Width / 2, y = pipe is HorizontalPipeControl ? 20 : pipe.Height / 2;
                if (pipe is TopLeftCornerPipeControl || pipe is TopRightCornerPipeControl) y = 20;
                if (pipe is BottomLeftCornerPipeControl || pipe is BottomRightCornerPipeControl) y = pipe.Height - 20;
                return bitmap.GetPixel(x, y).ToArgb() == ((Color)pipe.BackColor1).ToArgb();
            }
        }

        [Fact]
        public void FillPipeOrAValueAbove0FillsThePipe()
        {
            foreach (dynamic pipe in Pipes)
            {
                // A pipe starts unfilled. FillPipe alone fills it, as does any value above 0, such
                // as 0.5.
                Assert.False(Filled(pipe));
                pipe.FillPipe = true;
                Assert.True(Filled(pipe));
                pipe.FillPipe = false;
                SetPipeValue(pipe, 0.5);
                Assert.True(Filled(pipe));
                SetPipeValue(pipe, 0);
                Assert.False(Filled(pipe));
            }
        }

        [Fact]
        public void TheMenuTakesTheTagAndTheConfigurationAndFollowsTheTagValue()
        {
            foreach (dynamic pipe in Pipes)
            {
                OnDialog<OPCConfig>(dialog => { PickTag(dialog, "Pump1", "Plant", "Area"); Click(dialog, "okButton"); });
                Click(pipe, "oPCTagConfigToolStripMenuItem");
                Click(pipe, "applyOPCConfigToolStripMenuItem");
                Assert.Equal("Pump1", pipe.OpcTagConfig.Tag);

                OnDialog<PipelineControlConfig>(dialog =>
                {
                    ChooseColor(dialog, "choosePipeColorButton1", Color.Orange);
                    Type(dialog, "refreshTimeTextBox", "40", "refreshTimeConfigurationButton");
                    Click(dialog, "okButton");
                });
                Click(pipe, "pipeControlConfigToolStripMenuItem");
                Click(pipe, "applyPipeConfigToolStripMenuItem");
                Assert.Equal(new object[] { Color.Orange, 40 }, new object[] { pipe.BackColor1, pipe.StartStopPipeControl.Interval });

                // The tag is set before the pipe is turned on, so the first reading is already 1.
                Component.SetTag_Parameter_Value("Value", "Value", 1, "Pump1", @"Plant\Area");
                Click(pipe, "turnOnPipeToolStripMenuItem");
                Assert.True(WaitFor(() => PipeValue(pipe) == 1 && Filled(pipe)));
                Click(pipe, "turnOffPipeToolStripMenuItem");
                Component.SetTag_Parameter_Value("Value", "Value", 0, "Pump1", @"Plant\Area");
                // Once turned off, the pipe keeps 1, so the wait runs out after 400 ms.
                Assert.False(WaitFor(() => PipeValue(pipe) == 0, 400));

                // Another timer given to the pipe drives it in place of its own
                pipe.StartStopPipeControl = new Timer { Interval = 40 };
                // The menu item now runs the new timer, which reads Pump1's current 0 and leaves
                // the pipe unfilled.
                Click(pipe, "turnOnPipeToolStripMenuItem");
                Assert.True(WaitFor(() => PipeValue(pipe) == 0 && !Filled(pipe)));
                // Turned off before the next pipe, so this pipe's timer stops reading the shared
                // tag.
                Click(pipe, "turnOffPipeToolStripMenuItem");
            }
        }
    }
}
