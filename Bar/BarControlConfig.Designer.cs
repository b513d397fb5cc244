namespace Bar
{
    partial class BarControlConfig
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
            this.label5 = new System.Windows.Forms.Label();
            this.backgroundColorPictureBox = new System.Windows.Forms.PictureBox();
            this.chooseBackgroundColorButton = new System.Windows.Forms.Button();
            this.label6 = new System.Windows.Forms.Label();
            this.barColorPictureBox = new System.Windows.Forms.PictureBox();
            this.chooseBarColorButton = new System.Windows.Forms.Button();
            this.barConfigurationGroupBox = new System.Windows.Forms.GroupBox();
            this.label2 = new System.Windows.Forms.Label();
            this.capacityTextBox = new System.Windows.Forms.TextBox();
            this.setCapacityButton = new System.Windows.Forms.Button();
            this.label3 = new System.Windows.Forms.Label();
            this.maxBarValueTextBox = new System.Windows.Forms.TextBox();
            this.setMaxBarValueButton = new System.Windows.Forms.Button();
            this.label4 = new System.Windows.Forms.Label();
            this.minBarValueTextBox = new System.Windows.Forms.TextBox();
            this.setMinBarValueButton = new System.Windows.Forms.Button();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.label1 = new System.Windows.Forms.Label();
            this.refreshTimeTextBox = new System.Windows.Forms.TextBox();
            this.refreshTimeConfigurationButton = new System.Windows.Forms.Button();
            this.errorsGroupBox = new System.Windows.Forms.GroupBox();
            this.problemLabel = new System.Windows.Forms.Label();
            this.label9 = new System.Windows.Forms.Label();
            this.label8 = new System.Windows.Forms.Label();
            this.causeOfProblemLabel = new System.Windows.Forms.Label();
            this.okButton = new System.Windows.Forms.Button();
            this.cancelButton = new System.Windows.Forms.Button();
            this.colorDialog1 = new System.Windows.Forms.ColorDialog();
            this.refreshTimer = new System.Windows.Forms.Timer(this.components);
            this.colorConfigurationGroupBox.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.backgroundColorPictureBox)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.barColorPictureBox)).BeginInit();
            this.barConfigurationGroupBox.SuspendLayout();
            this.groupBox1.SuspendLayout();
            this.errorsGroupBox.SuspendLayout();
            this.SuspendLayout();
            // 
            // colorConfigurationGroupBox
            // 
            this.colorConfigurationGroupBox.Controls.Add(this.label5);
            this.colorConfigurationGroupBox.Controls.Add(this.backgroundColorPictureBox);
            this.colorConfigurationGroupBox.Controls.Add(this.chooseBackgroundColorButton);
            this.colorConfigurationGroupBox.Controls.Add(this.label6);
            this.colorConfigurationGroupBox.Controls.Add(this.barColorPictureBox);
            this.colorConfigurationGroupBox.Controls.Add(this.chooseBarColorButton);
            this.colorConfigurationGroupBox.Location = new System.Drawing.Point(12, 12);
            this.colorConfigurationGroupBox.Name = "colorConfigurationGroupBox";
            this.colorConfigurationGroupBox.Size = new System.Drawing.Size(166, 195);
            this.colorConfigurationGroupBox.TabIndex = 0;
            this.colorConfigurationGroupBox.TabStop = false;
            this.colorConfigurationGroupBox.Text = "Color configuration:";
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(10, 20);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(93, 13);
            this.label5.Text = "Background color:";
            // 
            // backgroundColorPictureBox
            // 
            this.backgroundColorPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.backgroundColorPictureBox.Location = new System.Drawing.Point(17, 37);
            this.backgroundColorPictureBox.Name = "backgroundColorPictureBox";
            this.backgroundColorPictureBox.Size = new System.Drawing.Size(133, 30);
            this.backgroundColorPictureBox.TabStop = false;
            // 
            // chooseBackgroundColorButton
            // 
            this.chooseBackgroundColorButton.Location = new System.Drawing.Point(17, 71);
            this.chooseBackgroundColorButton.Name = "chooseBackgroundColorButton";
            this.chooseBackgroundColorButton.Size = new System.Drawing.Size(133, 23);
            this.chooseBackgroundColorButton.TabIndex = 1;
            this.chooseBackgroundColorButton.Text = "Choose background color";
            this.chooseBackgroundColorButton.UseVisualStyleBackColor = true;
            this.chooseBackgroundColorButton.Click += new System.EventHandler(this.chooseBackgroundColorButton_Click);
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Location = new System.Drawing.Point(10, 105);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(53, 13);
            this.label6.Text = "Bar color:";
            // 
            // barColorPictureBox
            // 
            this.barColorPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.barColorPictureBox.Location = new System.Drawing.Point(17, 122);
            this.barColorPictureBox.Name = "barColorPictureBox";
            this.barColorPictureBox.Size = new System.Drawing.Size(133, 30);
            this.barColorPictureBox.TabStop = false;
            // 
            // chooseBarColorButton
            // 
            this.chooseBarColorButton.Location = new System.Drawing.Point(17, 156);
            this.chooseBarColorButton.Name = "chooseBarColorButton";
            this.chooseBarColorButton.Size = new System.Drawing.Size(133, 23);
            this.chooseBarColorButton.TabIndex = 2;
            this.chooseBarColorButton.Text = "Choose bar color";
            this.chooseBarColorButton.UseVisualStyleBackColor = true;
            this.chooseBarColorButton.Click += new System.EventHandler(this.chooseBarColorButton_Click);
            // 
            // barConfigurationGroupBox
            // 
            this.barConfigurationGroupBox.Controls.Add(this.label2);
            this.barConfigurationGroupBox.Controls.Add(this.capacityTextBox);
            this.barConfigurationGroupBox.Controls.Add(this.setCapacityButton);
            this.barConfigurationGroupBox.Controls.Add(this.label3);
            this.barConfigurationGroupBox.Controls.Add(this.maxBarValueTextBox);
            this.barConfigurationGroupBox.Controls.Add(this.setMaxBarValueButton);
            this.barConfigurationGroupBox.Controls.Add(this.label4);
            this.barConfigurationGroupBox.Controls.Add(this.minBarValueTextBox);
            this.barConfigurationGroupBox.Controls.Add(this.setMinBarValueButton);
            this.barConfigurationGroupBox.Location = new System.Drawing.Point(184, 12);
            this.barConfigurationGroupBox.Name = "barConfigurationGroupBox";
            this.barConfigurationGroupBox.Size = new System.Drawing.Size(155, 195);
            this.barConfigurationGroupBox.TabIndex = 3;
            this.barConfigurationGroupBox.TabStop = false;
            this.barConfigurationGroupBox.Text = "Bar configuration:";
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(14, 20);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(74, 13);
            this.label2.Text = "Tank capacity:";
            // 
            // capacityTextBox
            // 
            this.capacityTextBox.Location = new System.Drawing.Point(17, 37);
            this.capacityTextBox.Name = "capacityTextBox";
            this.capacityTextBox.Size = new System.Drawing.Size(70, 20);
            this.capacityTextBox.TabIndex = 4;
            // 
            // setCapacityButton
            // 
            this.setCapacityButton.Location = new System.Drawing.Point(93, 35);
            this.setCapacityButton.Name = "setCapacityButton";
            this.setCapacityButton.Size = new System.Drawing.Size(45, 23);
            this.setCapacityButton.TabIndex = 5;
            this.setCapacityButton.Text = "OK";
            this.setCapacityButton.UseVisualStyleBackColor = true;
            this.setCapacityButton.Click += new System.EventHandler(this.setCapacityButton_Click);
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(14, 75);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(78, 13);
            this.label3.Text = "Max bar value:";
            // 
            // maxBarValueTextBox
            // 
            this.maxBarValueTextBox.Location = new System.Drawing.Point(17, 92);
            this.maxBarValueTextBox.Name = "maxBarValueTextBox";
            this.maxBarValueTextBox.Size = new System.Drawing.Size(70, 20);
            this.maxBarValueTextBox.TabIndex = 6;
            // 
            // setMaxBarValueButton
            // 
            this.setMaxBarValueButton.Location = new System.Drawing.Point(93, 90);
            this.setMaxBarValueButton.Name = "setMaxBarValueButton";
            this.setMaxBarValueButton.Size = new System.Drawing.Size(45, 23);
            this.setMaxBarValueButton.TabIndex = 7;
            this.setMaxBarValueButton.Text = "OK";
            this.setMaxBarValueButton.UseVisualStyleBackColor = true;
            this.setMaxBarValueButton.Click += new System.EventHandler(this.setMaxBarValueButton_Click);
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(14, 130);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(75, 13);
            this.label4.Text = "Min bar value:";
            // 
            // minBarValueTextBox
            // 
            this.minBarValueTextBox.Location = new System.Drawing.Point(17, 147);
            this.minBarValueTextBox.Name = "minBarValueTextBox";
            this.minBarValueTextBox.Size = new System.Drawing.Size(70, 20);
            this.minBarValueTextBox.TabIndex = 8;
            // 
            // setMinBarValueButton
            // 
            this.setMinBarValueButton.Location = new System.Drawing.Point(93, 145);
            this.setMinBarValueButton.Name = "setMinBarValueButton";
            this.setMinBarValueButton.Size = new System.Drawing.Size(45, 23);
            this.setMinBarValueButton.TabIndex = 9;
            this.setMinBarValueButton.Text = "OK";
            this.setMinBarValueButton.UseVisualStyleBackColor = true;
            this.setMinBarValueButton.Click += new System.EventHandler(this.setMinBarValueButton_Click);
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.label1);
            this.groupBox1.Controls.Add(this.refreshTimeTextBox);
            this.groupBox1.Controls.Add(this.refreshTimeConfigurationButton);
            this.groupBox1.Location = new System.Drawing.Point(12, 213);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(327, 57);
            this.groupBox1.TabIndex = 10;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Refresh time configuration:";
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(14, 26);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(91, 13);
            this.label1.Text = "Refresh time (ms):";
            // 
            // refreshTimeTextBox
            // 
            this.refreshTimeTextBox.Location = new System.Drawing.Point(115, 23);
            this.refreshTimeTextBox.Name = "refreshTimeTextBox";
            this.refreshTimeTextBox.Size = new System.Drawing.Size(100, 20);
            this.refreshTimeTextBox.TabIndex = 11;
            // 
            // refreshTimeConfigurationButton
            // 
            this.refreshTimeConfigurationButton.Location = new System.Drawing.Point(221, 21);
            this.refreshTimeConfigurationButton.Name = "refreshTimeConfigurationButton";
            this.refreshTimeConfigurationButton.Size = new System.Drawing.Size(89, 23);
            this.refreshTimeConfigurationButton.TabIndex = 12;
            this.refreshTimeConfigurationButton.Text = "OK";
            this.refreshTimeConfigurationButton.UseVisualStyleBackColor = true;
            this.refreshTimeConfigurationButton.Click += new System.EventHandler(this.refreshTimeConfigurationButton_Click);
            // 
            // errorsGroupBox
            // 
            this.errorsGroupBox.BackColor = System.Drawing.SystemColors.Control;
            this.errorsGroupBox.Controls.Add(this.problemLabel);
            this.errorsGroupBox.Controls.Add(this.label9);
            this.errorsGroupBox.Controls.Add(this.label8);
            this.errorsGroupBox.Controls.Add(this.causeOfProblemLabel);
            this.errorsGroupBox.ForeColor = System.Drawing.Color.Red;
            this.errorsGroupBox.Location = new System.Drawing.Point(12, 276);
            this.errorsGroupBox.Name = "errorsGroupBox";
            this.errorsGroupBox.Size = new System.Drawing.Size(327, 80);
            this.errorsGroupBox.TabIndex = 13;
            this.errorsGroupBox.TabStop = false;
            this.errorsGroupBox.Text = "Errors:";
            // 
            // problemLabel
            // 
            this.problemLabel.AutoSize = true;
            this.problemLabel.Location = new System.Drawing.Point(61, 23);
            this.problemLabel.Name = "problemLabel";
            this.problemLabel.Size = new System.Drawing.Size(0, 13);
            // 
            // label9
            // 
            this.label9.AutoSize = true;
            this.label9.Location = new System.Drawing.Point(7, 49);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(40, 13);
            this.label9.Text = "Cause:";
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Location = new System.Drawing.Point(7, 23);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(48, 13);
            this.label8.Text = "Problem:";
            // 
            // causeOfProblemLabel
            // 
            this.causeOfProblemLabel.AutoSize = true;
            this.causeOfProblemLabel.Location = new System.Drawing.Point(61, 49);
            this.causeOfProblemLabel.Name = "causeOfProblemLabel";
            this.causeOfProblemLabel.Size = new System.Drawing.Size(0, 13);
            // 
            // okButton
            // 
            this.okButton.Enabled = false;
            this.okButton.Location = new System.Drawing.Point(185, 362);
            this.okButton.Name = "okButton";
            this.okButton.Size = new System.Drawing.Size(74, 23);
            this.okButton.TabIndex = 14;
            this.okButton.Text = "OK";
            this.okButton.UseVisualStyleBackColor = true;
            this.okButton.Click += new System.EventHandler(this.okButton_Click);
            // 
            // cancelButton
            // 
            this.cancelButton.Location = new System.Drawing.Point(265, 362);
            this.cancelButton.Name = "cancelButton";
            this.cancelButton.Size = new System.Drawing.Size(74, 23);
            this.cancelButton.TabIndex = 15;
            this.cancelButton.Text = "Cancel";
            this.cancelButton.UseVisualStyleBackColor = true;
            this.cancelButton.Click += new System.EventHandler(this.cancelButton_Click);
            // 
            // BarControlConfig
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(350, 394);
            this.Controls.Add(this.colorConfigurationGroupBox);
            this.Controls.Add(this.barConfigurationGroupBox);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.errorsGroupBox);
            this.Controls.Add(this.okButton);
            this.Controls.Add(this.cancelButton);
            this.Name = "BarControlConfig";
            this.Text = "BarControlConfig";
            this.colorConfigurationGroupBox.ResumeLayout(false);
            this.colorConfigurationGroupBox.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.backgroundColorPictureBox)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.barColorPictureBox)).EndInit();
            this.barConfigurationGroupBox.ResumeLayout(false);
            this.barConfigurationGroupBox.PerformLayout();
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.errorsGroupBox.ResumeLayout(false);
            this.errorsGroupBox.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.GroupBox colorConfigurationGroupBox;
        private System.Windows.Forms.Label label5;
        public System.Windows.Forms.PictureBox backgroundColorPictureBox;
        private System.Windows.Forms.Button chooseBackgroundColorButton;
        private System.Windows.Forms.Label label6;
        public System.Windows.Forms.PictureBox barColorPictureBox;
        private System.Windows.Forms.Button chooseBarColorButton;
        private System.Windows.Forms.GroupBox barConfigurationGroupBox;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.TextBox capacityTextBox;
        private System.Windows.Forms.Button setCapacityButton;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.TextBox maxBarValueTextBox;
        private System.Windows.Forms.Button setMaxBarValueButton;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.TextBox minBarValueTextBox;
        private System.Windows.Forms.Button setMinBarValueButton;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.TextBox refreshTimeTextBox;
        private System.Windows.Forms.Button refreshTimeConfigurationButton;
        private System.Windows.Forms.GroupBox errorsGroupBox;
        private System.Windows.Forms.Label problemLabel;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.Label causeOfProblemLabel;
        private System.Windows.Forms.Button okButton;
        private System.Windows.Forms.Button cancelButton;
        private System.Windows.Forms.ColorDialog colorDialog1;
        private System.Windows.Forms.Timer refreshTimer;
    }
}
