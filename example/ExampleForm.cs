// The host's part, and no more: one form holding every control of the parts, and a property grid
// that shows the control picked from the list beside it, as a designer's grid does (its
// OpcTagConfig entry opens the part's OPC editor). Each control's right-click menu does the rest.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Example
{
    public class ExampleForm : Form
    {
        public readonly Control[] HmiControls =
        {
            new Bar.BarControl { BarColor = Color.SteelBlue, BackColor1 = Color.White },
            new Pump.HorizontalPumpControl { Size = new Size(120, 120) },
            new Pump.VerticalPumpControl { Size = new Size(120, 120) },
            new Valve.HorizontalValveControl(),
            new Pipeline.HorizontalPipeControl { BackColor1 = Color.SteelBlue },
            new Pipeline.VerticalPipeControl { BackColor1 = Color.SteelBlue },
            new Pipeline.TopLeftCornerPipeControl { BackColor1 = Color.SteelBlue },
            new Pipeline.TopRightCornerPipeControl { BackColor1 = Color.SteelBlue },
            new Pipeline.BottomLeftCornerPipeControl { BackColor1 = Color.SteelBlue },
            new Pipeline.BottomRightCornerPipeControl { BackColor1 = Color.SteelBlue },
        };

        public ExampleForm()
        {
            Text = "HMI controls";
            ClientSize = new Size(1200, 760);
            FlowLayoutPanel controlPanel = new FlowLayoutPanel { Location = new Point(10, 10), Size = new Size(700, 740), AutoScroll = true };
            ListBox controlList = new ListBox { Location = new Point(720, 10), Size = new Size(190, 740) };
            PropertyGrid propertyGrid = new PropertyGrid { Location = new Point(920, 10), Size = new Size(270, 740) };
            foreach (Control control in HmiControls)
            {
                controlPanel.Controls.Add(control);
                controlList.Items.Add(control.GetType().Name);
            }
            controlList.SelectedIndexChanged += (sender, e) => propertyGrid.SelectedObject = HmiControls[controlList.SelectedIndex];
            Controls.Add(controlPanel);
            Controls.Add(controlList);
            Controls.Add(propertyGrid);
            controlList.SelectedIndex = 0;
        }

        [STAThread]
        static void Main()
        {
            Application.Run(new ExampleForm());
        }
    }
}
