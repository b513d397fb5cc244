namespace Pipeline
{
    partial class VerticalPipeControl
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
                pen.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.verticalPipePictureBox = new System.Windows.Forms.PictureBox();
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
            ((System.ComponentModel.ISupportInitialize)(this.verticalPipePictureBox)).BeginInit();
            this.contextMenuStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // verticalPipePictureBox
            // 
            this.verticalPipePictureBox.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.verticalPipePictureBox.BackColor = System.Drawing.SystemColors.ButtonHighlight;
            this.verticalPipePictureBox.Location = new System.Drawing.Point(9, 0);
            this.verticalPipePictureBox.Name = "verticalPipePictureBox";
            this.verticalPipePictureBox.Size = new System.Drawing.Size(28, 155);
            this.verticalPipePictureBox.TabIndex = 0;
            this.verticalPipePictureBox.TabStop = false;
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
            this.turnOnPipeToolStripMenuItem.Click += new System.EventHandler(this.turnOnPipeToolStripMenuItem_Click);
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
            // VerticalPipeControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.SystemColors.ControlDark;
            this.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.ContextMenuStrip = this.contextMenuStrip1;
            this.Controls.Add(this.verticalPipePictureBox);
            this.DoubleBuffered = true;
            this.Name = "VerticalPipeControl";
            this.Size = new System.Drawing.Size(46, 155);
            ((System.ComponentModel.ISupportInitialize)(this.verticalPipePictureBox)).EndInit();
            this.contextMenuStrip1.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.PictureBox verticalPipePictureBox;
        private System.Windows.Forms.ContextMenuStrip contextMenuStrip1;
        private System.Windows.Forms.ToolStripMenuItem propertiesToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem turnOnPipeToolStripMenuItem;
        private System.Windows.Forms.Timer refreshTimer;
        private OPCSystems.OPCSystemsComponent opcSystemsComponent1;
        private System.Windows.Forms.ToolStripMenuItem oPCTagConfigToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem pipeControlConfigToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem turnOffPipeToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem applyOPCConfigToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem applyPipeConfigToolStripMenuItem;
    }
}
