/*
 * Shows a valve as one of two picture boxes that fill the control: a start image on lime when the
 * valve is open and a stop image on red when it is closed. The valve state lives in openValve,
 * valveValue and valveLimitValue, whose setters call Invalidate so that OnPaint picks the picture
 * again. A context menu drives automatic mode in this order: run the OPC tag dialog, apply its
 * tag, optionally run and apply the limit and refresh dialog, then turn on the timer. Each timer
 * tick then reads the tag through opcSystemsComponent1 into ValveValue. Clicking either picture
 * switches the state by hand, and the manual Apply item stops the timer and disables the automatic
 * items.
 */
using System;
using System.Windows;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.Design;

namespace Valve
{
	/// <summary>
	/// A simple horizontal valve control driven manually or by an OPC tag value
	/// </summary>
	public class HorizontalValveControl : System.Windows.Forms.UserControl
	{
		/// <summary>
		/// Both picture boxes are docked Fill at the same spot, so showing one and hiding the other
		/// decides what is seen; the start box stands for an open valve.
		/// </summary>
		public System.Windows.Forms.PictureBox horizontalValveStartPictureBox;
		public System.Windows.Forms.PictureBox horizontalValveStopPictureBox;
		/// <summary>
		/// Also reachable and replaceable through StartStopHorizontalValveControl; its Tick reads
		/// the OPC tag.
		/// </summary>
		private System.Windows.Forms.Timer refreshTimer;
		private OPCSystems.OPCSystemsComponent opcSystemsComponent1;
		/// <summary>
		/// Created up front so OpcTagConfig never starts out null; refreshTimer_Tick reads its Tag,
		/// Group and Host.
		/// </summary>
		private OPCClient.OPCTagConfig opcTagConfig = new OPCClient.OPCTagConfig();
		private System.Windows.Forms.ContextMenuStrip contextMenuStrip1;
		private System.Windows.Forms.ToolStripMenuItem automaticControlToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem oPCTagConfigToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem turnOnValveToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem turnOffValveToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem valveControlConfigToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem manualControlToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem applyManualControlToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem applyOPCConfigToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem applyValveConfigToolStripMenuItem;
		/// <summary>
		/// Holds the last OPC dialog shown; applyOPCConfigToolStripMenuItem_Click reads
		/// opcTagConfig from it after the dialog has closed.
		/// </summary>
		private OPCClient.OPCConfig opcConfig;
		/// <summary>
		/// Holds the last limit and refresh dialog shown; applyValveConfigToolStripMenuItem_Click
		/// reads its values.
		/// </summary>
		private Pump.PumpControlConfig valveControlConfig;
		/// <summary>
		/// Manual override: when true, OnPaint shows the valve open whatever valveValue is.
		/// </summary>
		private bool openValve = false;
		private double valveValue = 0.0;
		private double valveLimitValue = 0.0;

		/// <summary>
		/// Owns the timer, the OPC component and the context menu, and is disposed in Dispose.
		/// </summary>
		private System.ComponentModel.IContainer components = null;

		/// <summary>
		/// Constructor of the class
		/// </summary>
		public HorizontalValveControl()
		{
			InitializeComponent();
			// The control starts in manual mode; both apply items start disabled in
			// InitializeComponent.
			manualControlToolStripMenuItem.Checked = true;
		}

		/// <summary>
		/// Property that is used for checking and setting the status of the horizontal valve control
		/// </summary>
		[Category("Valve Control Properties"), 
		Description("Property that is used for checking and setting the status of the horizontal valve control")]
		public bool OpenValve
		{
			set
			{
				// Invalidate makes OnPaint run again so the shown picture follows the new state.
				this.openValve = value;
				Invalidate();
			}
			get
			{
				return this.openValve;
			}
		}

		/// <summary>
		/// Numeric value that is responsible for horizontal valve control state. If this value is less than ValveLimitValue, valve will be turned
		/// off. Otherwise, valve will be turned on
		/// </summary>
		[Category("Valve Control Properties"), 
		Description("Numeric value that is responsible for horizontal valve control state. If this value is less than ValveLimitValue, valve will be turned off. Otherwise, valve will be turned on")]
		public double ValveValue
		{
			set
			{
				// Compared with ValveValue > ValveLimitValue in OnPaint: with a limit of 5.0, a
				// value of 5.0 shows closed and 5.1 shows open.
				this.valveValue = value;
				Invalidate();
			}
			get
			{
				return this.valveValue;
			}
		}

