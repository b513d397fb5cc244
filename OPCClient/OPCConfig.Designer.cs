namespace OPCClient
{
    partial class OPCConfig
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.OPCConfigurationGroupBox = new System.Windows.Forms.GroupBox();
            this.tagValueLabel = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.opcTreeView = new System.Windows.Forms.TreeView();
            this.tagNameLabel = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.opcListBox = new System.Windows.Forms.ListBox();
            this.cancelButton = new System.Windows.Forms.Button();
            this.okButton = new System.Windows.Forms.Button();
            this.opcSystemsComponent1 = new OPCSystems.OPCSystemsComponent(this.components);
            this.timer1 = new System.Windows.Forms.Timer(this.components);
            this.errorsGroupBox = new System.Windows.Forms.GroupBox();
            this.problemLabel = new System.Windows.Forms.Label();
            this.label9 = new System.Windows.Forms.Label();
            this.label8 = new System.Windows.Forms.Label();
            this.causeOfProblemLabel = new System.Windows.Forms.Label();
            this.OPCConfigurationGroupBox.SuspendLayout();
            this.errorsGroupBox.SuspendLayout();
            this.SuspendLayout();
            // 
            // OPCConfigurationGroupBox
            // 
            this.OPCConfigurationGroupBox.Controls.Add(this.tagValueLabel);
            this.OPCConfigurationGroupBox.Controls.Add(this.label1);
            this.OPCConfigurationGroupBox.Controls.Add(this.opcTreeView);
            this.OPCConfigurationGroupBox.Controls.Add(this.tagNameLabel);
            this.OPCConfigurationGroupBox.Controls.Add(this.label3);
            this.OPCConfigurationGroupBox.Controls.Add(this.opcListBox);
            this.OPCConfigurationGroupBox.Location = new System.Drawing.Point(15, 11);
            this.OPCConfigurationGroupBox.Name = "OPCConfigurationGroupBox";
            this.OPCConfigurationGroupBox.Size = new System.Drawing.Size(290, 409);
            this.OPCConfigurationGroupBox.TabIndex = 18;
            this.OPCConfigurationGroupBox.TabStop = false;
            this.OPCConfigurationGroupBox.Text = "OPC configuration";
            // 
            // tagValueLabel
            // 
            this.tagValueLabel.AutoSize = true;
            this.tagValueLabel.Location = new System.Drawing.Point(75, 375);
            this.tagValueLabel.Name = "tagValueLabel";
            this.tagValueLabel.Size = new System.Drawing.Size(0, 13);
            this.tagValueLabel.TabIndex = 21;
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(8, 375);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(58, 13);
            this.label1.TabIndex = 20;
            this.label1.Text = "Tag value:";
            // 
            // opcTreeView
            // 
            this.opcTreeView.Location = new System.Drawing.Point(14, 19);
            this.opcTreeView.Name = "opcTreeView";
            this.opcTreeView.Size = new System.Drawing.Size(261, 157);
            this.opcTreeView.TabIndex = 4;
            this.opcTreeView.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.opcTreeView_AfterSelect);
            // 
            // tagNameLabel
            // 
            this.tagNameLabel.AutoSize = true;
            this.tagNameLabel.Location = new System.Drawing.Point(75, 352);
            this.tagNameLabel.Name = "tagNameLabel";
            this.tagNameLabel.Size = new System.Drawing.Size(0, 13);
            this.tagNameLabel.TabIndex = 16;
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(8, 352);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(58, 13);
            this.label3.TabIndex = 15;
            this.label3.Text = "Tag name:";
            // 
            // opcListBox
            // 
            this.opcListBox.FormattingEnabled = true;
            this.opcListBox.Location = new System.Drawing.Point(14, 182);
            this.opcListBox.Name = "opcListBox";
            this.opcListBox.Size = new System.Drawing.Size(261, 147);
            this.opcListBox.TabIndex = 5;
            this.opcListBox.SelectedIndexChanged += new System.EventHandler(this.opcListBox_SelectedIndexChanged);
            // 
            // cancelButton
            // 
            this.cancelButton.Location = new System.Drawing.Point(230, 528);
            this.cancelButton.Name = "cancelButton";
            this.cancelButton.Size = new System.Drawing.Size(75, 23);
            this.cancelButton.TabIndex = 21;
            this.cancelButton.Text = "Cancel";
            this.cancelButton.UseVisualStyleBackColor = true;
            this.cancelButton.Click += new System.EventHandler(this.cancelButton_Click);
            // 
            // okButton
            // 
            this.okButton.Enabled = false;
            this.okButton.Location = new System.Drawing.Point(151, 528);
            this.okButton.Name = "okButton";
            this.okButton.Size = new System.Drawing.Size(75, 23);
            this.okButton.TabIndex = 20;
            this.okButton.Text = "OK";
            this.okButton.UseVisualStyleBackColor = true;
            this.okButton.Click += new System.EventHandler(this.okButton_Click);
            // 
            // timer1
            // 
            this.timer1.Tick += new System.EventHandler(this.timer1_Tick);
            // 
            // errorsGroupBox
            // 
            this.errorsGroupBox.BackColor = System.Drawing.SystemColors.Control;
            this.errorsGroupBox.Controls.Add(this.problemLabel);
            this.errorsGroupBox.Controls.Add(this.label9);
            this.errorsGroupBox.Controls.Add(this.label8);
            this.errorsGroupBox.Controls.Add(this.causeOfProblemLabel);
            this.errorsGroupBox.ForeColor = System.Drawing.Color.Red;
            this.errorsGroupBox.Location = new System.Drawing.Point(15, 426);
            this.errorsGroupBox.Name = "errorsGroupBox";
            this.errorsGroupBox.Size = new System.Drawing.Size(290, 96);
            this.errorsGroupBox.TabIndex = 22;
            this.errorsGroupBox.TabStop = false;
            this.errorsGroupBox.Text = "Errors:";
            // 
            // problemLabel
            // 
            this.problemLabel.AutoSize = true;
            this.problemLabel.Location = new System.Drawing.Point(55, 30);
            this.problemLabel.Name = "problemLabel";
            this.problemLabel.Size = new System.Drawing.Size(0, 13);
            this.problemLabel.TabIndex = 3;
            // 
            // label9
            // 
            this.label9.AutoSize = true;
            this.label9.Location = new System.Drawing.Point(7, 56);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(40, 13);
            this.label9.TabIndex = 2;
            this.label9.Text = "Cause:";
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Location = new System.Drawing.Point(7, 30);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(48, 13);
            this.label8.TabIndex = 1;
            this.label8.Text = "Problem:";
            // 
            // causeOfProblemLabel
            // 
            this.causeOfProblemLabel.AutoSize = true;
            this.causeOfProblemLabel.Location = new System.Drawing.Point(55, 56);
            this.causeOfProblemLabel.Name = "causeOfProblemLabel";
            this.causeOfProblemLabel.Size = new System.Drawing.Size(0, 13);
            this.causeOfProblemLabel.TabIndex = 0;
            // 
            // OPCConfig
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(317, 556);
            this.Controls.Add(this.errorsGroupBox);
            this.Controls.Add(this.cancelButton);
            this.Controls.Add(this.okButton);
            this.Controls.Add(this.OPCConfigurationGroupBox);
            this.Name = "OPCConfig";
            this.Text = "OPCConfig";
            this.Load += new System.EventHandler(this.OPCConfig_Load);
            this.OPCConfigurationGroupBox.ResumeLayout(false);
            this.OPCConfigurationGroupBox.PerformLayout();
            this.errorsGroupBox.ResumeLayout(false);
            this.errorsGroupBox.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.GroupBox OPCConfigurationGroupBox;
        private System.Windows.Forms.Label tagValueLabel;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.TreeView opcTreeView;
        private System.Windows.Forms.Label tagNameLabel;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.ListBox opcListBox;
        private System.Windows.Forms.Button cancelButton;
        private System.Windows.Forms.Button okButton;
        private OPCSystems.OPCSystemsComponent opcSystemsComponent1;
        private System.Windows.Forms.GroupBox errorsGroupBox;
        private System.Windows.Forms.Label problemLabel;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.Label causeOfProblemLabel;
        public System.Windows.Forms.Timer timer1;
    }
}
