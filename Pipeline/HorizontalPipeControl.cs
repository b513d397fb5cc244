/*
 * Draws a single horizontal pipe bar and fills it with a chosen color when its fill flag is set or
 * a polled value exceeds zero. Right-click items open the OPC tag and pipe settings dialogs, and
 * matching Apply items copy the chosen tag, color and refresh interval onto the control. After the
 * pipe is turned on, each timer tick reads the tag through the OPC component into
 * HorizontalPipeValue. That setter invalidates the control, and OnPaint then draws the outline and
 * fill over the area of the hidden picture box.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing;
using OPCClient;
using OPCSystems;

namespace Pipeline
{
    public class HorizontalPipeControl : UserControl
    {
        private PictureBox horizontalPipePictureBox;
        private ContextMenuStrip contextMenuStrip1;
        private ToolStripMenuItem propertiesToolStripMenuItem;
        private ToolStripMenuItem turnOnPipeToolStripMenuItem;
        private Timer refreshTimer;
        private OPCSystemsComponent opcSystemsComponent1;
        private ToolStripMenuItem oPCTagConfigToolStripMenuItem;
        private ToolStripMenuItem pipeControlConfigToolStripMenuItem;
        private ToolStripMenuItem turnOffPipeToolStripMenuItem;
        private ToolStripMenuItem applyOPCConfigToolStripMenuItem;
        private ToolStripMenuItem applyPipeConfigToolStripMenuItem;
        /// <summary>
        /// Holds the last Pipe Control Config dialog so Apply Pipe Config can read its color box
        /// and RefreshTime after the dialog has closed.
        /// </summary>
        PipelineControlConfig pipelineControlConfig;
        OPCClient.OPCConfig opcConfig;
        /// <summary>
        /// Supplies Tag, Group and Host to each poll; it starts as a default instance and is
        /// replaced through OpcTagConfig.
        /// </summary>
        OPCClient.OPCTagConfig opcTagConfig = new OPCClient.OPCTagConfig();

        private Pen pen = new Pen(Color.White);

        private bool fillPipe = false;
        /// <summary>
        /// Color.Empty until a color is applied, so a filled pipe stays visually unfilled before
        /// then.
        /// </summary>
        private Color horizontalPipeColor = Color.Empty;
        private double horizontalPipeValue = 0.0;

        private System.ComponentModel.IContainer components = null;

        public HorizontalPipeControl()
        {
            InitializeComponent();
        }

        [CategoryAttribute("Pipeline Control Properties"),
        Description("Status of the horizontal pipe control")]
        public bool FillPipe
        {
            get
            {
                return fillPipe;
            }
            set
            {
                fillPipe = value;
                Invalidate();
            }
        }


        [CategoryAttribute("Pipeline Control Properties"),
        Description("Background color of the horizontal pipe control")]
        public Color BackColor1
        {
            get
            {
                return horizontalPipeColor;
            }
            set
            {
                horizontalPipeColor = value;
                Invalidate();
            }
        }


        [CategoryAttribute("Pipeline Control Properties"),
        Description("Numeric value that is responsible for horizontal pipe control state. If this value is greater than 0, pipe will be filled with choosen BackColor1 property. Otherwise, pipe will be empty")]
        public double HorizontalPipeValue
        {
            get
            {
                return horizontalPipeValue;
            }
            set
            {
                horizontalPipeValue = value;
                Invalidate();
            }
        }

        [CategoryAttribute("Pipeline Control Properties"),
        Description("Property that is used for changing the visibility of the horizontal pipe control")]
        public bool PipeControlVisibility
        {
            get { return Visible; }
            set { Visible = value; }
        }

        [CategoryAttribute("Pipeline Control Properties"),
       Description("Timer property that serves like a trigger for starting and stopping horizontal pipe control")]
        public Timer StartStopPipeControl
        {
            get { return refreshTimer; }
            // Detaches the tick handler from the current timer before attaching it to the new one,
            // so a swapped-in timer drives the polling and a null value throws.
            set { refreshTimer.Tick -= refreshTimer_Tick; refreshTimer = value; refreshTimer.Tick += refreshTimer_Tick; }
        }

        [CategoryAttribute("Pipeline Control Properties"),
      Description("OPC tag configuration"),
      Editor(typeof(PipelineControlOPCEditor),
      typeof(System.Drawing.Design.UITypeEditor))]
        public OPCClient.OPCTagConfig OpcTagConfig
        {
            get { return opcTagConfig; }
            set { opcTagConfig = value; Invalidate(); }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Brush brush;
            // Matches the designer location (0,9) and takes the box's size, 155x28 at design size,
            // so the bar is painted exactly where the box sits.
            Rectangle horizontalPipe = new Rectangle(0, 9, horizontalPipePictureBox.Width, horizontalPipePictureBox.Height);
            e.Graphics.DrawRectangle(pen, horizontalPipe);
            // A set FillPipe wins over the value; otherwise, for example, 1 fills the bar while 0
            // leaves it empty.
            if (fillPipe || HorizontalPipeValue > 0)
            {
                brush = new SolidBrush(BackColor1);
                e.Graphics.FillRectangle(brush, horizontalPipe);
            }
            else
            {
                // A zero-alpha brush, so nothing covers the background and only the white outline
                // remains.
                brush = new SolidBrush(Color.Empty);
                e.Graphics.FillRectangle(brush, horizontalPipe);
            }
               
            // The picture box is hidden on every paint so it does not cover the bar drawn beneath
            // it.
            horizontalPipePictureBox.Hide();
            brush.Dispose();
        }

        private void oPCTagConfigToolStripMenuItem_Click(object sender, EventArgs e)
        {
            opcConfig = new OPCClient.OPCConfig();
            opcConfig.ShowDialog();
            opcConfig.Dispose();
            applyOPCConfigToolStripMenuItem.Enabled = true;
            // Turn On Pipe is enabled here as well, so polling may start once the OPC dialog has
            // been shown, whether or not its settings were applied.
            turnOnPipeToolStripMenuItem.Enabled = true;
        }

        private void applyOPCConfigToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Reachable only after the OPC dialog has been shown, because the item starts
            // disabled, so opcConfig is set; the item disables itself again after copying.
            OpcTagConfig = opcConfig.opcTagConfig;
            applyOPCConfigToolStripMenuItem.Enabled = false;
        }

        private void pipeControlConfigToolStripMenuItem_Click(object sender, EventArgs e)
        {
            pipelineControlConfig = new PipelineControlConfig();
            pipelineControlConfig.ShowDialog();
            pipelineControlConfig.Dispose();
            applyPipeConfigToolStripMenuItem.Enabled = true; 
         }

        private void applyPipeConfigToolStripMenuItem_Click(object sender, EventArgs e)
        {
            this.BackColor1 = pipelineControlConfig.pipeColorPictureBox.BackColor;
            // Changes the interval of whichever timer StartStopPipeControl currently holds; the
            // value is in milliseconds and must be at least 1.
            this.StartStopPipeControl.Interval = pipelineControlConfig.RefreshTime;
            applyPipeConfigToolStripMenuItem.Enabled = false;
        }

        /// <summary>
        /// Wired to Turn On Pipe in InitializeComponent; it starts polling and leaves only Turn Off
        /// Pipe enabled.
        /// </summary>
        private void turnOnPipeToolStripMenuItem_Click_1(object sender, EventArgs e)
        {
            refreshTimer.Start();
            turnOnPipeToolStripMenuItem.Enabled = false;
            turnOffPipeToolStripMenuItem.Enabled = true;
        }

        private void turnOffPipeToolStripMenuItem_Click(object sender, EventArgs e)
        {
            refreshTimer.Stop();
            turnOnPipeToolStripMenuItem.Enabled = true;
            turnOffPipeToolStripMenuItem.Enabled = false;
        }

        private void refreshTimer_Tick(object sender, EventArgs e)
        {
            HorizontalPipeValue = Convert.ToDouble(opcSystemsComponent1.GetTag_Parameter_Value("Value", "Value", opcTagConfig.Tag, opcTagConfig.Group,
          opcTagConfig.Host));
        }

        protected override void Dispose(bool disposing)
        {
            // Because components is created in InitializeComponent, this branch disposes the
            // container's timer, OPC component and menu along with the pen.
            if (disposing && (components != null))
            {
                components.Dispose();
                pen.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// DoubleBuffered is set so the repaint that follows each poll does not flicker; both Apply
        /// items start disabled until their dialogs have been shown.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.horizontalPipePictureBox = new System.Windows.Forms.PictureBox();
            this.contextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.propertiesToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.oPCTagConfigToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.pipeControlConfigToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.turnOnPipeToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.turnOffPipeToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.refreshTimer = new System.Windows.Forms.Timer(this.components);
            this.opcSystemsComponent1 = new OPCSystems.OPCSystemsComponent(this.components);
            this.applyOPCConfigToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.applyPipeConfigToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.horizontalPipePictureBox)).BeginInit();
            this.contextMenuStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // horizontalPipePictureBox
            // 
            this.horizontalPipePictureBox.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.horizontalPipePictureBox.BackColor = System.Drawing.SystemColors.ButtonHighlight;
            this.horizontalPipePictureBox.Location = new System.Drawing.Point(0, 9);
            this.horizontalPipePictureBox.Name = "horizontalPipePictureBox";
            this.horizontalPipePictureBox.Size = new System.Drawing.Size(155, 28);
            this.horizontalPipePictureBox.TabIndex = 0;
            this.horizontalPipePictureBox.TabStop = false;
            // 
            // contextMenuStrip1
            // 
            this.contextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.propertiesToolStripMenuItem,
            this.turnOnPipeToolStripMenuItem,
            this.turnOffPipeToolStripMenuItem});
            this.contextMenuStrip1.Name = "contextMenuStrip1";
            this.contextMenuStrip1.Size = new System.Drawing.Size(153, 92);
            // 
            // propertiesToolStripMenuItem
            // 
            this.propertiesToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.oPCTagConfigToolStripMenuItem,
            this.applyOPCConfigToolStripMenuItem,
            this.pipeControlConfigToolStripMenuItem,
            this.applyPipeConfigToolStripMenuItem});
            this.propertiesToolStripMenuItem.Name = "propertiesToolStripMenuItem";
            this.propertiesToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
            this.propertiesToolStripMenuItem.Text = "Properties";
            // 
            // oPCTagConfigToolStripMenuItem
            // 
            this.oPCTagConfigToolStripMenuItem.Name = "oPCTagConfigToolStripMenuItem";
            this.oPCTagConfigToolStripMenuItem.Size = new System.Drawing.Size(179, 22);
            this.oPCTagConfigToolStripMenuItem.Text = "OPC Tag Config";
            this.oPCTagConfigToolStripMenuItem.Click += new System.EventHandler(this.oPCTagConfigToolStripMenuItem_Click);
            // 
            // pipeControlConfigToolStripMenuItem
            // 
            this.pipeControlConfigToolStripMenuItem.Name = "pipeControlConfigToolStripMenuItem";
            this.pipeControlConfigToolStripMenuItem.Size = new System.Drawing.Size(179, 22);
            this.pipeControlConfigToolStripMenuItem.Text = "Pipe Control Config";
            this.pipeControlConfigToolStripMenuItem.Click += new System.EventHandler(this.pipeControlConfigToolStripMenuItem_Click);
            // 
            // turnOnPipeToolStripMenuItem
            // 
            this.turnOnPipeToolStripMenuItem.Name = "turnOnPipeToolStripMenuItem";
            this.turnOnPipeToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
            this.turnOnPipeToolStripMenuItem.Text = "Turn On Pipe";
            this.turnOnPipeToolStripMenuItem.Click += new System.EventHandler(this.turnOnPipeToolStripMenuItem_Click_1);
            // 
            // turnOffPipeToolStripMenuItem
            // 
            this.turnOffPipeToolStripMenuItem.Name = "turnOffPipeToolStripMenuItem";
            this.turnOffPipeToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
            this.turnOffPipeToolStripMenuItem.Text = "Turn Off Pipe";
            this.turnOffPipeToolStripMenuItem.Click += new System.EventHandler(this.turnOffPipeToolStripMenuItem_Click);
            // 
            // refreshTimer
            // 
            this.refreshTimer.Tick += new System.EventHandler(this.refreshTimer_Tick);
            // 
            // applyOPCConfigToolStripMenuItem
            // 
            this.applyOPCConfigToolStripMenuItem.Enabled = false;
            this.applyOPCConfigToolStripMenuItem.Name = "applyOPCConfigToolStripMenuItem";
            this.applyOPCConfigToolStripMenuItem.Size = new System.Drawing.Size(179, 22);
            this.applyOPCConfigToolStripMenuItem.Text = "Apply OPC Config";
            this.applyOPCConfigToolStripMenuItem.Click += new System.EventHandler(this.applyOPCConfigToolStripMenuItem_Click);
            // 
            // applyPipeConfigToolStripMenuItem
            // 
            this.applyPipeConfigToolStripMenuItem.Enabled = false;
            this.applyPipeConfigToolStripMenuItem.Name = "applyPipeConfigToolStripMenuItem";
            this.applyPipeConfigToolStripMenuItem.Size = new System.Drawing.Size(179, 22);
            this.applyPipeConfigToolStripMenuItem.Text = "Apply Pipe Config";
            this.applyPipeConfigToolStripMenuItem.Click += new System.EventHandler(this.applyPipeConfigToolStripMenuItem_Click);
            // 
            // HorizontalPipeControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.SystemColors.ControlDark;
            this.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.ContextMenuStrip = this.contextMenuStrip1;
            this.Controls.Add(this.horizontalPipePictureBox);
            this.DoubleBuffered = true;
            this.Name = "HorizontalPipeControl";
            this.Size = new System.Drawing.Size(155, 46);
            ((System.ComponentModel.ISupportInitialize)(this.horizontalPipePictureBox)).EndInit();
            this.contextMenuStrip1.ResumeLayout(false);
            this.ResumeLayout(false);

        }

    }
}
