/*
 * User control that draws an L-shaped corner pipe whose fill follows a tag value polled from an
 * OPC server. The context menu opens two modal configuration dialogs, and the Apply items copy
 * their results into the control. Turn On starts the timer, whose Tick reads the tag and stores it
 * in CornerPipeValue; that setter invalidates the control so OnPaint redraws. Each Apply item
 * reads the dialog instance created by its configure item, so the configure item must run first.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using OPCSystems;
using OPCClient;

namespace Pipeline
{
    public partial class TopLeftCornerPipeControl : UserControl
    {
        /// <summary>
        /// Supplies Tag, Group and Host for each timer tick, and is replaced by the OPC dialog's
        /// result on Apply.
        /// </summary>
        private OPCTagConfig opcTagConfig = new OPCTagConfig();

        public TopLeftCornerPipeControl()
        {
            InitializeComponent();
        }

        #region Properties
        [Category("Pipeline Control Properties"),
         Description("Status of the top left corner pipe control")]
        public bool FillPipe
        {
            get { return fillPipe; }
            set { fillPipe = value; this.Invalidate(); }
        }

        [Category("Pipeline Control Properties"),
         Description("Background color of the top left corner pipe control")]
        public Color BackColor1
        {
            get { return cornerPipeColor; }
            set { cornerPipeColor = value; this.Invalidate(); }
        }

        [Category("Pipeline Control Properties"),
         Description("Numeric value that is responsible for top left corner pipe control state. " +
                     "If this value is greater than 0, pipe will be filled with choosen BackColor1 property. Otherwise, pipe will be empty")]
        public double CornerPipeValue
        {
            get { return cornerPipeValue; }
            set { cornerPipeValue = value; this.Invalidate(); }
        }

        [Category("Pipeline Control Properties"),
         Description("Property that is used for changing the visibility of the top left corner pipe control")]
        public bool PipeControlVisibility
        {
            get { return this.Visible; }
            set { this.Visible = value; }
        }

        [Category("Pipeline Control Properties"),
         Description("Timer property that serves like a trigger for starting and stopping top left corner pipe control")]
        public Timer StartStopPipeControl
        {
            get { return refreshTimer; }
            // Moves the Tick handler from the old timer to the new one so polling continues on a
            // replaced timer; Turn On, Turn Off and the pipe Apply item then act on whichever
            // timer is current.
            set { refreshTimer.Tick -= refreshTimer_Tick; refreshTimer = value; refreshTimer.Tick += refreshTimer_Tick; }
        }
         
        [Category("Pipeline Control Properties"),
         Description("OPC tag configuration"),
         Editor(typeof(PipelineControlOPCEditor), typeof(System.Drawing.Design.UITypeEditor))]
        public OPCClient.OPCTagConfig OpcTagConfig
        {
            get { return opcTagConfig; }
            set { opcTagConfig = value; this.Invalidate(); }
        }
        #endregion

        #region Methods

        /// <summary>
        /// White outline pen, disposed in the designer's Dispose.
        /// </summary>
        Pen pen = new Pen(Color.White);
        bool fillPipe = false;
        /// <summary>
        /// Starts as Color.Empty, so a filled pipe paints with a transparent colour until
        /// BackColor1 is set.
        /// </summary>
        Color cornerPipeColor = Color.Empty;
        double cornerPipeValue = 0.0;

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            // The picture boxes only supply sizes: with the default 155x155 layout the horizontal
            // arm is 146x30 and the vertical arm 30x146, both starting at (9,9) and overlapping in
            // a 30x30 corner square.
            Rectangle rectHorizontal = new Rectangle(9, 9, this.cornerPipeHorizontalPictureBox.Width, this.cornerPipeHorizontalPictureBox.Height);
            Rectangle rectVertical = new Rectangle(9, 9, this.cornerPipeVerticalPictureBox.Width, this.cornerPipeVerticalPictureBox.Height);

            e.Graphics.DrawRectangle(pen, rectHorizontal); //border
            e.Graphics.DrawRectangle(pen, rectVertical);

            Brush brush;
            // The pipe is filled when FillPipe is set or the tag value is positive: 0 or -1 leave
            // it empty, while 0.5 fills it. The empty branch uses Color.Empty, whose alpha is 0,
            // so nothing is painted over the background.
            if ((!FillPipe) && !(CornerPipeValue > 0.0))
            {
                brush = new SolidBrush(Color.Empty);
                e.Graphics.FillRectangle(brush, rectHorizontal);
                e.Graphics.FillRectangle(brush, rectVertical);
            }
            else
            {
                brush = new SolidBrush(this.BackColor1);
                e.Graphics.FillRectangle(brush, rectHorizontal);
                e.Graphics.FillRectangle(brush, rectVertical);
            }

            // Child controls paint over the parent's surface, so the boxes are hidden to let this
            // drawing show.
            this.cornerPipeHorizontalPictureBox.Hide();
            this.cornerPipeVerticalPictureBox.Hide();
            brush.Dispose();
        }
        #endregion

        #region Implementation
        private void oPCTagConfigToolStripMenuItem_Click(object sender, EventArgs e)
        {
            opcConfig = new OPCConfig();
            opcConfig.ShowDialog();
            opcConfig.Dispose();
            // The Apply item stays disabled in the designer until this runs, because applying
            // reads opcConfig, which is null before the first dialog.
            this.applyOPCConfigToolStripMenuItem.Enabled = true;
            this.turnOnPipeToolStripMenuItem.Enabled = true;
        }

        private void applyOPCConfigToolStripMenuItem_Click(object sender, EventArgs e)
        {
            this.OpcTagConfig = opcConfig.opcTagConfig;
            this.applyOPCConfigToolStripMenuItem.Enabled = false;
        }

        private void pipeControlConfigToolStripMenuItem_Click(object sender, EventArgs e)
        {
            pipelineControlConfig = new PipelineControlConfig();
            pipelineControlConfig.ShowDialog();
            pipelineControlConfig.Dispose();
            this.applyPipeConfigToolStripMenuItem.Enabled = true;
        }

        private void applyPipeConfigToolStripMenuItem_Click(object sender, EventArgs e)
        {
            this.BackColor1 = pipelineControlConfig.pipeColorPictureBox.BackColor;
            // RefreshTime reads the dialog's own timer, so the interval becomes 100 ms if no
            // refresh time was accepted there.
            this.StartStopPipeControl.Interval = pipelineControlConfig.RefreshTime;
            this.applyPipeConfigToolStripMenuItem.Enabled = false;
        }

        private void turnOnPipeToolStripMenuItem_Click(object sender, EventArgs e)
        {
            this.refreshTimer.Start();
            // After the first use, On and Off alternate so that only one of them is enabled at a
            // time.
            this.turnOnPipeToolStripMenuItem.Enabled = false;
            this.turnOffPipeToolStripMenuItem.Enabled = true;
        }

        private void turnOffPipeToolStripMenuItem_Click(object sender, EventArgs e)
        {
            this.refreshTimer.Stop();
            this.turnOnPipeToolStripMenuItem.Enabled = true;
            this.turnOffPipeToolStripMenuItem.Enabled = false;
        }

        private void refreshTimer_Tick(object sender, EventArgs e)
        {
            this.CornerPipeValue = System.Convert.ToDouble(opcSystemsComponent1.GetTag_Parameter_Value("Value", "Value",
                                                                                                        this.opcTagConfig.Tag,
                                                                                                        this.opcTagConfig.Group,
                                                                                                        this.opcTagConfig.Host));
        }
        #endregion
    }
}
