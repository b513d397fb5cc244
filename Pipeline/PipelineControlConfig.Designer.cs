namespace Pipeline
{
    partial class PipelineControlConfig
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
            this.colorConfigurationGroupBox = new System.Windows.Forms.GroupBox();
            this.choosePipeColorButton1 = new System.Windows.Forms.Button();
            this.pipeColorPictureBox = new System.Windows.Forms.PictureBox();
            this.label5 = new System.Windows.Forms.Label();
            this.cancelButton = new System.Windows.Forms.Button();
            this.okButton = new System.Windows.Forms.Button();
            this.colorDialog1 = new System.Windows.Forms.ColorDialog();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.refreshTimeConfigurationButton = new System.Windows.Forms.Button();
            this.refreshTimeTextBox = new System.Windows.Forms.TextBox();
            this.label1 = new System.Windows.Forms.Label();
            this.refreshTimer = new System.Windows.Forms.Timer(this.components);
            this.errorsGroupBox = new System.Windows.Forms.GroupBox();
            this.problemLabel = new System.Windows.Forms.Label();
            this.label9 = new System.Windows.Forms.Label();
            this.label8 = new System.Windows.Forms.Label();
            this.causeOfProblemLabel = new System.Windows.Forms.Label();
            this.colorConfigurationGroupBox.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pipeColorPictureBox)).BeginInit();
            this.groupBox1.SuspendLayout();
            this.errorsGroupBox.SuspendLayout();
            this.SuspendLayout();
            // 
            // colorConfigurationGroupBox
            // 
            this.colorConfigurationGroupBox.Controls.Add(this.choosePipeColorButton1);
            this.colorConfigurationGroupBox.Controls.Add(this.pipeColorPictureBox);
            this.colorConfigurationGroupBox.Controls.Add(this.label5);
            this.colorConfigurationGroupBox.Location = new System.Drawing.Point(12, 12);
            this.colorConfigurationGroupBox.Name = "colorConfigurationGroupBox";
            this.colorConfigurationGroupBox.Size = new System.Drawing.Size(166, 159);
            this.colorConfigurationGroupBox.TabIndex = 19;
            this.colorConfigurationGroupBox.TabStop = false;
            this.colorConfigurationGroupBox.Text = "Color configuration:";
            // 
            // choosePipeColorButton1
            // 
            this.choosePipeColorButton1.Location = new System.Drawing.Point(17, 126);
            this.choosePipeColorButton1.Name = "choosePipeColorButton1";
            this.choosePipeColorButton1.Size = new System.Drawing.Size(133, 23);
            this.choosePipeColorButton1.TabIndex = 27;
            this.choosePipeColorButton1.Text = "Choose pipe color";
            this.choosePipeColorButton1.UseVisualStyleBackColor = true;
            this.choosePipeColorButton1.Click += new System.EventHandler(this.choosePipeColorButton1_Click);
            // 
            // pipeColorPictureBox
            // 
            this.pipeColorPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.pipeColorPictureBox.Location = new System.Drawing.Point(17, 54);
            this.pipeColorPictureBox.Name = "pipeColorPictureBox";
            this.pipeColorPictureBox.Size = new System.Drawing.Size(133, 66);
            this.pipeColorPictureBox.TabIndex = 22;
            this.pipeColorPictureBox.TabStop = false;
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(10, 26);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(57, 13);
            this.label5.TabIndex = 6;
            this.label5.Text = "Pipe color:";
            // 
            // cancelButton
            // 
            this.cancelButton.Location = new System.Drawing.Point(265, 263);
            this.cancelButton.Name = "cancelButton";
            this.cancelButton.Size = new System.Drawing.Size(74, 23);
            this.cancelButton.TabIndex = 21;
            this.cancelButton.Text = "Cancel";
            this.cancelButton.UseVisualStyleBackColor = true;
            this.cancelButton.Click += new System.EventHandler(this.cancelButton_Click);
            // 
            // okButton
            // 
            this.okButton.Enabled = false;
            this.okButton.Location = new System.Drawing.Point(185, 263);
            this.okButton.Name = "okButton";
            this.okButton.Size = new System.Drawing.Size(74, 23);
            this.okButton.TabIndex = 20;
            this.okButton.Text = "OK";
            this.okButton.UseVisualStyleBackColor = true;
            this.okButton.Click += new System.EventHandler(this.okButton_Click);
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.refreshTimeConfigurationButton);
            this.groupBox1.Controls.Add(this.refreshTimeTextBox);
            this.groupBox1.Controls.Add(this.label1);
            this.groupBox1.Location = new System.Drawing.Point(184, 12);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(155, 159);
            this.groupBox1.TabIndex = 24;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Refresh time configuration:";
            // 
            // refreshTimeConfigurationButton
            // 
            this.refreshTimeConfigurationButton.Location = new System.Drawing.Point(17, 80);
            this.refreshTimeConfigurationButton.Name = "refreshTimeConfigurationButton";
            this.refreshTimeConfigurationButton.Size = new System.Drawing.Size(110, 23);
            this.refreshTimeConfigurationButton.TabIndex = 6;
            this.refreshTimeConfigurationButton.Text = "OK";
            this.refreshTimeConfigurationButton.UseVisualStyleBackColor = true;
            this.refreshTimeConfigurationButton.Click += new System.EventHandler(this.refreshTimeConfigurationButton_Click);
            // 
            // refreshTimeTextBox
            // 
            this.refreshTimeTextBox.Location = new System.Drawing.Point(17, 54);
            this.refreshTimeTextBox.Name = "refreshTimeTextBox";
            this.refreshTimeTextBox.Size = new System.Drawing.Size(110, 20);
            this.refreshTimeTextBox.TabIndex = 2;
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(14, 31);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(91, 13);
            this.label1.TabIndex = 1;
            this.label1.Text = "Refresh time (ms):";
            // 
            // errorsGroupBox
            // 
            this.errorsGroupBox.BackColor = System.Drawing.SystemColors.Control;
            this.errorsGroupBox.Controls.Add(this.problemLabel);
            this.errorsGroupBox.Controls.Add(this.label9);
            this.errorsGroupBox.Controls.Add(this.label8);
            this.errorsGroupBox.Controls.Add(this.causeOfProblemLabel);
            this.errorsGroupBox.ForeColor = System.Drawing.Color.Red;
            this.errorsGroupBox.Location = new System.Drawing.Point(12, 177);
            this.errorsGroupBox.Name = "errorsGroupBox";
            this.errorsGroupBox.Size = new System.Drawing.Size(327, 80);
            this.errorsGroupBox.TabIndex = 27;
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
            // PipelineControlConfig
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(348, 291);
            this.Controls.Add(this.errorsGroupBox);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.cancelButton);
            this.Controls.Add(this.okButton);
            this.Controls.Add(this.colorConfigurationGroupBox);
            this.Name = "PipelineControlConfig";
            this.Text = "PipelineControlConfig";
            this.colorConfigurationGroupBox.ResumeLayout(false);
            this.colorConfigurationGroupBox.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pipeColorPictureBox)).EndInit();
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.errorsGroupBox.ResumeLayout(false);
            this.errorsGroupBox.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.GroupBox colorConfigurationGroupBox;
        public System.Windows.Forms.PictureBox pipeColorPictureBox;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Button cancelButton;
        private System.Windows.Forms.Button okButton;
        private System.Windows.Forms.ColorDialog colorDialog1;
        private System.Windows.Forms.Button choosePipeColorButton1;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.Button refreshTimeConfigurationButton;
        private System.Windows.Forms.TextBox refreshTimeTextBox;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Timer refreshTimer;
        private System.Windows.Forms.GroupBox errorsGroupBox;
        private System.Windows.Forms.Label problemLabel;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.Label causeOfProblemLabel;

    }
}