		/// <summary>
		/// Limit value decides when the horizontal valve control will be open or closed. Default valve limit value is 0.0
		/// </summary>
		[Category("Valve Control Properties"), 
		Description("Limit value decides when the horizontal valve control will be open or closed. Default valve limit value is 0.0")]
		public double ValveLimitValue
		{
			set
			{
				this.valveLimitValue = value;
				Invalidate();
			}
			get
			{
				return this.valveLimitValue;
			}
		}

		/// <summary>
		/// Property that is used for changing the visibility of the horizontal valve control
		/// </summary>
		[Category("Valve Control Properties"), 
		Description("Property that is used for changing the visibility of the horizontal valve control")]
		public bool ValveControlVisibility
		{
			set
			{
				// Maps straight onto Visible, so no repaint is requested here.
				Visible = value;
			}
			get
			{
				return this.Visible;
			}
		}

		/// <summary>
		/// Timer property that serves like a trigger for starting and stopping horizontal valve control
		/// </summary>
		[Category("Valve Control Properties"), 
		Description("Timer property that serves like a trigger for starting and stopping horizontal valve control")]
		public System.Windows.Forms.Timer StartStopHorizontalValveControl
		{
			set
			{
				// The handler is unhooked from the old timer first, so ticks from the old timer
				// stop updating ValveValue; then it is hooked to the new one.
				this.refreshTimer.Tick -= refreshTimer_Tick;
				this.refreshTimer = value;
				this.refreshTimer.Tick += refreshTimer_Tick;
			}
			get
			{
				return this.refreshTimer;
			}
		}

		/// <summary>
		/// OPC tag configuration
		/// </summary>
		[Category("Valve Control Properties"), 
		Description("OPC tag configuration"), 
		Editor(typeof(Pump.PumpControlOPCEditor), typeof(System.Drawing.Design.UITypeEditor))]
		public OPCClient.OPCTagConfig OpcTagConfig
		{
			set
			{
				// The whole config object is replaced; the next tick reads the new Tag, Group and
				// Host.
				this.opcTagConfig = value;
				Invalidate();
			}
			get
			{
				return this.opcTagConfig;
			}
		}

		/// <summary>
		/// OnPaint event override for the OpenValve property
		/// </summary>
		/// <param name="e">PaintEventArgs parameter</param>
		protected override void OnPaint(System.Windows.Forms.PaintEventArgs e)
		{
			base.OnPaint (e);

			// openValve wins first; otherwise the comparison is strict, so a value equal to the
			// limit (3 against 3) paints closed.
			if((openValve == true) || (ValveValue > ValveLimitValue))
			{
				horizontalValveStartPictureBox.Show();
				horizontalValveStopPictureBox.Hide();
			}
			else
			{
				horizontalValveStopPictureBox.Show();
				horizontalValveStartPictureBox.Hide();
			}
		}

		/// <summary>
		/// Method for dealing with OPC tag configuration
		/// </summary>
		/// <param name="sender">Sender object</param>
		/// <param name="e">EventArgs object</param>
		private void oPCTagConfigToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			
			// A new dialog is made on each click and ShowDialog blocks until it closes; only then
			// do Apply OPC Config and Turn On Valve become enabled.
			opcConfig = new OPCClient.OPCConfig();
			opcConfig.ShowDialog();
			opcConfig.Dispose();
			applyOPCConfigToolStripMenuItem.Enabled = true;
			turnOnValveToolStripMenuItem.Enabled = true;
		}

