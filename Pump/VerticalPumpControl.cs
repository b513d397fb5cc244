/*
 * User control that draws a pump as one of two full-size pictures, a running image or a stopped
 * image, with one shown at a time. OnPaint picks the picture from startPump and from PumpValue
 * compared with PumpLimitValue, and the setters of those values call Invalidate so the choice is
 * made again. In manual control, clicking the picture toggles startPump and starts or stops the
 * external Time timer. In automatic control, refreshTimer reads an OPC tag value into PumpValue.
 * Each config dialog must be run before its Apply item, which copies the dialog's result.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using OPCClient;
using OPCSystems;
namespace Pump
{
	public class VerticalPumpControl : System.Windows.Forms.UserControl
	{
		private System.Windows.Forms.PictureBox verticalPumpStartPictureBox;
		private System.Windows.Forms.PictureBox verticalPumpStopPictureBox;
		private System.Windows.Forms.Timer refreshTimer;
		
		private System.ComponentModel.IContainer components = null;
		private OPCSystems.OPCSystemsComponent opcSystemsComponent1;
		private System.Windows.Forms.ContextMenuStrip contextMenuStrip1;
		private System.Windows.Forms.ToolStripMenuItem automaticControlToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem oPCTagConfigToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem pumpControlConfigToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem turnOnPumpToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem manualControlToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem turnOffPumpToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem applyManualControlToolStripMenuItem1;

		/// <summary>
		/// Tag, group and host that each timer tick reads from; replaced through OpcTagConfig or
		/// Apply OPC Config.
		/// </summary>
		private OPCClient.OPCTagConfig opcTagConfig=new OPCClient.OPCTagConfig();
		private System.Windows.Forms.ToolStripMenuItem applyOPCConfigToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem applyPumpConfigToolStripMenuItem;
		/// <summary>
		/// opcConfig and pumpControlConfig keep the last dialogs after they are disposed so the
		/// Apply items can read their results; they are null until the matching config item has
		/// been clicked, which is why the Apply items start disabled.
		/// </summary>
		private OPCConfig opcConfig;
		private PumpControlConfig pumpControlConfig;
		bool startPump=false;
		double pumpValue=0.0;
		double pumpLimitValue=0.0;
		/// <summary>
		/// Optional timer supplied by the host application; null unless assigned through Time.
		/// </summary>
		System.Windows.Forms.Timer time;
			

		public VerticalPumpControl()
		{
			

			// This call is required by the Windows.Forms Designer.
			InitializeComponent();
			manualControlToolStripMenuItem.Checked=true;

		}


		#region Component Designer generated code
		/// <summary> 
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		/// <summary> 
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(VerticalPumpControl));
			this.verticalPumpStartPictureBox = new System.Windows.Forms.PictureBox();
			this.verticalPumpStopPictureBox = new System.Windows.Forms.PictureBox();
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
			((System.ComponentModel.ISupportInitialize)(this.verticalPumpStartPictureBox)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.verticalPumpStopPictureBox)).BeginInit();
			this.contextMenuStrip1.SuspendLayout();
			this.SuspendLayout();
			// 
			// verticalPumpStartPictureBox
			// 
			this.verticalPumpStartPictureBox.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("verticalPumpStartPictureBox.BackgroundImage")));
			this.verticalPumpStartPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.verticalPumpStartPictureBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.verticalPumpStartPictureBox.Location = new System.Drawing.Point(0, 0);
			this.verticalPumpStartPictureBox.Name = "verticalPumpStartPictureBox";
			this.verticalPumpStartPictureBox.Size = new System.Drawing.Size(150, 150);
			this.verticalPumpStartPictureBox.TabIndex = 0;
			this.verticalPumpStartPictureBox.TabStop = false;
			this.verticalPumpStartPictureBox.Click += new System.EventHandler(this.verticalPumpStartPictureBox_Click);
			// 
			// verticalPumpStopPictureBox
			// 
			this.verticalPumpStopPictureBox.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("verticalPumpStopPictureBox.BackgroundImage")));
			this.verticalPumpStopPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.verticalPumpStopPictureBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.verticalPumpStopPictureBox.Location = new System.Drawing.Point(0, 0);
			this.verticalPumpStopPictureBox.Name = "verticalPumpStopPictureBox";
			this.verticalPumpStopPictureBox.Size = new System.Drawing.Size(150, 150);
			this.verticalPumpStopPictureBox.TabIndex = 1;
			this.verticalPumpStopPictureBox.TabStop = false;
			this.verticalPumpStopPictureBox.Click += new System.EventHandler(this.verticalPumpStopPictureBox_Click);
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
			// VerticalPumpControl
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ContextMenuStrip = this.contextMenuStrip1;
			this.Controls.Add(this.verticalPumpStopPictureBox);
			this.Controls.Add(this.verticalPumpStartPictureBox);
			this.Cursor = System.Windows.Forms.Cursors.Hand;
			this.Name = "VerticalPumpControl";
			((System.ComponentModel.ISupportInitialize)(this.verticalPumpStartPictureBox)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.verticalPumpStopPictureBox)).EndInit();
			this.contextMenuStrip1.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion
		[Category("Pump Control Properties")]
		[Description("Property that is used for checking and setting the status of the vertical pump control")]
		public bool StartPump
		{ get{return startPump;} set {startPump=value; this.Invalidate();}}
		[Category("Pump Control Properties")]
		[Description("Internal timer that is used for developing custom application using vertical pump control. You can pass the reference of another timer object to this property")]
		public Timer Time
		{ get {return time;} set {time=value;}}	
		[Category("Pump Control Properties")]
		[Description("Numeric value that is responsible for vertical pump control state. If this value is less than PumpLimitValue, pump will be turned off. Otherwise, pump will be turned on")]
		public double PumpValue
		{ get {return pumpValue;} set {pumpValue=value; this.Invalidate();}}
		[Category("Pump Control Properties")]
		[Description("Limit value decides when the vertical pump control will be open or closed. Default pump limit value is 0.0")]
		public double PumpLimitValue
		{ get {return pumpLimitValue;} set {pumpLimitValue=value;this.Invalidate();}}
		[Category("Pump Control Properties")]
		[Description("Property that is used for changing the visibility of the vertical pump control")]
		public bool PumpControlVisibility
		{ get { return this.Visible;}set{ this.Visible=value;}}
		/// <summary>
		/// Swapping the timer moves the Tick handler from the old timer to the new one, so only the
		/// assigned timer triggers OPC reads, and the menu's turn on and turn off act on it.
		/// </summary>
		[Category("Pump Control Properties")]
		[Description("Timer property that serves like a trigger for starting and stopping vertical pump control")]
		public Timer StartStopVerticalPumpControl
		{ get {return refreshTimer;} set {refreshTimer.Tick-=refreshTimer_Tick; refreshTimer=value; refreshTimer.Tick+=refreshTimer_Tick;}}
		[Category("Pump Control Properties")]
		[Description("OPC tag configuration")]
		[Editor(typeof(PumpControlOPCEditor),typeof(UITypeEditor))]
		public OPCTagConfig OpcTagConfig
		{ get {return opcTagConfig;} set {opcTagConfig=value;this.Invalidate();}}

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint (e);
			// Example: PumpValue 5 with limit 3 shows the running image; PumpValue 3 with limit 3
			// shows the stopped one unless startPump is set.
			if(startPump || PumpValue>PumpLimitValue)
			{
				verticalPumpStartPictureBox.Show();
				verticalPumpStopPictureBox.Hide();
			}
			else
			{
				verticalPumpStopPictureBox.Show();
				verticalPumpStartPictureBox.Hide();
			}			
			
		}
		private void oPCTagConfigToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			opcConfig= new OPCConfig();
			
			opcConfig.ShowDialog();
			// The dialog is disposed here but kept in opcConfig, and Apply reads its opcTagConfig
			// later; Apply is enabled however the dialog was closed.
			opcConfig.Dispose();
			applyOPCConfigToolStripMenuItem.Enabled=true;
			this.turnOnPumpToolStripMenuItem.Enabled=true;			
		}

		private void applyOPCConfigToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			this.OpcTagConfig=opcConfig.opcTagConfig;
			applyOPCConfigToolStripMenuItem.Enabled=false;
			manualControlToolStripMenuItem.Checked=false;
			automaticControlToolStripMenuItem.Checked=true;
		}

		private void pumpControlConfigToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			pumpControlConfig= new PumpControlConfig();
			pumpControlConfig.ShowDialog();
			pumpControlConfig.Dispose();
			applyPumpConfigToolStripMenuItem.Enabled=true;			
		}

		private void applyPumpConfigToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			this.PumpLimitValue=pumpControlConfig.TempLimitValue;
			// Copies the dialog's refresh interval onto whichever timer
			// StartStopVerticalPumpControl currently holds.
			this.StartStopVerticalPumpControl.Interval=pumpControlConfig.RefreshTime;
			applyPumpConfigToolStripMenuItem.Enabled=false;
		}

		private void turnOnPumpToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			refreshTimer.Start();
			turnOnPumpToolStripMenuItem.Enabled=false;
			turnOffPumpToolStripMenuItem.Enabled=true;

			
		}

		private void turnOffPumpToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			refreshTimer.Stop();
			turnOnPumpToolStripMenuItem.Enabled=true;
			turnOffPumpToolStripMenuItem.Enabled=false;
			// The fields are written directly, which skips the Invalidate in the setters, so the
			// pictures are switched by hand; pumpValue equal to the limit keeps later repaints on
			// the stopped image.
			startPump=false;
			pumpValue=pumpLimitValue;
			verticalPumpStartPictureBox.Hide();
			verticalPumpStopPictureBox.Show();
		}

		private void refreshTimer_Tick(object sender, System.EventArgs e)
		{
			// Each tick reads the tag's Value parameter from the configured host, group and tag
			// and converts it to a double; the PumpValue setter then repaints.
			PumpValue=Convert.ToDouble(opcSystemsComponent1.
				GetTag_Parameter_Value("Value","Value",
				opcTagConfig.Tag,opcTagConfig.Group,opcTagConfig.Host));

		}

		private void verticalPumpStopPictureBox_Click(object sender, System.EventArgs e)
		{	
			this.startPump=true;
			verticalPumpStartPictureBox.Show();
			verticalPumpStopPictureBox.Hide();
			try
			{
				// Time is null unless the host assigned one; catching NullReferenceException lets
				// the click work without it.
				Time.Start();
			}
			catch(NullReferenceException)
			{
			}
			
		}

		private void verticalPumpStartPictureBox_Click(object sender, System.EventArgs e)
		{
			this.startPump=false;
			this.pumpValue=this.pumpLimitValue;
			verticalPumpStopPictureBox.Show();
			verticalPumpStartPictureBox.Hide();
			try
			{
				Time.Stop();
			}
			catch(NullReferenceException)
			{
			}
		}

		private void applyManualControlToolStripMenuItem1_Click(object sender, System.EventArgs e)
		{
			// Stops OPC polling and disables every automatic item, including Turn On Pump, which
			// only OPC Tag Config enables again.
			refreshTimer.Enabled=false;
			applyOPCConfigToolStripMenuItem.Enabled=false;
			applyPumpConfigToolStripMenuItem.Enabled=false;
			turnOnPumpToolStripMenuItem.Enabled=false;
			turnOffPumpToolStripMenuItem.Enabled=false;
			manualControlToolStripMenuItem.Checked=true;
			automaticControlToolStripMenuItem.Checked=false;
		}

		

		

		
	}
}
