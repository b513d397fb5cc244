/*
 * These tests drive the horizontal valve control and tell whether it is open by which of two
 * picture boxes is visible after a repaint. The first test covers clicking the images, setting
 * OpenValve and a value above the limit. The second picks an OPC tag and limits through dialogs,
 * then follows tag writes through automatic control, turning off, manual control, automatic
 * control again and disposal of the form.
 */
using System.Windows.Forms;
using OPCClient;
using Valve;
using Xunit;

namespace Controls.Tests
{
    public class ValveControlTests : Host
    {
        bool Open()
        {
            HorizontalValveControl valve = Control<HorizontalValveControl>();
            valve.Refresh();
            // Exactly one box must be visible, or the assertion fails the test.
            Assert.NotEqual(valve.horizontalValveStartPictureBox.Visible, valve.horizontalValveStopPictureBox.Visible);
            return valve.horizontalValveStartPictureBox.Visible;
        }

        [Fact]
        public void AClickOrOpenValveOrAValueAboveTheLimitOpensTheValve()
        {
            HorizontalValveControl valve = Control<HorizontalValveControl>();
            // A new valve starts closed.
            Assert.False(Open());
            ClickOn(valve.horizontalValveStopPictureBox);
            Assert.True(valve.OpenValve && Open());
            ClickOn(valve.horizontalValveStartPictureBox);
            Assert.False(valve.OpenValve || Open());
            valve.OpenValve = true;
            Assert.True(Open());
            valve.OpenValve = false;
            // OpenValve is cleared first so only the value decides, and with a limit of 10, a
            // value of 10 stays closed while 10.5 opens.
            valve.ValveLimitValue = 10;
            valve.ValveValue = 10;
            Assert.False(Open());
            valve.ValveValue = 10.5;
            Assert.True(Open());
        }

        [Fact]
        public void TheAutomaticControlFollowsTheTagValueUntilManualControlIsApplied()
        {
            HorizontalValveControl valve = Control<HorizontalValveControl>();
            OnDialog<OPCConfig>(dialog => { PickTag(dialog, "Tank1", "Plant"); Click(dialog, "okButton"); });
            Click(valve, "oPCTagConfigToolStripMenuItem");
            Click(valve, "applyOPCConfigToolStripMenuItem");
            Assert.Equal("Tank1", valve.OpcTagConfig.Tag);

            // The valve's configuration menu opens the pump's configuration dialog type.
            OnDialog<Pump.PumpControlConfig>(dialog =>
            {
                Type(dialog, "setLimitValueTextBox", "25", "setLimitValueButton");
                Type(dialog, "refreshTimeTextBox", "40", "refreshTimeConfigurationButton");
                Click(dialog, "okButton");
            });
            Click(valve, "valveControlConfigToolStripMenuItem");
            Click(valve, "applyValveConfigToolStripMenuItem");
            // The element-wise comparison checks the limit as a double and the timer interval as
            // an int.
            Assert.Equal(new object[] { 25.0, 40 }, new object[] { valve.ValveLimitValue, valve.StartStopHorizontalValveControl.Interval });

            Click(valve, "turnOnValveToolStripMenuItem");
            // The first value read is 30, above the limit of 25, so the valve opens.
            Assert.True(WaitFor(() => valve.ValveValue == 30 && Open()));
            Component.SetTag_Parameter_Value("Value", "Value", 20, "Tank1", "Plant");
            // 20 is below 25 and closes the valve, and 60 reopens it.
            Assert.True(WaitFor(() => valve.ValveValue == 20 && !Open()));
            Component.SetTag_Parameter_Value("Value", "Value", 60, "Tank1", "Plant");
            Assert.True(WaitFor(() => valve.ValveValue == 60 && Open()));
            // Turned off, the valve stays closed when it is painted again, whatever value was read last
            Click(valve, "turnOffValveToolStripMenuItem");
            Assert.False(Open());
            Component.SetTag_Parameter_Value("Value", "Value", 70, "Tank1", "Plant");
            // While the valve is off, a value of 70 written to the tag is not read within 400 ms.
            Assert.False(WaitFor(() => valve.ValveValue == 70, 400));

            Click(valve, "turnOnValveToolStripMenuItem");
            Click(valve, "applyManualControlToolStripMenuItem");
            // Under manual control the 70 is still not read.
            Assert.False(WaitFor(() => valve.ValveValue == 70, 400));
            Assert.True(Field<ToolStripMenuItem>(valve, "manualControlToolStripMenuItem").Checked);
            Assert.False(Field<ToolStripMenuItem>(valve, "turnOnValveToolStripMenuItem").Enabled);

            // The automatic control resumes after manual control, and its timer ends with the form
            OnDialog<OPCConfig>(dialog => { PickTag(dialog, "Tank1", "Plant"); Click(dialog, "okButton"); });
            Click(valve, "oPCTagConfigToolStripMenuItem");
            Click(valve, "applyOPCConfigToolStripMenuItem");
            Click(valve, "turnOnValveToolStripMenuItem");
            // With the tag applied again and the valve turned on, the 70 written earlier is read,
            // and it opens the valve since it is above 25.
            Assert.True(WaitFor(() => valve.ValveValue == 70 && Open()));
            Form.Dispose();
            // Disposing the form must leave the valve's timer stopped.
            Assert.False(valve.StartStopHorizontalValveControl.Enabled);
        }
    }
}
