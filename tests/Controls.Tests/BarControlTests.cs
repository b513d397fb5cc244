using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Bar;
using OPCClient;
using Xunit;

namespace Controls.Tests
{
    public class BarControlTests : Host
    {
        /// <summary>
        /// Renders the whole control into a bitmap of its own size and reads one pixel, so the test
        /// sees what painting produced rather than a property value.
        /// </summary>
        static Color PixelAt(Control control, int x, int y)
        {
            using (Bitmap bitmap = new Bitmap(control.Width, control.Height))
            {
                control.DrawToBitmap(bitmap, new Rectangle(Point.Empty, control.Size));
                return bitmap.GetPixel(x, y);
            }
        }

        [Fact]
        public void TheBarIsFilledToItsValueOnTheScaleOfTheTankCapacity()
        {
            BarControl bar = Control<BarControl>();
            bar.TankCapacity = 200;
            bar.BarValue = 50;
            // Refresh paints the new value at once, before the bitmap is taken.
            bar.Refresh();
            // The bar stands at 38..112 x 36..256 in the control: a quarter of it is filled from the bottom
            Assert.Equal(Color.SteelBlue.ToArgb(), PixelAt(bar, 75, 250).ToArgb());
            Assert.Equal(Color.White.ToArgb(), PixelAt(bar, 75, 100).ToArgb());
            // Five labels split the capacity into four steps: 200 / 4 = 50 gives 0, 50, 100, 150
            // and 200.
            Assert.Equal(new[] { "- 0", "- 50", "- 100", "- 150", "- 200" }, new[] { "firstMeasureLabel", "secondMeasureLabel",
                "thirdMeasureLabel", "fourthMeasureLabel", "fifthMeasureLabel" }.Select(label => Field<Label>(bar, label).Text));
            Assert.Equal("50", Field<Label>(bar, "barControlValueLabel").Text);
        }

        [Fact]
        public void TheIndicatorShowsWhetherTheValueIsWithinMinAndMax()
        {
            BarControl bar = Control<BarControl>();
            bar.MinBarValue = 10;
            bar.MaxBarValue = 90;
            // 50 lies strictly between 10 and 90 and shows the permitted picture, while 5 and 95
            // show the other one.
            foreach (double value in new double[] { 50, 5, 95 })
            {
                bar.BarValue = value;
                bar.Refresh();
                bool allowed = value > 10 && value < 90;
                Assert.Equal(allowed, Field<PictureBox>(bar, "dozvoljenaVrijednostPictureBox").Visible);
                Assert.Equal(!allowed, Field<PictureBox>(bar, "nedozvoljenaVrijednostPictureBox").Visible);
            }
        }

        [Fact]
        public void TheMenuTakesTheTagAndTheConfigurationAndFollowsTheTagValue()
        {
            BarControl bar = Control<BarControl>();
            // The answer runs from a timer inside the modal dialog's loop, and the apply item then
            // copies the chosen tag into OpcTagConfig.
            OnDialog<OPCConfig>(dialog => { PickTag(dialog, "Tank1", "Plant"); Click(dialog, "okButton"); });
            Click(bar, "oPCTagConfigToolStripMenuItem1");
            Click(bar, "applyOPCConfigToolStripMenuItem");
            Assert.Equal(new[] { "localhost", "Plant", "Tank1" }, new[] { bar.OpcTagConfig.Host, bar.OpcTagConfig.Group, bar.OpcTagConfig.Tag });

            OnDialog<BarControlConfig>(dialog =>
            {
                ChooseColor(dialog, "chooseBackgroundColorButton", Color.Yellow);
                ChooseColor(dialog, "chooseBarColorButton", Color.Navy);
                Type(dialog, "capacityTextBox", "200", "setCapacityButton");
                Type(dialog, "maxBarValueTextBox", "150", "setMaxBarValueButton");
                Type(dialog, "minBarValueTextBox", "10", "setMinBarValueButton");
                Type(dialog, "refreshTimeTextBox", "40", "refreshTimeConfigurationButton");
                Click(dialog, "okButton");
            });
            Click(bar, "barControlConfigToolStripMenuItem");
            Click(bar, "applyBarConfigToolStripMenuItem");
            // Capacity and limits read back as doubles, and the refresh time as the timer's int
            // interval.
            Assert.Equal(new object[] { Color.Yellow, Color.Navy, 200.0, 150.0, 10.0, 40 },
                new object[] { bar.BackColor1, bar.BarColor, bar.TankCapacity, bar.MaxBarValue, bar.MinBarValue, bar.StartStopBarControl.Interval });

            Click(bar, "turnOnBarGraphToolStripMenuItem");
            // Once turned on, the bar's timer reads Tank1's imported value of 30. The new value of
            // 5.5 is below the minimum of 10, so the not-permitted picture appears.
            Assert.True(WaitFor(() => bar.BarValue == 30));
            Component.SetTag_Parameter_Value("Value", "Value", 5.5, "Tank1", "Plant");
            Assert.True(WaitFor(() => bar.BarValue == 5.5));
            Assert.True(WaitFor(() => Field<PictureBox>(bar, "nedozvoljenaVrijednostPictureBox").Visible));

            Click(bar, "turnOffBarGraphToolStripMenuItem");
            Component.SetTag_Parameter_Value("Value", "Value", 70, "Tank1", "Plant");
            // After it is turned off, the bar keeps its old value, so WaitFor gives up after 400
            // ms and returns false.
            Assert.False(WaitFor(() => bar.BarValue == 70, 400));
        }
    }
}
