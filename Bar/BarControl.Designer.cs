namespace Bar
{
    partial class BarControl
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
                pen.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(BarControl));
            this.barControlValueLabel = new System.Windows.Forms.Label();
            this.dozvoljenaVrijednostPictureBox = new System.Windows.Forms.PictureBox();
            this.nedozvoljenaVrijednostPictureBox = new System.Windows.Forms.PictureBox();
            this.barPictureBox = new System.Windows.Forms.PictureBox();
            this.secondMeasureLabel = new System.Windows.Forms.Label();
            this.thirdMeasureLabel = new System.Windows.Forms.Label();
            this.fourthMeasureLabel = new System.Windows.Forms.Label();
            this.fifthMeasureLabel = new System.Windows.Forms.Label();
            this.firstMeasureLabel = new System.Windows.Forms.Label();
            this.refreshTimer = new System.Windows.Forms.Timer(this.components);
            this.opcSystemsComponent1 = new OPCSystems.OPCSystemsComponent(this.components);
            this.contextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.configToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.oPCTagConfigToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
            this.applyOPCConfigToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.barControlConfigToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.applyBarConfigToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.turnOnBarGraphToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.turnOffBarGraphToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.opcTagConfigToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.controlPropertiesConfigToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.dozvoljenaVrijednostPictureBox)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.nedozvoljenaVrijednostPictureBox)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.barPictureBox)).BeginInit();
            this.contextMenuStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // barControlValueLabel
            // 
            this.barControlValueLabel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.barControlValueLabel.AutoSize = true;
            this.barControlValueLabel.BackColor = System.Drawing.SystemColors.ActiveCaption;
            this.barControlValueLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.barControlValueLabel.ForeColor = System.Drawing.SystemColors.HighlightText;
            this.barControlValueLabel.Location = new System.Drawing.Point(57, 137);
            this.barControlValueLabel.Name = "barControlValueLabel";
            this.barControlValueLabel.Size = new System.Drawing.Size(2, 15);
            this.barControlValueLabel.TabIndex = 0;
            // 
            // dozvoljenaVrijednostPictureBox
            // 
            this.dozvoljenaVrijednostPictureBox.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.dozvoljenaVrijednostPictureBox.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("dozvoljenaVrijednostPictureBox.BackgroundImage")));
            this.dozvoljenaVrijednostPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.dozvoljenaVrijednostPictureBox.Location = new System.Drawing.Point(118, 213);
            this.dozvoljenaVrijednostPictureBox.Name = "dozvoljenaVrijednostPictureBox";
            this.dozvoljenaVrijednostPictureBox.Size = new System.Drawing.Size(26, 23);
            this.dozvoljenaVrijednostPictureBox.TabIndex = 2;
            this.dozvoljenaVrijednostPictureBox.TabStop = false;
            // 
            // nedozvoljenaVrijednostPictureBox
            // 
            this.nedozvoljenaVrijednostPictureBox.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.nedozvoljenaVrijednostPictureBox.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("nedozvoljenaVrijednostPictureBox.BackgroundImage")));
            this.nedozvoljenaVrijednostPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.nedozvoljenaVrijednostPictureBox.Location = new System.Drawing.Point(118, 213);
            this.nedozvoljenaVrijednostPictureBox.Name = "nedozvoljenaVrijednostPictureBox";
            this.nedozvoljenaVrijednostPictureBox.Size = new System.Drawing.Size(26, 23);
            this.nedozvoljenaVrijednostPictureBox.TabIndex = 3;
            this.nedozvoljenaVrijednostPictureBox.TabStop = false;
            // 
            // barPictureBox
            // 
            this.barPictureBox.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.barPictureBox.Location = new System.Drawing.Point(38, 36);
            this.barPictureBox.Name = "barPictureBox";
            this.barPictureBox.Size = new System.Drawing.Size(74, 220);
            this.barPictureBox.TabIndex = 4;
            this.barPictureBox.TabStop = false;
            // 
            // secondMeasureLabel
            // 
            this.secondMeasureLabel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.secondMeasureLabel.AutoSize = true;
            this.secondMeasureLabel.BackColor = System.Drawing.SystemColors.ActiveCaption;
            this.secondMeasureLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.secondMeasureLabel.ForeColor = System.Drawing.SystemColors.HighlightText;
            this.secondMeasureLabel.Location = new System.Drawing.Point(113, 191);
            this.secondMeasureLabel.Name = "secondMeasureLabel";
            this.secondMeasureLabel.Size = new System.Drawing.Size(12, 15);
            this.secondMeasureLabel.TabIndex = 6;
            this.secondMeasureLabel.Text = "-";
            // 
            // thirdMeasureLabel
            // 
            this.thirdMeasureLabel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.thirdMeasureLabel.AutoSize = true;
            this.thirdMeasureLabel.BackColor = System.Drawing.SystemColors.ActiveCaption;
            this.thirdMeasureLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.thirdMeasureLabel.ForeColor = System.Drawing.SystemColors.HighlightText;
            this.thirdMeasureLabel.Location = new System.Drawing.Point(113, 137);
            this.thirdMeasureLabel.Name = "thirdMeasureLabel";
            this.thirdMeasureLabel.Size = new System.Drawing.Size(12, 15);
            this.thirdMeasureLabel.TabIndex = 7;
            this.thirdMeasureLabel.Text = "-";
            // 
            // fourthMeasureLabel
            // 
            this.fourthMeasureLabel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.fourthMeasureLabel.AutoSize = true;
            this.fourthMeasureLabel.BackColor = System.Drawing.SystemColors.ActiveCaption;
            this.fourthMeasureLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.fourthMeasureLabel.ForeColor = System.Drawing.SystemColors.HighlightText;
            this.fourthMeasureLabel.Location = new System.Drawing.Point(113, 84);
            this.fourthMeasureLabel.Name = "fourthMeasureLabel";
            this.fourthMeasureLabel.Size = new System.Drawing.Size(12, 15);
            this.fourthMeasureLabel.TabIndex = 8;
            this.fourthMeasureLabel.Text = "-";
            // 
            // fifthMeasureLabel
            // 
            this.fifthMeasureLabel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.fifthMeasureLabel.AutoSize = true;
            this.fifthMeasureLabel.BackColor = System.Drawing.SystemColors.ActiveCaption;
            this.fifthMeasureLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.fifthMeasureLabel.ForeColor = System.Drawing.SystemColors.HighlightText;
            this.fifthMeasureLabel.Location = new System.Drawing.Point(113, 34);
            this.fifthMeasureLabel.Name = "fifthMeasureLabel";
            this.fifthMeasureLabel.Size = new System.Drawing.Size(12, 15);
            this.fifthMeasureLabel.TabIndex = 9;
            this.fifthMeasureLabel.Text = "-";
            // 
            // firstMeasureLabel
            // 
            this.firstMeasureLabel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.firstMeasureLabel.AutoSize = true;
            this.firstMeasureLabel.BackColor = System.Drawing.SystemColors.ActiveCaption;
            this.firstMeasureLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.firstMeasureLabel.ForeColor = System.Drawing.SystemColors.HighlightText;
            this.firstMeasureLabel.Location = new System.Drawing.Point(113, 243);
            this.firstMeasureLabel.Name = "firstMeasureLabel";
            this.firstMeasureLabel.Size = new System.Drawing.Size(12, 15);
            this.firstMeasureLabel.TabIndex = 5;
            this.firstMeasureLabel.Text = "-";
            // 
            // refreshTimer
            // 
            this.refreshTimer.Tick += new System.EventHandler(this.refreshTimer_Tick);
            // 
            // contextMenuStrip1
            // 
            this.contextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.configToolStripMenuItem,
            this.turnOnBarGraphToolStripMenuItem,
            this.turnOffBarGraphToolStripMenuItem});
            this.contextMenuStrip1.Name = "contextMenuStrip1";
            this.contextMenuStrip1.Size = new System.Drawing.Size(175, 92);
            // 
            // configToolStripMenuItem
            // 
            this.configToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.oPCTagConfigToolStripMenuItem1,
            this.applyOPCConfigToolStripMenuItem,
            this.barControlConfigToolStripMenuItem,
            this.applyBarConfigToolStripMenuItem});
            this.configToolStripMenuItem.Name = "configToolStripMenuItem";
            this.configToolStripMenuItem.Size = new System.Drawing.Size(174, 22);
            this.configToolStripMenuItem.Text = "Properties";
            // 
            // oPCTagConfigToolStripMenuItem1
            // 
            this.oPCTagConfigToolStripMenuItem1.Name = "oPCTagConfigToolStripMenuItem1";
            this.oPCTagConfigToolStripMenuItem1.Size = new System.Drawing.Size(173, 22);
            this.oPCTagConfigToolStripMenuItem1.Text = "OPC Tag Config";
            this.oPCTagConfigToolStripMenuItem1.Click += new System.EventHandler(this.oPCTagConfigToolStripMenuItem1_Click);
            // 
            // applyOPCConfigToolStripMenuItem
            // 
            this.applyOPCConfigToolStripMenuItem.Enabled = false;
            this.applyOPCConfigToolStripMenuItem.Name = "applyOPCConfigToolStripMenuItem";
            this.applyOPCConfigToolStripMenuItem.Size = new System.Drawing.Size(173, 22);
            this.applyOPCConfigToolStripMenuItem.Text = "Apply OPC Config";
            this.applyOPCConfigToolStripMenuItem.Click += new System.EventHandler(this.applyOPCConfigToolStripMenuItem_Click);
            // 
            // barControlConfigToolStripMenuItem
            // 
            this.barControlConfigToolStripMenuItem.Name = "barControlConfigToolStripMenuItem";
            this.barControlConfigToolStripMenuItem.Size = new System.Drawing.Size(173, 22);
            this.barControlConfigToolStripMenuItem.Text = "Bar Control Config";
            this.barControlConfigToolStripMenuItem.Click += new System.EventHandler(this.barControlConfigToolStripMenuItem_Click);
            // 
            // applyBarConfigToolStripMenuItem
            // 
            this.applyBarConfigToolStripMenuItem.Enabled = false;
            this.applyBarConfigToolStripMenuItem.Name = "applyBarConfigToolStripMenuItem";
            this.applyBarConfigToolStripMenuItem.Size = new System.Drawing.Size(173, 22);
            this.applyBarConfigToolStripMenuItem.Text = "Apply Bar Config";
            this.applyBarConfigToolStripMenuItem.Click += new System.EventHandler(this.applyBarConfigToolStripMenuItem_Click);
            // 
            // turnOnBarGraphToolStripMenuItem
            // 
            this.turnOnBarGraphToolStripMenuItem.Name = "turnOnBarGraphToolStripMenuItem";
            this.turnOnBarGraphToolStripMenuItem.Size = new System.Drawing.Size(174, 22);
            this.turnOnBarGraphToolStripMenuItem.Text = "Turn On Bar Graph";
            this.turnOnBarGraphToolStripMenuItem.Click += new System.EventHandler(this.turnOnBarGraphToolStripMenuItem_Click);
            // 
            // turnOffBarGraphToolStripMenuItem
            // 
            this.turnOffBarGraphToolStripMenuItem.Name = "turnOffBarGraphToolStripMenuItem";
            this.turnOffBarGraphToolStripMenuItem.Size = new System.Drawing.Size(174, 22);
            this.turnOffBarGraphToolStripMenuItem.Text = "Turn Off Bar Graph";
            this.turnOffBarGraphToolStripMenuItem.Click += new System.EventHandler(this.turnOffBarGraphToolStripMenuItem_Click);
            // 
            // opcTagConfigToolStripMenuItem
            // 
            this.opcTagConfigToolStripMenuItem.Name = "opcTagConfigToolStripMenuItem";
            this.opcTagConfigToolStripMenuItem.Size = new System.Drawing.Size(32, 19);
            // 
            // controlPropertiesConfigToolStripMenuItem
            // 
            this.controlPropertiesConfigToolStripMenuItem.Name = "controlPropertiesConfigToolStripMenuItem";
            this.controlPropertiesConfigToolStripMenuItem.Size = new System.Drawing.Size(32, 19);
            // 
            // BarControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.SystemColors.HighlightText;
            this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
            this.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.ContextMenuStrip = this.contextMenuStrip1;
            this.Controls.Add(this.fifthMeasureLabel);
            this.Controls.Add(this.fourthMeasureLabel);
            this.Controls.Add(this.thirdMeasureLabel);
            this.Controls.Add(this.secondMeasureLabel);
            this.Controls.Add(this.firstMeasureLabel);
            this.Controls.Add(this.barPictureBox);
            this.Controls.Add(this.nedozvoljenaVrijednostPictureBox);
            this.Controls.Add(this.barControlValueLabel);
            this.Controls.Add(this.dozvoljenaVrijednostPictureBox);
            this.DoubleBuffered = true;
            this.Name = "BarControl";
            this.Size = new System.Drawing.Size(185, 291);
            ((System.ComponentModel.ISupportInitialize)(this.dozvoljenaVrijednostPictureBox)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.nedozvoljenaVrijednostPictureBox)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.barPictureBox)).EndInit();
            this.contextMenuStrip1.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Label barControlValueLabel;
        private System.Windows.Forms.PictureBox dozvoljenaVrijednostPictureBox;
        private System.Windows.Forms.PictureBox nedozvoljenaVrijednostPictureBox;
        private System.Windows.Forms.PictureBox barPictureBox;
        private System.Windows.Forms.Label secondMeasureLabel;
        private System.Windows.Forms.Label thirdMeasureLabel;
        private System.Windows.Forms.Label fourthMeasureLabel;
        private System.Windows.Forms.Label fifthMeasureLabel;
        private System.Windows.Forms.Label firstMeasureLabel;
        private OPCSystems.OPCSystemsComponent opcSystemsComponent1;
        private System.Windows.Forms.ContextMenuStrip contextMenuStrip1;
        private System.Windows.Forms.ToolStripMenuItem configToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem turnOnBarGraphToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem opcTagConfigToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem controlPropertiesConfigToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem oPCTagConfigToolStripMenuItem1;
        private System.Windows.Forms.ToolStripMenuItem barControlConfigToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem turnOffBarGraphToolStripMenuItem;
        private System.Windows.Forms.Timer refreshTimer;
        private System.Windows.Forms.ToolStripMenuItem applyOPCConfigToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem applyBarConfigToolStripMenuItem;
    }
}
