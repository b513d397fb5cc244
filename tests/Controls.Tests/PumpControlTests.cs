/*
 * Each pump control, horizontal and vertical, is driven through clicks, direct property sets and
 * its configuration dialogs. After each step the test checks which of the control's two picture
 * boxes is showing to tell whether the pump is drawn as running. The third test picks an OPC tag
 * and a limit through dialogs, writes tag values and polls until the control's value and painted
 * state follow them, then checks that turning off and manual control stop the reads.
 */
using System.Windows.Forms;
using OPCClient;
using Pump;
using Xunit;

namespace Controls.Tests
{
    public class PumpControlTests : Host
    {
        // Each pump control with the name its picture boxes start with
        Control[] Pumps { get { return new Control[] { Control<HorizontalPumpControl>(), Control<VerticalPumpControl>() }; } }

        /// <summary>
        /// Any control that is not a HorizontalPumpControl gets the vertical prefix.
        /// </summary>
        static string Prefix(Control pump) { return pump is HorizontalPumpControl ? "horizontalPump" : "verticalPump"; }

        /// <summary>
        /// Running means the start picture box is visible, and the assertion fails the test unless
        /// exactly one of the two boxes shows.
        /// </summary>
        static bool Running(Control pump)
        {
            // Repaints first so the boxes' visibility matches the current state before it is read.
            pump.Refresh();
            PictureBox start = Field<PictureBox>(pump, Prefix(pump) + "StartPictureBox"), stop = Field<PictureBox>(pump, Prefix(pump) + "StopPictureBox");
            Assert.NotEqual(start.Visible, stop.Visible);
            return start.Visible;
        }

        [Fact]
        public void AClickTogglesThePumpAndItsTimer()
        {
            // dynamic reaches Time, StartPump and the value properties on both pump types without
            // a shared type.
            foreach (dynamic pump in Pumps)
            {
                // A fresh timer lets the test see the clicks enable and then disable it.
                pump.Time = new Timer();
                Assert.False(Running(pump));
                ClickOn(Field<PictureBox>(pump, Prefix(pump) + "StopPictureBox"));
                Assert.True(pump.StartPump && Running(pump) && pump.Time.Enabled);
                ClickOn(Field<PictureBox>(pump, Prefix(pump) + "StartPictureBox"));
                Assert.False(pump.StartPump || Running(pump) || pump.Time.Enabled);
                // Setting StartPump directly must also show the pump running after a repaint.
                pump.StartPump = true;
                Assert.True(Running(pump));
            }
        }

        [Fact]
        public void APumpValueAboveTheLimitShowsThePumpRunning()
        {
            foreach (dynamic pump in Pumps)
            {
                pump.PumpLimitValue = 50.0;
                pump.PumpValue = 50.0;
                Assert.False(Running(pump));
                // With the limit at 50, a value of 50 stays stopped but 50.5 runs, so only a value
                // strictly above the limit counts.
                pump.PumpValue = 50.5;
                Assert.True(Running(pump));
            }
        }

        [Fact]
        public void TheAutomaticControlFollowsTheTagValueUntilManualControlIsApplied()
        {
            foreach (dynamic pump in Pumps)
            {
                // The handler is registered before the menu click that opens the dialog, and the
                // tag picked under Plant and then Area becomes the group "Plant\Area".
                OnDialog<OPCConfig>(dialog => { PickTag(dialog, "Pump1", "Plant", "Area"); Click(dialog, "okButton"); });
                Click(pump, "oPCTagConfigToolStripMenuItem");
                Click(pump, "applyOPCConfigToolStripMenuItem");
                Assert.Equal(@"Plant\Area", pump.OpcTagConfig.Group);
                Assert.True(Field<ToolStripMenuItem>(pump, "automaticControlToolStripMenuItem").Checked);

                OnDialog<PumpControlConfig>(dialog =>
                {
                    // Each setting is typed and then confirmed with its own button.
                    Type(dialog, "setLimitValueTextBox", "50", "setLimitValueButton");
                    Type(dialog, "refreshTimeTextBox", "40", "refreshTimeConfigurationButton");
                    Click(dialog, "okButton");
                });
                Click(pump, "pumpControlConfigToolStripMenuItem");
                Click(pump, "applyPumpConfigToolStripMenuItem");
                Assert.Equal(50.0, pump.PumpLimitValue);

                Click(pump, "turnOnPumpToolStripMenuItem");
                Component.SetTag_Parameter_Value("Value", "Value", 20, "Pump1", @"Plant\Area");
                // 20 is below the limit of 50, so the value is read but the pump stays stopped,
                // while 80 below makes it run.
                Assert.True(WaitFor(() => pump.PumpValue == 20 && !Running(pump)));
                Component.SetTag_Parameter_Value("Value", "Value", 80, "Pump1", @"Plant\Area");
                Assert.True(WaitFor(() => pump.PumpValue == 80 && Running(pump)));
                // Turned off, the pump stays stopped when it is painted again, whatever value was read last
                Click(pump, "turnOffPumpToolStripMenuItem");
                // Turning off also disables the refresh timer.
                Assert.False(Field<Timer>(pump, "refreshTimer").Enabled || Running(pump));

                Click(pump, "turnOnPumpToolStripMenuItem");
                Click(pump, "applyManualControlToolStripMenuItem1");
                Component.SetTag_Parameter_Value("Value", "Value", 90, "Pump1", @"Plant\Area");
                // Under manual control, a value of 90 written to the tag is not read within 400
                // ms.
                Assert.False(WaitFor(() => pump.PumpValue == 90, 400));
                Assert.True(Field<ToolStripMenuItem>(pump, "manualControlToolStripMenuItem").Checked);
                // Under manual control the turn-on item is disabled.
                Assert.False(Field<ToolStripMenuItem>(pump, "turnOnPumpToolStripMenuItem").Enabled);
            }
        }
    }
}
