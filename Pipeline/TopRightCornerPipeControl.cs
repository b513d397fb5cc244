/*
 * Draws an L-shaped pipe section on a 155 by 155 control: a horizontal arm along the top joins a
 * vertical arm running down the right side. The pipe is filled with BackColor1 while FillPipe is
 * set or a polled OPC tag value is above zero. Context menu items show the tag and pipe dialogs,
 * apply their results, and start or stop the refresh timer. Each tick updates CornerPipeValue and
 * triggers a repaint.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using OPCClient;
using OPCSystems;

namespace Pipeline
{
    public class TopRightCornerPipeControl : UserControl
    {
        /// <summary>
        /// Created up front, so a tick before any Apply still has a configuration object to read
        /// Tag, Group and Host from.
        /// </summary>
        private OPCTagConfig opcTagConfig = new OPCTagConfig();
        /// <summary>
        /// Kept after its dialog is disposed, because Apply OPC Config reads opcTagConfig from it.
        /// That item starts disabled until this has been assigned.
        /// </summary>
        private OPCConfig opcConfig = null;
        /// <summary>
        /// Assigned by the Pipe Control Config handler and read by Apply Pipe Config, which is
        /// disabled until then.
        /// </summary>
        private PipelineControlConfig pipelineControlConfig = null;
        private Pen pen = new Pen(Color.White);
        private bool fillPipe = false;
        /// <summary>
        /// Transparent by default, so the pipe shows no fill color until BackColor1 is given a real
        /// color.
        /// </summary>
        private Color cornerPipeColor = Color.Empty;
        /// <summary>
        /// Compared with zero in OnPaint: 3.2 fills the pipe, while 0 or any negative value leaves
        /// it empty unless FillPipe is true.
        /// </summary>
        private double cornerPipeValue = 0;

        private IContainer components = null;
        /// <summary>
        /// The pipe picture boxes only supply position and size for the painted arms and are hidden
        /// during the first paint.
        /// </summary>
        private PictureBox cornerPipeHorizontalPictureBox;
        private PictureBox cornerPipeVerticalPictureBox;
        /// <summary>
        /// Square anchored to the bottom left, sitting below the horizontal arm and left of the
        /// vertical arm.
        /// </summary>
        private PictureBox pictureBox1;
        private System.Windows.Forms.Timer refreshTimer;
        private OPCSystemsComponent opcSystemsComponent1;
        private ContextMenuStrip contextMenuStrip1;
        private ToolStripMenuItem propertiesToolStripMenuItem;
        private ToolStripMenuItem turnOnPipeToolStripMenuItem;
        private ToolStripMenuItem turnOffPipeToolStripMenuItem;
        private ToolStripMenuItem oPCTagConfigToolStripMenuItem;
        private ToolStripMenuItem pipeControlConfigToolStripMenuItem;
        private ToolStripMenuItem applyOPCConfigToolStripMenuItem;
        private ToolStripMenuItem applyPipeConfigToolStripMenuItem;

        public TopRightCornerPipeControl()
        {
            InitializeComponent();
        }

        [Category("Pipeline Control Properties"), Description("Status of the top right corner pipe control")]
        public bool FillPipe
        {
            get { return this.fillPipe; }
            set
            {
                this.fillPipe = value;
                this.Invalidate();
            }
        }

        [Category("Pipeline Control Properties"), Description("Background color of the top right corner pipe control")]
        public Color BackColor1
        {
            get { return this.cornerPipeColor; }
            set
            {
                this.cornerPipeColor = value;
                this.Invalidate();
            }
        }

        [Category("Pipeline Control Properties"), Description("Numeric value that is responsible for top right corner pipe control state." +
            " If this value is greater than 0, pipe will be filled with choosen BackColor1 property. Otherwise, pipe will be empty")]
        public double CornerPipeValue
        {
            get { return this.cornerPipeValue; }
            set
            {
                this.cornerPipeValue = value;
                this.Invalidate();
            }
        }

        [Category("Pipeline Control Properties"), Description("Property that is used for changing the visibility of the top right corner pipe control")]
        public bool PipeControlVisibility
        {
            get { return this.Visible; }
            set { this.Visible = value; }
        }

        [Category("Pipeline Control Properties"), Description("Timer property that serves like a trigger for starting and stopping top right corner pipe control")]
        public System.Windows.Forms.Timer StartStopPipeControl
        {
            get { return this.refreshTimer; }
            // Detaches the tick handler from the previous timer before attaching it to the new
            // one, so a replaced timer no longer drives the repaint.
            set { this.refreshTimer.Tick -= refreshTimer_Tick; this.refreshTimer = value; this.refreshTimer.Tick += refreshTimer_Tick; }
        }

        [Category("Pipeline Control Properties"), Description("OPC tag configuration")]
        [Editor(typeof(PipelineControlOPCEditor), typeof(System.Drawing.Design.UITypeEditor))]
        public OPCTagConfig OpcTagConfig
        {
            get { return this.opcTagConfig; }
            set
            {
                this.opcTagConfig = value;
                this.Invalidate();
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);

	     // Effect variable - for filling the pipe
            Brush brush;

            // Top right vertical and horizontal pipe
            Rectangle rectHorizontal = new Rectangle(0, 9, cornerPipeHorizontalPictureBox.Width, cornerPipeHorizontalPictureBox.Height);
            // Both arms start at y 9, matching the picture boxes. The horizontal arm spans x 0 to
            // 146 and y 9 to 39; the vertical arm spans x 116 to 146 and y 9 to 155. They overlap
            // in a 30 by 30 square at the bend.
            Rectangle rectVertical = new Rectangle(116, 9, cornerPipeVerticalPictureBox.Width, cornerPipeVerticalPictureBox.Height);
            
            // Draw pen
            e.Graphics.DrawRectangle(pen, rectHorizontal);
            e.Graphics.DrawRectangle(pen, rectVertical);

            // Either condition fills the pipe; FillPipe overrides a zero or negative tag value.
            if (fillPipe == true || CornerPipeValue > 0)
            {
                // Fill pipe with selected color
                brush = new SolidBrush(this.BackColor1);
                e.Graphics.FillRectangle(brush, rectHorizontal);
                e.Graphics.FillRectangle(brush, rectVertical);
            }
            else
            {
                // Color.Empty has zero alpha, so this fill leaves the background and the white
                // outline visible.
                brush = new SolidBrush(Color.Empty);
                e.Graphics.FillRectangle(brush, rectHorizontal);
                e.Graphics.FillRectangle(brush, rectVertical);
            }

            // Hidden because child controls paint over their parent and would otherwise cover the
            // rectangles just drawn.
            cornerPipeHorizontalPictureBox.Hide();
            cornerPipeVerticalPictureBox.Hide();

            // One brush is made per paint call and released here.
            brush.Dispose();

        }

        private void oPCTagConfigToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // ShowDialog blocks until the dialog closes. The object is disposed right after, but
            // its field is still read later by the Apply handler.
            this.opcConfig = new OPCConfig();
            this.opcConfig.ShowDialog();
            this.opcConfig.Dispose();
            this.applyOPCConfigToolStripMenuItem.Enabled = true;
            this.turnOnPipeToolStripMenuItem.Enabled = true;
        }

        private void applyOPCConfigToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Setting the property rather than the field also invalidates the control. The Apply
            // item is then disabled until the dialog is shown again.
            this.OpcTagConfig = this.opcConfig.opcTagConfig;
            this.applyOPCConfigToolStripMenuItem.Enabled = false;
        }

        private void pipeControlConfigToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Same order as the OPC dialog: show, dispose, then enable the matching Apply item.
            this.pipelineControlConfig = new PipelineControlConfig();
            this.pipelineControlConfig.ShowDialog();
            this.pipelineControlConfig.Dispose();
            this.applyPipeConfigToolStripMenuItem.Enabled = true;
        }

        private void applyPipeConfigToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Takes the color from the dialog's color picture box and the refresh interval from
            // RefreshTime, applying it to the timer held by StartStopPipeControl.
            this.BackColor1 = this.pipelineControlConfig.pipeColorPictureBox.BackColor;
            this.StartStopPipeControl.Interval = this.pipelineControlConfig.RefreshTime;
            this.applyPipeConfigToolStripMenuItem.Enabled = false;
        }

        private void turnOnPipeToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Starting the timer begins polling; the menu items swap so Turn Off is the only
            // action offered.
            this.refreshTimer.Start();
            this.turnOnPipeToolStripMenuItem.Enabled = false;
            this.turnOffPipeToolStripMenuItem.Enabled = true;
        }

        private void turnOffPipeToolStripMenuItem_Click(object sender, EventArgs e)
        {
            this.refreshTimer.Stop();
            this.turnOnPipeToolStripMenuItem.Enabled = true;
            this.turnOffPipeToolStripMenuItem.Enabled = false;
        }

        // Refresh timer
        private void refreshTimer_Tick(object sender, EventArgs e)
        {
            // Each tick fetches the tag's Value parameter and converts it to double. A null reply
            // becomes 0, so the pipe empties unless FillPipe is set.
            this.CornerPipeValue = Convert.ToDouble(opcSystemsComponent1.GetTag_Parameter_Value("Value", "Value", this.opcTagConfig.Tag, this.opcTagConfig.Group, this.opcTagConfig.Host));
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                // Disposing the container releases the timer, the OPC component and the context
                // menu. The pen lives outside it and is disposed separately.
                components.Dispose();
                pen.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Both Apply items start disabled, and the timer is created but not started. Polling
        /// begins only when Turn On is chosen.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new Container();
            this.cornerPipeHorizontalPictureBox = new PictureBox();
            this.cornerPipeVerticalPictureBox = new PictureBox();
            this.pictureBox1 = new PictureBox();
            this.refreshTimer = new System.Windows.Forms.Timer(this.components);
            this.opcSystemsComponent1 = new OPCSystemsComponent(this.components);
            this.contextMenuStrip1 = new ContextMenuStrip(this.components);
            this.propertiesToolStripMenuItem = new ToolStripMenuItem();
            this.oPCTagConfigToolStripMenuItem = new ToolStripMenuItem();
            this.pipeControlConfigToolStripMenuItem = new ToolStripMenuItem();
            this.turnOnPipeToolStripMenuItem = new ToolStripMenuItem();
            this.turnOffPipeToolStripMenuItem = new ToolStripMenuItem();
            this.applyOPCConfigToolStripMenuItem = new ToolStripMenuItem();
            this.applyPipeConfigToolStripMenuItem = new ToolStripMenuItem();
            ((ISupportInitialize)(this.cornerPipeHorizontalPictureBox)).BeginInit();
            ((ISupportInitialize)(this.cornerPipeVerticalPictureBox)).BeginInit();
            ((ISupportInitialize)(this.pictureBox1)).BeginInit();
            this.contextMenuStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // cornerPipeHorizontalPictureBox
            // 
            this.cornerPipeHorizontalPictureBox.Anchor = ((AnchorStyles)((((AnchorStyles.Top | AnchorStyles.Bottom)
                        | AnchorStyles.Left)
                        | AnchorStyles.Right)));
            this.cornerPipeHorizontalPictureBox.BackColor = SystemColors.ButtonHighlight;
            this.cornerPipeHorizontalPictureBox.Location = new Point(0, 9);
            this.cornerPipeHorizontalPictureBox.Name = "cornerPipeHorizontalPictureBox";
            this.cornerPipeHorizontalPictureBox.Size = new Size(146, 30);
            this.cornerPipeHorizontalPictureBox.TabIndex = 4;
            this.cornerPipeHorizontalPictureBox.TabStop = false;
            // 
            // cornerPipeVerticalPictureBox
            // 
            this.cornerPipeVerticalPictureBox.Anchor = ((AnchorStyles)((((AnchorStyles.Top | AnchorStyles.Bottom)
                        | AnchorStyles.Left)
                        | AnchorStyles.Right)));
            this.cornerPipeVerticalPictureBox.BackColor = SystemColors.ButtonHighlight;
            this.cornerPipeVerticalPictureBox.Location = new Point(116, 9);
            this.cornerPipeVerticalPictureBox.Name = "cornerPipeVerticalPictureBox";
            this.cornerPipeVerticalPictureBox.Size = new Size(30, 146);
            this.cornerPipeVerticalPictureBox.TabIndex = 5;
            this.cornerPipeVerticalPictureBox.TabStop = false;
            // 
            // pictureBox1
            // 
            this.pictureBox1.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Left)));
            this.pictureBox1.BackColor = SystemColors.Control;
            this.pictureBox1.Location = new Point(0, 48);
            this.pictureBox1.Name = "pictureBox1";
            this.pictureBox1.Size = new Size(107, 107);
            this.pictureBox1.TabIndex = 6;
            this.pictureBox1.TabStop = false;
            // 
            // refreshTimer
            // 
            this.refreshTimer.Tick += new EventHandler(this.refreshTimer_Tick);
            // 
            // contextMenuStrip1
            // 
            this.contextMenuStrip1.Items.AddRange(new ToolStripItem[] {
            this.propertiesToolStripMenuItem,
            this.turnOnPipeToolStripMenuItem,
            this.turnOffPipeToolStripMenuItem});
            this.contextMenuStrip1.Name = "contextMenuStrip1";
            this.contextMenuStrip1.Size = new Size(153, 92);
            // 
            // propertiesToolStripMenuItem
            // 
            this.propertiesToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] {
            this.oPCTagConfigToolStripMenuItem,
            this.applyOPCConfigToolStripMenuItem,
            this.pipeControlConfigToolStripMenuItem,
            this.applyPipeConfigToolStripMenuItem});
            this.propertiesToolStripMenuItem.Name = "propertiesToolStripMenuItem";
            this.propertiesToolStripMenuItem.Size = new Size(152, 22);
            this.propertiesToolStripMenuItem.Text = "Properties";
            // 
            // oPCTagConfigToolStripMenuItem
            // 
            this.oPCTagConfigToolStripMenuItem.Name = "oPCTagConfigToolStripMenuItem";
            this.oPCTagConfigToolStripMenuItem.Size = new Size(179, 22);
            this.oPCTagConfigToolStripMenuItem.Text = "OPC Tag Config";
            this.oPCTagConfigToolStripMenuItem.Click += new EventHandler(this.oPCTagConfigToolStripMenuItem_Click);
            // 
            // pipeControlConfigToolStripMenuItem
            // 
            this.pipeControlConfigToolStripMenuItem.Name = "pipeControlConfigToolStripMenuItem";
            this.pipeControlConfigToolStripMenuItem.Size = new Size(179, 22);
            this.pipeControlConfigToolStripMenuItem.Text = "Pipe Control Config";
            this.pipeControlConfigToolStripMenuItem.Click += new EventHandler(this.pipeControlConfigToolStripMenuItem_Click);
            // 
            // turnOnPipeToolStripMenuItem
            // 
            this.turnOnPipeToolStripMenuItem.Name = "turnOnPipeToolStripMenuItem";
            this.turnOnPipeToolStripMenuItem.Size = new Size(152, 22);
            this.turnOnPipeToolStripMenuItem.Text = "Turn On Pipe";
            this.turnOnPipeToolStripMenuItem.Click += new EventHandler(this.turnOnPipeToolStripMenuItem_Click);
            // 
            // turnOffPipeToolStripMenuItem
            // 
            this.turnOffPipeToolStripMenuItem.Name = "turnOffPipeToolStripMenuItem";
            this.turnOffPipeToolStripMenuItem.Size = new Size(152, 22);
            this.turnOffPipeToolStripMenuItem.Text = "Turn Off Pipe";
            this.turnOffPipeToolStripMenuItem.Click += new EventHandler(this.turnOffPipeToolStripMenuItem_Click);
            // 
            // applyOPCConfigToolStripMenuItem
            // 
            this.applyOPCConfigToolStripMenuItem.Enabled = false;
            this.applyOPCConfigToolStripMenuItem.Name = "applyOPCConfigToolStripMenuItem";
            this.applyOPCConfigToolStripMenuItem.Size = new Size(179, 22);
            this.applyOPCConfigToolStripMenuItem.Text = "Apply OPC Config";
            this.applyOPCConfigToolStripMenuItem.Click += new EventHandler(this.applyOPCConfigToolStripMenuItem_Click);
            // 
            // applyPipeConfigToolStripMenuItem
            // 
            this.applyPipeConfigToolStripMenuItem.Enabled = false;
            this.applyPipeConfigToolStripMenuItem.Name = "applyPipeConfigToolStripMenuItem";
            this.applyPipeConfigToolStripMenuItem.Size = new Size(179, 22);
            this.applyPipeConfigToolStripMenuItem.Text = "Apply Pipe Config";
            this.applyPipeConfigToolStripMenuItem.Click += new EventHandler(this.applyPipeConfigToolStripMenuItem_Click);
            // 
            // TopRightCornerPipeControl
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.BackColor = SystemColors.ControlDark;
            this.ContextMenuStrip = this.contextMenuStrip1;
            this.Controls.Add(this.pictureBox1);
            this.Controls.Add(this.cornerPipeVerticalPictureBox);
            this.Controls.Add(this.cornerPipeHorizontalPictureBox);
            this.Name = "TopRightCornerPipeControl";
            this.Size = new Size(155, 155);
            ((ISupportInitialize)(this.cornerPipeHorizontalPictureBox)).EndInit();
            ((ISupportInitialize)(this.cornerPipeVerticalPictureBox)).EndInit();
            ((ISupportInitialize)(this.pictureBox1)).EndInit();
            this.contextMenuStrip1.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }
}
