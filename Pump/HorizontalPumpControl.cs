/*
 * A Windows Forms user control that shows a pump as running or stopped by showing one of two
 * overlapping pictures. OnPaint makes the choice: the running picture shows when startPump is set
 * or PumpValue is above PumpLimitValue, and the setters of those properties call Invalidate so the
 * choice is made again. In automatic mode the context menu steps are: show the OPC tag dialog,
 * apply it, show the pump config dialog, apply it, then start refreshTimer, whose ticks read a tag
 * through OPCSystemsComponent into PumpValue. In manual mode, clicking a picture switches
 * startPump and starts or stops the optional Time timer.
 */
namespace Pump
{
    using OPCClient;
    using OPCSystems;
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Drawing.Design;
    using System.Windows.Forms;
    using System.Windows.Forms.Design;

    public class HorizontalPumpControl : UserControl
    {
        private IContainer components = null;
        private ContextMenuStrip contextMenuStrip1;
        private OPCClient.OPCConfig opcConfig;
        /// <summary>
        /// Created up front so that refreshTimer_Tick has an object to read tag, group and host
        /// from even before any dialog result is applied.
        /// </summary>
        private OPCTagConfig opcTagConfig = new OPCTagConfig();
        private OPCSystemsComponent opcSystemsComponent1;
        private PumpControlConfig pumpControlConfig;
        private PictureBox horizontalPumpStartPictureBox;
        /// <summary>
        /// When true, OnPaint shows the running picture whatever PumpValue and PumpLimitValue hold.
        /// </summary>
        private bool startPump = false;
        private PictureBox horizontalPumpStopPictureBox;
        /// <summary>
        /// Both values start at 0.0, so the control starts in the stopped picture, because 0.0 &gt;
        /// 0.0 is false.
        /// </summary>
        private double pumpValue = 0.0;
        private double pumpLimitValue = 0.0;
        /// <summary>
        /// Polls the OPC tag; its Tick is wired in InitializeComponent and moved to a new timer by
        /// StartStopHorizontalPumpControl.
        /// </summary>
        private Timer refreshTimer;
        /// <summary>
        /// Timer supplied from outside and started or stopped by the picture clicks; it stays null
        /// unless assigned.
        /// </summary>
        private System.Windows.Forms.Timer time;
        private ToolStripMenuItem automaticControlToolStripMenuItem;
        private ToolStripMenuItem oPCTagConfigToolStripMenuItem;
        private ToolStripMenuItem pumpControlConfigToolStripMenuItem;
        private ToolStripMenuItem turnOnPumpToolStripMenuItem;
        private ToolStripMenuItem turnOffPumpToolStripMenuItem;
        private ToolStripMenuItem manualControlToolStripMenuItem;
        private ToolStripMenuItem applyManualControlToolStripMenuItem1;
        private ToolStripMenuItem applyOPCConfigToolStripMenuItem;
        private ToolStripMenuItem applyPumpConfigToolStripMenuItem;

        public HorizontalPumpControl() //constructor method of the class
        {
            this.InitializeComponent();
            // The control starts in manual mode, so only the picture clicks drive it until
            // automatic settings are applied.
            manualControlToolStripMenuItem.Checked = true;
        }

        [Description("Property that is used for checking and setting the status of the horizontal pump control"), Category("Pump Control Properties")]
        public bool StartPump
        {
            get { return startPump; }
            set
            {
                startPump = value;
                // Invalidate triggers OnPaint, which hides one picture and shows the other.
                this.Invalidate();
            }
        }

        [Description("Internal timer that is used for developing custom application using horizontal pump control. You can pass the reference of another timer object to this property"), Category("Pump Control Properties")]
        public System.Windows.Forms.Timer Time
        {
            get { return time; }
            set { time = value; }
        }

        [Description("Numeric value that is responsible for horizontal pump control state. If this value is less than PumpLimitValue, pump will be turned off. Otherwise, pump will be turned on"), Category("Pump Control Properties")]
        public double PumpValue
        {
            get { return pumpValue; }
            set
            {
                pumpValue = value;
                this.Invalidate();
            }
        }

        [Description("Limit value decides when the horizontal pump control will be open or closed. Default pump limit value is 0.0"), Category("Pump Control Properties")]
        public double PumpLimitValue
        {
            get { return pumpLimitValue; }
            set
            {
                pumpLimitValue = value;
                this.Invalidate();
            }
        }

        [Description("Property that is used for changing the visibility of the horizontal pump control"), Category("Pump Control Properties")]
        public bool PumpControlVisibility
        {
            get { return this.Visible; }
            set { this.Visible = value; }
        }

