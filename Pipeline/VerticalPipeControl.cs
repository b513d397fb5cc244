/*
 * Draws a vertical pipe whose fill reflects an OPC tag. OnPaint fills a rectangle with BackColor1
 * when FillPipe is set or VerticalPipeValue is above zero. A timer, started and stopped from the
 * context menu, reads the tag named by OpcTagConfig on each tick and writes the reading into
 * VerticalPipeValue, whose setter repaints the control. Configuration dialogs opened from the menu
 * are kept in fields, so the matching Apply item, enabled only after its dialog closes, can copy
 * their settings into the control later.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using OPCClient;
using OPCSystems;
using System.Drawing.Design;

namespace Pipeline
{
    public partial class VerticalPipeControl : UserControl
    {
        /// <summary>
        /// Supplies the tag, group and host read on each timer tick; it is replaced through the
        /// property editor or the Apply OPC Config item.
        /// </summary>
        private OPCTagConfig opcTagConfig = new OPCTagConfig();
        /// <summary>
        /// A width of 0 makes GDI+ draw a one-pixel outline; the pen is disposed together with the
        /// control.
        /// </summary>
        private Pen pen = new Pen(Color.White, 0f);
        private bool fillPipe = false;
        private Color verticalPipeColor = Color.Empty;
        private double verticalPipeValue = 0;
        
        
        public VerticalPipeControl()
        {
            InitializeComponent();            
        }

        [Description("Status of the vertical pipe control")]
        [Category("Pipeline Control Properties")]
        public bool FillPipe
        {
            get { return fillPipe; }
            set 
            { 
                fillPipe = value;
                // Each drawn property calls Invalidate in its setter, so OnPaint runs again with
                // the new value.
                this.Invalidate();
            }
        }
        
        [Category("Pipeline Control Properties"), Description("Background color of the vertical pipe control")]
        public Color BackColor1
        {
            get { return verticalPipeColor; }
            set 
            { 
                verticalPipeColor = value;                
                this.Invalidate(); 
            }
        }
        
        [Description("Numeric value that is responsible for vertical pipe control state. If this value is greater than 0, pipe will be filled with choosen BackColor1 property. Otherwise, pipe will be empty")]
        [Category("Pipeline Control Properties")]
        public double VerticalPipeValue
        {
            get { return verticalPipeValue; }
            set 
            {
                verticalPipeValue = value;
                this.Invalidate();
            }
        }
        
        [Description("Property that is used for changing the visibility of the vertical pipe control")]
        [Category("Pipeline Control Properties")]
        public bool PipeControlVisibility
        {
            get { return this.Visible; }
            set { this.Visible = value; }
        }
        
        [Description("Timer property that serves like a trigger for starting and stopping vertical pipe control")]
        [Category("Pipeline Control Properties")]
        public Timer StartStopPipeControl
        {
            get { return this.refreshTimer; }
            // The Tick handler is moved from the old timer to the new one, so polling still
            // updates the pipe after the timer is swapped.
            set { refreshTimer.Tick -= refreshTimer_Tick; refreshTimer = value; refreshTimer.Tick += refreshTimer_Tick; }
        }
        
        [Category("Pipeline Control Properties")]
        [Description("OPC tag configuration")]
        [Editor(typeof(PipelineControlOPCEditor), typeof(UITypeEditor))]
        public OPCTagConfig OpcTagConfig
        {
            get { return this.opcTagConfig; }
            set { this.opcTagConfig = value; this.Invalidate(); }
        }
        
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);                       
            Brush brush;            
            // Starts at x=9 to match the picture box's location and takes its size from that box,
            // which is anchored on all sides; at the designer size this is 28 by 155.
            Rectangle rectangle = new Rectangle(9, 0, verticalPipePictureBox.Width, verticalPipePictureBox.Height);
            e.Graphics.DrawRectangle(pen, rectangle);
            
            // Either condition fills the pipe: FillPipe false with VerticalPipeValue 0.5 still
            // fills, while a value of 0 or any negative value with FillPipe false goes to the else
            // branch.
            if (fillPipe == true || VerticalPipeValue > 0)
            {
                brush = new SolidBrush(this.BackColor1);
                e.Graphics.FillRectangle(brush, rectangle);                
            }
            else
            {
                brush = new SolidBrush(Color.Empty);
                e.Graphics.FillRectangle(brush, rectangle);                
            }
            
            verticalPipePictureBox.Hide(); // I'm trying to avoid the ugly drawing because by default the pictureBox draws only in Black                        
            // Both branches create a brush, so this one Dispose covers either case.
            brush.Dispose();
        }

        /// <summary>
        /// Held in a field so the Apply OPC Config item can read its tag configuration after the
        /// dialog has closed.
        /// </summary>
        private OPCConfig opcConfig;
        
        private void oPCTagConfigToolStripMenuItem_Click(object sender, EventArgs e)
        {
            opcConfig = new OPCConfig();
            opcConfig.ShowDialog();            
            opcConfig.Dispose();
            // Apply is enabled only after the dialog has been shown, so its handler always finds
            // opcConfig assigned.
            this.applyOPCConfigToolStripMenuItem.Enabled = true;
            this.turnOnPipeToolStripMenuItem.Enabled = true;
        }

        private void applyOPCConfigToolStripMenuItem_Click(object sender, EventArgs e)
        {
            this.OpcTagConfig = opcConfig.opcTagConfig;
            this.applyOPCConfigToolStripMenuItem.Enabled = false;
        }

        private PipelineControlConfig pipelineControlConfig;
        
        private void pipeControlConfigToolStripMenuItem_Click(object sender, EventArgs e)
        {
            pipelineControlConfig = new PipelineControlConfig();
            pipelineControlConfig.ShowDialog();            
            pipelineControlConfig.Dispose();
            // Apply Pipe Config becomes available only after this dialog has been shown.
            this.applyPipeConfigToolStripMenuItem.Enabled = true;
        }

        private void applyPipeConfigToolStripMenuItem_Click(object sender, EventArgs e)
        {
            this.BackColor1 = pipelineControlConfig.pipeColorPictureBox.BackColor;
            // The refresh time from the dialog becomes the timer's polling period in milliseconds.
            this.StartStopPipeControl.Interval = pipelineControlConfig.RefreshTime;
            this.applyPipeConfigToolStripMenuItem.Enabled = false;
        }

        private void turnOnPipeToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Once started, each tick reads the OPC tag and refreshes the pipe.
            refreshTimer.Start();
            this.turnOnPipeToolStripMenuItem.Enabled = false;
            this.turnOffPipeToolStripMenuItem.Enabled = true;
        }

        private void turnOffPipeToolStripMenuItem_Click(object sender, EventArgs e)
        {
            refreshTimer.Stop();
            this.turnOnPipeToolStripMenuItem.Enabled = true;
            this.turnOffPipeToolStripMenuItem.Enabled = false;
        }

        private void refreshTimer_Tick(object sender, EventArgs e)
        {
            // The tag value is converted to double, so any positive reading fills the pipe and
            // zero empties it at the next paint.
            this.VerticalPipeValue = Convert.ToDouble(opcSystemsComponent1.GetTag_Parameter_Value("Value", "Value", this.opcTagConfig.Tag ,this.opcTagConfig.Group, this.opcTagConfig.Host));
        }                
    }
}