		/// <summary>
		/// Method for applying OPC tag configuration
		/// </summary>
		/// <param name="sender">Sender object</param>
		/// <param name="e">EventArgs object</param>
		private void applyOPCConfigToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			// Copying through the property repaints; the menu checks move to automatic, but the
			// timer is not started here.
			OpcTagConfig = opcConfig.opcTagConfig;
			applyOPCConfigToolStripMenuItem.Enabled = false;
			manualControlToolStripMenuItem.Checked = false;
			automaticControlToolStripMenuItem.Checked = true;
		}

		/// <summary>
		/// Method for dealing with valve control configuration
		/// </summary>
		/// <param name="sender">Sender object</param>
		/// <param name="e">EventArgs object</param>
		private void valveControlConfigToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			// Works like the OPC dialog: it blocks until closed, then Apply Valve Config is
			// enabled.
			valveControlConfig = new Pump.PumpControlConfig();
			valveControlConfig.ShowDialog();
			valveControlConfig.Dispose();
			applyValveConfigToolStripMenuItem.Enabled = true;
		}

		/// <summary>
		/// Method for applying valve control configuration
		/// </summary>
		/// <param name="sender">Sender object</param>
		/// <param name="e">EventArgs object</param>
		private void applyValveConfigToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			// TempLimitValue becomes the threshold and RefreshTime the timer interval in
			// milliseconds, applied to whatever timer the property currently holds.
			ValveLimitValue = valveControlConfig.TempLimitValue;
			StartStopHorizontalValveControl.Interval = valveControlConfig.RefreshTime;
			applyValveConfigToolStripMenuItem.Enabled = false;
		}

		/// <summary>
		/// Method for turning on valve control
		/// </summary>
		/// <param name="sender">Sender object</param>
		/// <param name="e">EventArgs object</param>
		private void turnOnValveToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			// Ticks begin after one Interval; the two items are toggled so only the opposite
			// action is offered.
			refreshTimer.Start();
			turnOnValveToolStripMenuItem.Enabled = false;
			turnOffValveToolStripMenuItem.Enabled = true;
		}

		/// <summary>
		/// Method for turning off valve control
		/// </summary>
		/// <param name="sender">Sender object</param>
		/// <param name="e">EventArgs object</param>
		private void turnOffValveToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			refreshTimer.Stop();
			turnOnValveToolStripMenuItem.Enabled = true;
			turnOffValveToolStripMenuItem.Enabled = false;
			// Setting valveValue equal to the limit makes the strict comparison false, so the next
			// paint also shows closed; the fields are written without Invalidate, which is why the
			// pictures are swapped by hand below.
			openValve = false;
			valveValue = valveLimitValue;
			
			horizontalValveStopPictureBox.Show();
			horizontalValveStartPictureBox.Hide();
		}

		/// <summary>
		/// Method that timer invokes in order to refresh value received from the OPC tag
		/// </summary>
		/// <param name="sender">Sender object</param>
		/// <param name="e">EventArgs object</param>
		private void refreshTimer_Tick(object sender, System.EventArgs e)
		{
			ValveValue = Convert.ToDouble(opcSystemsComponent1.GetTag_Parameter_Value("Value", "Value",
				opcTagConfig.Tag, opcTagConfig.Group, opcTagConfig.Host));
		}

		/// <summary>
		/// Method for closing the horizontal valve control
		/// </summary>
		/// <param name="sender">Sender object</param>
		/// <param name="e">EventArgs object</param>
		private void horizontalValveStopPictureBox_Click(object sender, System.EventArgs e)
		{
			// The field is written directly and the pictures are swapped at once; because
			// openValve stays true, later ticks keep the valve painted open.
			openValve = true;
			horizontalValveStartPictureBox.Show();
			horizontalValveStopPictureBox.Hide();
		}

		/// <summary>
		/// Method for opening the horizontal valve control
		/// </summary>
		/// <param name="sender">Sender object</param>
		/// <param name="e">EventArgs object</param>
		private void horizontalValveStartPictureBox_Click(object sender, System.EventArgs e)
		{
			// Resets valveValue to the limit like Turn Off Valve does; if the timer is still
			// running, a later reading above the limit paints the valve open again.
			openValve = false;
			valveValue = valveLimitValue;
			horizontalValveStopPictureBox.Show();
			horizontalValveStartPictureBox.Hide();
		}
		
		/// <summary>
		/// Method for changing the type of the valve control to manual
		/// </summary>
		/// <param name="sender">Sender object</param>
		/// <param name="e">EventArgs object</param>
		private void applyManualControlToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			// All automatic items, Turn On included, are disabled; Turn On comes back only after
			// the OPC tag dialog is run again.
			refreshTimer.Enabled = false;
			applyOPCConfigToolStripMenuItem.Enabled = false;
			applyValveConfigToolStripMenuItem.Enabled = false;
			turnOnValveToolStripMenuItem.Enabled = false;
			turnOffValveToolStripMenuItem.Enabled = false;
			manualControlToolStripMenuItem.Checked = true;
			automaticControlToolStripMenuItem.Checked = false;
		}

		#region Component Designer generated code

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Only on explicit disposal is the container released, and that releases the timer,
			// the OPC component and the menu strip.
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Component Designer generated code

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(HorizontalValveControl));
			this.horizontalValveStartPictureBox = new System.Windows.Forms.PictureBox();
			this.horizontalValveStopPictureBox = new System.Windows.Forms.PictureBox();
			this.refreshTimer = new System.Windows.Forms.Timer(this.components);
			this.opcSystemsComponent1 = new OPCSystems.OPCSystemsComponent(this.components);
			this.contextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
			this.automaticControlToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.oPCTagConfigToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.valveControlConfigToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.turnOnValveToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.turnOffValveToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.manualControlToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.applyManualControlToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.applyOPCConfigToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.applyValveConfigToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			((System.ComponentModel.ISupportInitialize)(this.horizontalValveStartPictureBox)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.horizontalValveStopPictureBox)).BeginInit();
			this.contextMenuStrip1.SuspendLayout();
			this.SuspendLayout();
			// 
			// horizontalValveStartPictureBox
			// 
			this.horizontalValveStartPictureBox.BackColor = System.Drawing.Color.Lime;
			this.horizontalValveStartPictureBox.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("horizontalValveStartPictureBox.BackgroundImage")));
			this.horizontalValveStartPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.horizontalValveStartPictureBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.horizontalValveStartPictureBox.Location = new System.Drawing.Point(0, 0);
			this.horizontalValveStartPictureBox.Name = "horizontalValveStartPictureBox";
			this.horizontalValveStartPictureBox.Size = new System.Drawing.Size(100, 100);
			this.horizontalValveStartPictureBox.TabIndex = 1;
			this.horizontalValveStartPictureBox.TabStop = false;
			this.horizontalValveStartPictureBox.Click += new System.EventHandler(this.horizontalValveStartPictureBox_Click);
			// 
			// horizontalValveStopPictureBox
			// 
			this.horizontalValveStopPictureBox.BackColor = System.Drawing.Color.Red;
			this.horizontalValveStopPictureBox.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("horizontalValveStopPictureBox.BackgroundImage")));
			this.horizontalValveStopPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.horizontalValveStopPictureBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.horizontalValveStopPictureBox.Location = new System.Drawing.Point(0, 0);
			this.horizontalValveStopPictureBox.Name = "horizontalValveStopPictureBox";
			this.horizontalValveStopPictureBox.Size = new System.Drawing.Size(100, 100);
			this.horizontalValveStopPictureBox.TabIndex = 2;
			this.horizontalValveStopPictureBox.TabStop = false;
			this.horizontalValveStopPictureBox.Click += new System.EventHandler(this.horizontalValveStopPictureBox_Click);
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
            this.valveControlConfigToolStripMenuItem,
            this.applyValveConfigToolStripMenuItem,
            this.turnOnValveToolStripMenuItem,
            this.turnOffValveToolStripMenuItem});
			this.automaticControlToolStripMenuItem.Name = "automaticControlToolStripMenuItem";
			this.automaticControlToolStripMenuItem.Size = new System.Drawing.Size(173, 22);
			this.automaticControlToolStripMenuItem.Text = "Automatic Control";
			// 
			// oPCTagConfigToolStripMenuItem
			// 
			this.oPCTagConfigToolStripMenuItem.Name = "oPCTagConfigToolStripMenuItem";
			this.oPCTagConfigToolStripMenuItem.Size = new System.Drawing.Size(184, 22);
			this.oPCTagConfigToolStripMenuItem.Text = "OPC Tag Config";
			this.oPCTagConfigToolStripMenuItem.Click += new System.EventHandler(this.oPCTagConfigToolStripMenuItem_Click);
			// 
			// valveControlConfigToolStripMenuItem
			// 
			this.valveControlConfigToolStripMenuItem.Name = "valveControlConfigToolStripMenuItem";
			this.valveControlConfigToolStripMenuItem.Size = new System.Drawing.Size(184, 22);
			this.valveControlConfigToolStripMenuItem.Text = "Valve Control Config";
			this.valveControlConfigToolStripMenuItem.Click += new System.EventHandler(this.valveControlConfigToolStripMenuItem_Click);
			// 
			// turnOnValveToolStripMenuItem
			// 
			this.turnOnValveToolStripMenuItem.Name = "turnOnValveToolStripMenuItem";
			this.turnOnValveToolStripMenuItem.Size = new System.Drawing.Size(184, 22);
			this.turnOnValveToolStripMenuItem.Text = "Turn On Valve";
			this.turnOnValveToolStripMenuItem.Click += new System.EventHandler(this.turnOnValveToolStripMenuItem_Click);
			// 
			// turnOffValveToolStripMenuItem
			// 
			this.turnOffValveToolStripMenuItem.Name = "turnOffValveToolStripMenuItem";
			this.turnOffValveToolStripMenuItem.Size = new System.Drawing.Size(184, 22);
			this.turnOffValveToolStripMenuItem.Text = "Turn Off Valve";
			this.turnOffValveToolStripMenuItem.Click += new System.EventHandler(this.turnOffValveToolStripMenuItem_Click);
			// 
			// manualControlToolStripMenuItem
			// 
			this.manualControlToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.applyManualControlToolStripMenuItem});
			this.manualControlToolStripMenuItem.Name = "manualControlToolStripMenuItem";
			this.manualControlToolStripMenuItem.Size = new System.Drawing.Size(173, 22);
			this.manualControlToolStripMenuItem.Text = "Manual Control";
			// 
			// applyManualControlToolStripMenuItem
			// 
			this.applyManualControlToolStripMenuItem.Name = "applyManualControlToolStripMenuItem";
			this.applyManualControlToolStripMenuItem.Size = new System.Drawing.Size(105, 22);
			this.applyManualControlToolStripMenuItem.Text = "Apply";
			this.applyManualControlToolStripMenuItem.Click += new System.EventHandler(this.applyManualControlToolStripMenuItem_Click);
			// 
			// applyOPCConfigToolStripMenuItem
			// 
			this.applyOPCConfigToolStripMenuItem.Enabled = false;
			this.applyOPCConfigToolStripMenuItem.Name = "applyOPCConfigToolStripMenuItem";
			this.applyOPCConfigToolStripMenuItem.Size = new System.Drawing.Size(184, 22);
			this.applyOPCConfigToolStripMenuItem.Text = "Apply OPC Config";
			this.applyOPCConfigToolStripMenuItem.Click += new System.EventHandler(this.applyOPCConfigToolStripMenuItem_Click);
			// 
			// applyValveConfigToolStripMenuItem
			// 
			this.applyValveConfigToolStripMenuItem.Enabled = false;
			this.applyValveConfigToolStripMenuItem.Name = "applyValveConfigToolStripMenuItem";
			this.applyValveConfigToolStripMenuItem.Size = new System.Drawing.Size(184, 22);
			this.applyValveConfigToolStripMenuItem.Text = "Apply Valve Config";
			this.applyValveConfigToolStripMenuItem.Click += new System.EventHandler(this.applyValveConfigToolStripMenuItem_Click);
			// 
			// HorizontalValveControl
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ContextMenuStrip = this.contextMenuStrip1;
			this.Controls.Add(this.horizontalValveStopPictureBox);
			this.Controls.Add(this.horizontalValveStartPictureBox);
			this.Cursor = System.Windows.Forms.Cursors.Hand;
			this.Name = "HorizontalValveControl";
			this.Size = new System.Drawing.Size(100, 100);
			((System.ComponentModel.ISupportInitialize)(this.horizontalValveStartPictureBox)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.horizontalValveStopPictureBox)).EndInit();
			this.contextMenuStrip1.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion
		#endregion
	}
}