        [Description("Timer property that serves like a trigger for starting and stopping horizontal pump control"), Category("Pump Control Properties")]
        public System.Windows.Forms.Timer StartStopHorizontalPumpControl
        {
            get { return refreshTimer; }
            // The handler is removed from the old timer before the swap so that timer stops
            // updating PumpValue; the new value must not be null, because the handler is attached
            // to it.
            set { refreshTimer.Tick -= refreshTimer_Tick; refreshTimer = value; refreshTimer.Tick += refreshTimer_Tick; }
        }

        [Description("OPC tag configuration"), Editor(typeof(PumpControlOPCEditor), typeof(System.Drawing.Design.UITypeEditor)), Category("Pump Control Properties")]
        public OPCTagConfig OpcTagConfig
        {
            get { return opcTagConfig; }
            set
            {
                opcTagConfig = value;
                this.Invalidate();
            }
        }

        protected override void Dispose(bool disposing)
        {
            // The components container holds the timer, the OPC component and the context menu, so
            // disposing it releases them together.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Both pictures are docked to Fill on the same area, so only Show and Hide decide which
        /// one is seen.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(HorizontalPumpControl));
            this.horizontalPumpStartPictureBox = new System.Windows.Forms.PictureBox();
            this.horizontalPumpStopPictureBox = new System.Windows.Forms.PictureBox();
            this.refreshTimer = new System.Windows.Forms.Timer(this.components);
            this.opcSystemsComponent1 = new OPCSystems.OPCSystemsComponent(this.components);
            this.contextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.automaticControlToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.oPCTagConfigToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.pumpControlConfigToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.turnOnPumpToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.turnOffPumpToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.manualControlToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.applyManualControlToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
            this.applyOPCConfigToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.applyPumpConfigToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.horizontalPumpStartPictureBox)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.horizontalPumpStopPictureBox)).BeginInit();
            this.contextMenuStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // horizontalPumpStartPictureBox
            // 
            this.horizontalPumpStartPictureBox.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("horizontalPumpStartPictureBox.BackgroundImage")));
            this.horizontalPumpStartPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.horizontalPumpStartPictureBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.horizontalPumpStartPictureBox.Location = new System.Drawing.Point(0, 0);
            this.horizontalPumpStartPictureBox.Name = "horizontalPumpStartPictureBox";
            this.horizontalPumpStartPictureBox.Size = new System.Drawing.Size(150, 150);
            this.horizontalPumpStartPictureBox.TabIndex = 0;
            this.horizontalPumpStartPictureBox.TabStop = false;
            this.horizontalPumpStartPictureBox.Click += new System.EventHandler(this.horizontalPumpStartPictureBox_Click);
            // 
            // horizontalPumpStopPictureBox
            // 
            this.horizontalPumpStopPictureBox.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("horizontalPumpStopPictureBox.BackgroundImage")));
            this.horizontalPumpStopPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.horizontalPumpStopPictureBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.horizontalPumpStopPictureBox.Location = new System.Drawing.Point(0, 0);
            this.horizontalPumpStopPictureBox.Name = "horizontalPumpStopPictureBox";
            this.horizontalPumpStopPictureBox.Size = new System.Drawing.Size(150, 150);
            this.horizontalPumpStopPictureBox.TabIndex = 1;
            this.horizontalPumpStopPictureBox.TabStop = false;
            this.horizontalPumpStopPictureBox.Click += new System.EventHandler(this.horizontalPumpStopPictureBox_Click);
            // 
            // refreshTimer
            // 
            this.refreshTimer.Tick += new System.EventHandler(this.refreshTimer_Tick);
            // 
            // contextMenuStrip1
            // 
            this.contextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.automaticControlToolStripMenuItem,
            this.manualControlToolStripMenuItem});
            this.contextMenuStrip1.Name = "contextMenuStrip1";
            this.contextMenuStrip1.Size = new System.Drawing.Size(174, 70);
            // 
            // automaticControlToolStripMenuItem
            // 
            this.automaticControlToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.oPCTagConfigToolStripMenuItem,
            this.applyOPCConfigToolStripMenuItem,
            this.pumpControlConfigToolStripMenuItem,
            this.applyPumpConfigToolStripMenuItem,
            this.turnOnPumpToolStripMenuItem,
            this.turnOffPumpToolStripMenuItem});
            this.automaticControlToolStripMenuItem.Name = "automaticControlToolStripMenuItem";
            this.automaticControlToolStripMenuItem.Size = new System.Drawing.Size(173, 22);
            this.automaticControlToolStripMenuItem.Text = "Automatic Control";
            // 
            // oPCTagConfigToolStripMenuItem
            // 
            this.oPCTagConfigToolStripMenuItem.Name = "oPCTagConfigToolStripMenuItem";
            this.oPCTagConfigToolStripMenuItem.Size = new System.Drawing.Size(188, 22);
            this.oPCTagConfigToolStripMenuItem.Text = "OPC Tag Config";
            this.oPCTagConfigToolStripMenuItem.Click += new System.EventHandler(this.oPCTagConfigToolStripMenuItem_Click);
            // 
            // pumpControlConfigToolStripMenuItem
            // 
            this.pumpControlConfigToolStripMenuItem.Name = "pumpControlConfigToolStripMenuItem";
            this.pumpControlConfigToolStripMenuItem.Size = new System.Drawing.Size(188, 22);
            this.pumpControlConfigToolStripMenuItem.Text = "Pump Control Config";
            this.pumpControlConfigToolStripMenuItem.Click += new System.EventHandler(this.pumpControlConfigToolStripMenuItem_Click);
            // 
            // turnOnPumpToolStripMenuItem
            // 
            this.turnOnPumpToolStripMenuItem.Name = "turnOnPumpToolStripMenuItem";
            this.turnOnPumpToolStripMenuItem.Size = new System.Drawing.Size(188, 22);
            this.turnOnPumpToolStripMenuItem.Text = "Turn On Pump";
            this.turnOnPumpToolStripMenuItem.Click += new System.EventHandler(this.turnOnPumpToolStripMenuItem_Click);
            // 
            // turnOffPumpToolStripMenuItem
            // 
            this.turnOffPumpToolStripMenuItem.Name = "turnOffPumpToolStripMenuItem";
            this.turnOffPumpToolStripMenuItem.Size = new System.Drawing.Size(188, 22);
            this.turnOffPumpToolStripMenuItem.Text = "Turn Off Pump";
            this.turnOffPumpToolStripMenuItem.Click += new System.EventHandler(this.turnOffPumpToolStripMenuItem_Click);
            // 
            // manualControlToolStripMenuItem
            // 
            this.manualControlToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.applyManualControlToolStripMenuItem1});
            this.manualControlToolStripMenuItem.Name = "manualControlToolStripMenuItem";
            this.manualControlToolStripMenuItem.Size = new System.Drawing.Size(173, 22);
            this.manualControlToolStripMenuItem.Text = "Manual Control";
            // 
            // applyManualControlToolStripMenuItem1
            // 
            this.applyManualControlToolStripMenuItem1.Name = "applyManualControlToolStripMenuItem1";
            this.applyManualControlToolStripMenuItem1.Size = new System.Drawing.Size(105, 22);
            this.applyManualControlToolStripMenuItem1.Text = "Apply";
            this.applyManualControlToolStripMenuItem1.Click += new System.EventHandler(this.applyManualControlToolStripMenuItem1_Click);
            // 
            // applyOPCConfigToolStripMenuItem
            // 
            this.applyOPCConfigToolStripMenuItem.Enabled = false;
            this.applyOPCConfigToolStripMenuItem.Name = "applyOPCConfigToolStripMenuItem";
            this.applyOPCConfigToolStripMenuItem.Size = new System.Drawing.Size(188, 22);
            this.applyOPCConfigToolStripMenuItem.Text = "Apply OPC Config";
            this.applyOPCConfigToolStripMenuItem.Click += new System.EventHandler(this.applyOPCConfigToolStripMenuItem_Click);
            // 
            // applyPumpConfigToolStripMenuItem
            // 
            this.applyPumpConfigToolStripMenuItem.Enabled = false;
            this.applyPumpConfigToolStripMenuItem.Name = "applyPumpConfigToolStripMenuItem";
            this.applyPumpConfigToolStripMenuItem.Size = new System.Drawing.Size(188, 22);
            this.applyPumpConfigToolStripMenuItem.Text = "Apply Pump Config";
            this.applyPumpConfigToolStripMenuItem.Click += new System.EventHandler(this.applyPumpConfigToolStripMenuItem_Click);
            // 
            // HorizontalPumpControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ContextMenuStrip = this.contextMenuStrip1;
            this.Controls.Add(this.horizontalPumpStopPictureBox);
            this.Controls.Add(this.horizontalPumpStartPictureBox);
            this.Cursor = System.Windows.Forms.Cursors.Hand;
            this.Name = "HorizontalPumpControl";
            ((System.ComponentModel.ISupportInitialize)(this.horizontalPumpStartPictureBox)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.horizontalPumpStopPictureBox)).EndInit();
            this.contextMenuStrip1.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            // With a limit of 5.0, a value of 7.2 shows running, but a value of 5.0 shows stopped
            // because the test is strict.
            if (startPump == true || PumpValue > PumpLimitValue)
            {
                horizontalPumpStartPictureBox.Show();
                horizontalPumpStopPictureBox.Hide();
            }
            else
            {
                horizontalPumpStopPictureBox.Show();
                horizontalPumpStartPictureBox.Hide();
            }
        }

        private void oPCTagConfigToolStripMenuItem_Click(object sender, EventArgs e)//Select OPC Tag config option from ContextMenuStrip
        {
            // A new dialog is built on each use; the reference is kept after Dispose because the
            // apply item reads opcTagConfig from it.
            opcConfig = new OPCClient.OPCConfig();
            opcConfig.ShowDialog();
            opcConfig.Dispose();
            applyOPCConfigToolStripMenuItem.Enabled = true;
            turnOnPumpToolStripMenuItem.Enabled = true;
        }
        private void applyOPCConfigToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Assigning through the property repaints, and the check marks move from manual to
            // automatic.
            OpcTagConfig = opcConfig.opcTagConfig;
            applyOPCConfigToolStripMenuItem.Enabled = false;
            manualControlToolStripMenuItem.Checked= false;
            automaticControlToolStripMenuItem.Checked = true;
        }
        private void pumpControlConfigToolStripMenuItem_Click(object sender, EventArgs e)
        {
            pumpControlConfig = new PumpControlConfig();
            pumpControlConfig.ShowDialog();
            pumpControlConfig.Dispose();
            applyPumpConfigToolStripMenuItem.Enabled = true;
        }

        private void applyPumpConfigToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // TempLimitValue becomes the on/off threshold and RefreshTime becomes the polling
            // interval of the current refresh timer.
            PumpLimitValue = pumpControlConfig.TempLimitValue;
            StartStopHorizontalPumpControl.Interval = pumpControlConfig.RefreshTime;
            applyPumpConfigToolStripMenuItem.Enabled = false;
        }

        private void turnOnPumpToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Turn On and Turn Off enable each other, so only the one that changes state can be
            // clicked.
            refreshTimer.Start();
            turnOnPumpToolStripMenuItem.Enabled=false;
            turnOffPumpToolStripMenuItem.Enabled=true;
        }

        private void turnOffPumpToolStripMenuItem_Click(object sender, EventArgs e)
        {
            refreshTimer.Stop();
            turnOnPumpToolStripMenuItem.Enabled = true;
            turnOffPumpToolStripMenuItem.Enabled = false;
            // Fields are set directly, so nothing repaints here; setting the value equal to the
            // limit keeps a later OnPaint on the stopped picture, and the pictures are switched by
            // hand.
            startPump = false;
            pumpValue = pumpLimitValue;
            horizontalPumpStartPictureBox.Hide();
            horizontalPumpStopPictureBox.Show();
        }

        private void refreshTimer_Tick(object sender, EventArgs e)//Refreshes the tag parameter value at specified interval
        {
            // Each tick reads the "Value" parameter of the configured tag and assigns it through
            // PumpValue, which repaints the control.
            PumpValue = Convert.ToDouble(opcSystemsComponent1.GetTag_Parameter_Value("Value", "Value", opcTagConfig.Tag, opcTagConfig.Group, opcTagConfig.Host));
        }

        /// <summary>
        /// The stop picture is visible only while the pump shows stopped, so clicking it starts the
        /// pump by hand.
        /// </summary>
        private void horizontalPumpStopPictureBox_Click(object sender, EventArgs e)
        {
            startPump = true;
            horizontalPumpStartPictureBox.Show();
            horizontalPumpStopPictureBox.Hide();
            try
            {
                // When Time is unassigned, the NullReferenceException is swallowed so the click
                // still switches the picture.
                Time.Start();
            }
            catch (NullReferenceException)
            {
            }
        }

        private void horizontalPumpStartPictureBox_Click(object sender, EventArgs e)
        {
            startPump = false;
            // The value is set equal to the limit so the strict test in OnPaint keeps the stopped
            // picture.
            pumpValue = pumpLimitValue;
            horizontalPumpStopPictureBox.Show();
            horizontalPumpStartPictureBox.Hide();
            try
            {
                Time.Stop();
            }
            catch (NullReferenceException)
            {
            }
        }

        private void applyManualControlToolStripMenuItem1_Click(object sender, EventArgs e)//Selects manual control and disables the automatic control options
        {
            // Polling stops and every automatic item is disabled; the apply items are enabled
            // again only by showing their dialogs.
            refreshTimer.Enabled = false;
            applyOPCConfigToolStripMenuItem.Enabled = false;
            applyPumpConfigToolStripMenuItem.Enabled = false;
            turnOnPumpToolStripMenuItem.Enabled = false;
            turnOffPumpToolStripMenuItem.Enabled = false;
            manualControlToolStripMenuItem.Checked = true;
            automaticControlToolStripMenuItem.Checked = false;
        }

    }
}
