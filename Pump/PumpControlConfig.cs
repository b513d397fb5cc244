/*
 * Dialog that collects a pump limit value and a refresh interval in milliseconds, and exposes them
 * through TempLimitValue and RefreshTime after it closes. Each text box has its own button whose
 * handler parses the text. A parse failure writes a message into the red error group and stores
 * nothing. The OK button starts disabled, and only a successful limit entry enables it. The
 * refresh interval is held in the form's own timer, which this form never starts.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
namespace Pump
{
	public class PumpControlConfig : System.Windows.Forms.Form
	{
		double tempLimitValue;
		private System.Windows.Forms.GroupBox errorsGroupBox;
		private System.Windows.Forms.Label problemLabel;
		private System.Windows.Forms.Label label9;
		private System.Windows.Forms.Label label8;
		private System.Windows.Forms.Label causeOfProblemLabel;
		private System.Windows.Forms.Button cancelButton;
		private System.Windows.Forms.Button okButton;
		private System.Windows.Forms.GroupBox groupBox1;
		private System.Windows.Forms.Button setLimitValueButton;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.TextBox setLimitValueTextBox;
		private System.Windows.Forms.GroupBox groupBox2;
		private System.Windows.Forms.Button refreshTimeConfigurationButton;
		private System.Windows.Forms.TextBox refreshTimeTextBox;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Timer refreshTimer;
		private System.ComponentModel.IContainer components = null;
		public PumpControlConfig()
		{			
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
		
		}		
		
		public double TempLimitValue
		{get {return tempLimitValue;} protected set{tempLimitValue=value;}}	
		public int RefreshTime
		{get {return refreshTimer.Interval;} protected set{refreshTimer.Interval=value;}}	

		private void setLimitValueButton_Click(object sender, System.EventArgs e)
		{
			try
			{
				TempLimitValue=Convert.ToDouble(setLimitValueTextBox.Text);
				okButton.Enabled=true;
				RemoveErrorDescriptionText();
			}
			catch(Exception)
			{
				problemLabel.Text="Pump Limit value is not configured";
                causeOfProblemLabel.Text="Pump Limit value is not entered in a correct format";
			}
		}

		private void refreshTimeConfigurationButton_Click(object sender, System.EventArgs e)
		{
			try
			{
				// A Windows Forms timer rejects an Interval below 1, so a typed 0 or negative
				// number ends in the catch just like non-numeric text.
				RefreshTime=int.Parse(refreshTimeTextBox.Text);
			}
			catch(Exception)
			{
				problemLabel.Text="Indicator of permitted value is not configured";
				causeOfProblemLabel.Text="Refresh time value is not entered in a correct format";
			}
		}
		private void RemoveErrorDescriptionText()
		{
			problemLabel.Text="";
			causeOfProblemLabel.Text="";			
		}

		private void okButton_Click(object sender, System.EventArgs e)
		{
			DialogResult=DialogResult.OK;			
		}

		private void cancelButton_Click(object sender, System.EventArgs e)
		{
			DialogResult=DialogResult.Cancel;
		}

		protected override void Dispose( bool disposing )
		{
			if(disposing)
			{
				if (components!=null)
				{
				components.Dispose();
	
				}
			}
                        base.Dispose( disposing );

		}
        private void InitializeComponent()
        {
			this.components = new System.ComponentModel.Container();
			this.errorsGroupBox = new System.Windows.Forms.GroupBox();
			this.problemLabel = new System.Windows.Forms.Label();
			this.label9 = new System.Windows.Forms.Label();
			this.label8 = new System.Windows.Forms.Label();
			this.causeOfProblemLabel = new System.Windows.Forms.Label();
			this.cancelButton = new System.Windows.Forms.Button();
			this.okButton = new System.Windows.Forms.Button();
			this.groupBox1 = new System.Windows.Forms.GroupBox();
			this.setLimitValueButton = new System.Windows.Forms.Button();
			this.label1 = new System.Windows.Forms.Label();
			this.setLimitValueTextBox = new System.Windows.Forms.TextBox();
			this.groupBox2 = new System.Windows.Forms.GroupBox();
			this.refreshTimeConfigurationButton = new System.Windows.Forms.Button();
			this.refreshTimeTextBox = new System.Windows.Forms.TextBox();
			this.label2 = new System.Windows.Forms.Label();
			this.refreshTimer = new System.Windows.Forms.Timer(this.components);
			this.errorsGroupBox.SuspendLayout();
			this.groupBox1.SuspendLayout();
			this.groupBox2.SuspendLayout();
			this.SuspendLayout();
			// 
			// errorsGroupBox
			// 
			this.errorsGroupBox.BackColor = System.Drawing.SystemColors.Control;
			this.errorsGroupBox.Controls.Add(this.problemLabel);
			this.errorsGroupBox.Controls.Add(this.label9);
			this.errorsGroupBox.Controls.Add(this.label8);
			this.errorsGroupBox.Controls.Add(this.causeOfProblemLabel);
			this.errorsGroupBox.ForeColor = System.Drawing.Color.Red;
			this.errorsGroupBox.Location = new System.Drawing.Point(12, 162);
			this.errorsGroupBox.Name = "errorsGroupBox";
			this.errorsGroupBox.Size = new System.Drawing.Size(327, 80);
			this.errorsGroupBox.TabIndex = 26;
			this.errorsGroupBox.TabStop = false;
			this.errorsGroupBox.Text = "Errors:";
			// 
			// problemLabel
			// 
			this.problemLabel.AutoSize = true;
			this.problemLabel.Location = new System.Drawing.Point(61, 23);
			this.problemLabel.Name = "problemLabel";
			this.problemLabel.Size = new System.Drawing.Size(0, 13);
			this.problemLabel.TabIndex = 3;
			// 
			// label9
			// 
			this.label9.AutoSize = true;
			this.label9.Location = new System.Drawing.Point(7, 49);
			this.label9.Name = "label9";
			this.label9.Size = new System.Drawing.Size(40, 13);
			this.label9.TabIndex = 2;
			this.label9.Text = "Cause:";
			// 
			// label8
			// 
			this.label8.AutoSize = true;
			this.label8.Location = new System.Drawing.Point(7, 23);
			this.label8.Name = "label8";
			this.label8.Size = new System.Drawing.Size(48, 13);
			this.label8.TabIndex = 1;
			this.label8.Text = "Problem:";
			// 
			// causeOfProblemLabel
			// 
			this.causeOfProblemLabel.AutoSize = true;
			this.causeOfProblemLabel.Location = new System.Drawing.Point(61, 49);
			this.causeOfProblemLabel.Name = "causeOfProblemLabel";
			this.causeOfProblemLabel.Size = new System.Drawing.Size(0, 13);
			this.causeOfProblemLabel.TabIndex = 0;
			// 
			// cancelButton
			// 
			this.cancelButton.Location = new System.Drawing.Point(264, 247);
			this.cancelButton.Name = "cancelButton";
			this.cancelButton.Size = new System.Drawing.Size(75, 23);
			this.cancelButton.TabIndex = 25;
			this.cancelButton.Text = "Cancel";
			this.cancelButton.UseVisualStyleBackColor = true;
			this.cancelButton.Click += new System.EventHandler(this.cancelButton_Click);
			// 
			// okButton
			// 
			this.okButton.Enabled = false;
			this.okButton.Location = new System.Drawing.Point(183, 247);
			this.okButton.Name = "okButton";
			this.okButton.Size = new System.Drawing.Size(75, 23);
			this.okButton.TabIndex = 24;
			this.okButton.Text = "OK";
			this.okButton.UseVisualStyleBackColor = true;
			this.okButton.Click += new System.EventHandler(this.okButton_Click);
			// 
			// groupBox1
			// 
			this.groupBox1.Controls.Add(this.setLimitValueButton);
			this.groupBox1.Controls.Add(this.label1);
			this.groupBox1.Controls.Add(this.setLimitValueTextBox);
			this.groupBox1.Location = new System.Drawing.Point(12, 12);
			this.groupBox1.Name = "groupBox1";
			this.groupBox1.Size = new System.Drawing.Size(327, 75);
			this.groupBox1.TabIndex = 23;
			this.groupBox1.TabStop = false;
			this.groupBox1.Text = "Pump configuration:";
			// 
			// setLimitValueButton
			// 
			this.setLimitValueButton.Location = new System.Drawing.Point(221, 31);
			this.setLimitValueButton.Name = "setLimitValueButton";
			this.setLimitValueButton.Size = new System.Drawing.Size(89, 23);
			this.setLimitValueButton.TabIndex = 2;
			this.setLimitValueButton.Text = "OK";
			this.setLimitValueButton.UseVisualStyleBackColor = true;
			this.setLimitValueButton.Click += new System.EventHandler(this.setLimitValueButton_Click);
			// 
			// label1
			// 
			this.label1.AutoSize = true;
			this.label1.Location = new System.Drawing.Point(15, 36);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(75, 13);
			this.label1.TabIndex = 1;
			this.label1.Text = "Set limit value:";
			// 
			// setLimitValueTextBox
			// 
			this.setLimitValueTextBox.Location = new System.Drawing.Point(105, 33);
			this.setLimitValueTextBox.Name = "setLimitValueTextBox";
			this.setLimitValueTextBox.Size = new System.Drawing.Size(100, 20);
			this.setLimitValueTextBox.TabIndex = 0;
			// 
			// groupBox2
			// 
			this.groupBox2.Controls.Add(this.refreshTimeConfigurationButton);
			this.groupBox2.Controls.Add(this.refreshTimeTextBox);
			this.groupBox2.Controls.Add(this.label2);
			this.groupBox2.Location = new System.Drawing.Point(12, 93);
			this.groupBox2.Name = "groupBox2";
			this.groupBox2.Size = new System.Drawing.Size(327, 67);
			this.groupBox2.TabIndex = 27;
			this.groupBox2.TabStop = false;
			this.groupBox2.Text = "Refresh time configuration:";
			// 
			// refreshTimeConfigurationButton
			// 
			this.refreshTimeConfigurationButton.Location = new System.Drawing.Point(221, 26);
			this.refreshTimeConfigurationButton.Name = "refreshTimeConfigurationButton";
			this.refreshTimeConfigurationButton.Size = new System.Drawing.Size(89, 23);
			this.refreshTimeConfigurationButton.TabIndex = 6;
			this.refreshTimeConfigurationButton.Text = "OK";
			this.refreshTimeConfigurationButton.UseVisualStyleBackColor = true;
			this.refreshTimeConfigurationButton.Click += new System.EventHandler(this.refreshTimeConfigurationButton_Click);
			// 
			// refreshTimeTextBox
			// 
			this.refreshTimeTextBox.Location = new System.Drawing.Point(105, 28);
			this.refreshTimeTextBox.Name = "refreshTimeTextBox";
			this.refreshTimeTextBox.Size = new System.Drawing.Size(100, 20);
			this.refreshTimeTextBox.TabIndex = 2;
			// 
			// label2
			// 
			this.label2.AutoSize = true;
			this.label2.Location = new System.Drawing.Point(14, 31);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(91, 13);
			this.label2.TabIndex = 1;
			this.label2.Text = "Refresh time (ms):";
			// 
			// PumpControlConfig
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(350, 279);
			this.Controls.Add(this.groupBox2);
			this.Controls.Add(this.errorsGroupBox);
			this.Controls.Add(this.cancelButton);
			this.Controls.Add(this.okButton);
			this.Controls.Add(this.groupBox1);
			this.Name = "PumpControlConfig";
			this.Text = "PumpControlConfig";
			this.errorsGroupBox.ResumeLayout(false);
			this.errorsGroupBox.PerformLayout();
			this.groupBox1.ResumeLayout(false);
			this.groupBox1.PerformLayout();
			this.groupBox2.ResumeLayout(false);
			this.groupBox2.PerformLayout();
			this.ResumeLayout(false);

        }
		
	}
}
