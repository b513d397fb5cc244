/*
 * Draws a vertical level bar scaled to a tank capacity, with five scale labels and an indicator
 * image that shows whether the value lies between the minimum and maximum limits. When
 * refreshTimer ticks, the OPC component reads a tag chosen by the host, group and tag in
 * opcTagConfig and stores it in BarValue, which invalidates the control so OnPaint redraws it. The
 * context menu opens modal configuration dialogs, and their values reach the control only when the
 * matching Apply item is chosen. BarControlOPCEditor lets a property grid edit OpcTagConfig with
 * the same OPCConfig dialog.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;

using OPCClient;
using OPCSystems;

namespace Bar
{
    public partial class BarControl : UserControl
    {
        #region Constructor
        public BarControl()
        {
            InitializeComponent();
        }
        #endregion

        #region Fields
        /// <summary>
        /// A width of 0 draws a one-pixel outline; the designer's Dispose releases this pen
        /// together with components.
        /// </summary>
        Pen pen = new Pen(Color.White, 0f);
        /// <summary>
        /// Kept after its dialog closes so the Apply OPC Config handler can read the tag
        /// configuration that was chosen.
        /// </summary>
        OPCConfig opcConfig;
        
        BarControlConfig barControlConfig;
        /// <summary>
        /// Created up front so the timer handler and the property grid always have an instance to
        /// read.
        /// </summary>
        OPCTagConfig opcTagConfig = new OPCTagConfig();

        /// <summary>
        /// Color.Empty has zero alpha, so until a colour is set the brushes made from these fields
        /// paint nothing visible.
        /// </summary>
        Color barColor = Color.Empty;
        Color backColor = Color.Empty;

        
        double barValue = 0;
        /// <summary>
        /// Divisor for the bar height and the base for the four nonzero scale labels.
        /// </summary>
        double tankCapacity=100;
        double minBarValue;
        double maxBarValue;
        #endregion

        #region Properties
        [CategoryAttribute("Bar Control Properties"),
        DescriptionAttribute("Represents color of the dinamic part of bar control")]
        public Color BarColor
        {
            get
            {
                return this.barColor;
            }
            set
            {
                this.barColor = value;
                // Each setter calls Invalidate so the control repaints with the new value.
                this.Invalidate();
            }
        }

        [CategoryAttribute("Bar Control Properties"),
        DescriptionAttribute("Background color of bar control")]
        public Color BackColor1
        {
            get
            {
                return this.backColor;
            }
            set
            {
                this.backColor = value;
                this.Invalidate();
            }
        }

        [CategoryAttribute("Bar Control Properties"),
        DescriptionAttribute("Numeric value that is responsible for bar control state. " +
            "This value is responsible for changing the dinamic part of the bar control")]
        public double BarValue
        {
            get
            {
                return this.barValue;
            }
            set
            {
                this.barValue = value;
                this.Invalidate();
            }
        }

        [CategoryAttribute("Bar Control Properties"),
        DescriptionAttribute("Minimal bar value that is allowed. " +
        "If the bar value is less than minimal limit, alarm indicator will appear")]
        public double MinBarValue
        {
            get
            {
                return this.minBarValue;
            }
            set
            {
                this.minBarValue = value;
                this.Invalidate();
            }
        }


        [CategoryAttribute("Bar Control Properties"),
        DescriptionAttribute("Maximal bar value that is allowed. " +
        "If the bar value is greater than maximal limit, alarm indicator will appear")]
        public double MaxBarValue
        {
            get
            {
                return this.maxBarValue;
            }
            set
            {
                this.maxBarValue = value;
                this.Invalidate();
            }
        }

        [CategoryAttribute("Bar Control Properties"),
        DescriptionAttribute("Represents capacity of the tank that contains bar control")]
        public double TankCapacity
        {
            get
            {
                return this.tankCapacity;
            }
            set
            {
                this.tankCapacity = value;
                this.Invalidate();
            }
        }


        [CategoryAttribute("Bar Control Properties"),
        DescriptionAttribute("Property that is used for changing the visibility of the bar control")]
        public bool BarControlVisibility
        {
            get
            {
                return this.Visible;
            }
            set
            {
                this.Visible = value;
            }
        }

        [CategoryAttribute("Bar Control Properties"),
        DescriptionAttribute("Timer property that serves like a trigger for starting and stopping bar control")]
        public Timer StartStopBarControl
        {
            get { return this.refreshTimer; }
            // Unhooks the handler from the old timer before hooking it to the new one, so only the
            // timer now held ticks into refreshTimer_Tick.
            set { this.refreshTimer.Tick -= refreshTimer_Tick; this.refreshTimer = value; this.refreshTimer.Tick += refreshTimer_Tick; }
        }

        [CategoryAttribute("Bar Control Properties"),
        Editor(typeof(BarControlOPCEditor), typeof(System.Drawing.Design.UITypeEditor)),
        DescriptionAttribute("OPC tag configuration")
        ]
        public OPCTagConfig OpcTagConfig
        {
            get
            {
                return this.opcTagConfig;
            }
            set
            {
                this.opcTagConfig = value;
                this.Invalidate();
            }
        }
        #endregion



        #region Methods
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);

            Brush backBrush = new SolidBrush(this.backColor);
            Brush forBrush = new SolidBrush(this.barColor);
            // Uses the designer position of barPictureBox (38, 36) and its current size, so the
            // picture box serves only as a layout template and is hidden at the end of painting.
            Rectangle rectangle = new Rectangle(38, 36, barPictureBox.Width, barPictureBox.Height);

            firstMeasureLabel.Text = "- " + 0;
            // Convert.ToInt32 rounds halves to even: with capacity 10 the labels read 0, 2, 5, 8
            // and 10, since 2.5 becomes 2 and 7.5 becomes 8.
            secondMeasureLabel.Text = "- " + Convert.ToInt32(tankCapacity*0.25);
            thirdMeasureLabel.Text = "- " + Convert.ToInt32(tankCapacity*0.5);
            fourthMeasureLabel.Text = "- " + Convert.ToInt32(tankCapacity*0.75);
            fifthMeasureLabel.Text = "- " + Convert.ToInt32(tankCapacity);

            // Both comparisons are strict, so a value exactly equal to either limit matches
            // neither branch and the indicators keep whatever state they had.
            if (barValue > minBarValue && barValue < maxBarValue)
            {
                dozvoljenaVrijednostPictureBox.Show();
                this.nedozvoljenaVrijednostPictureBox.Hide();
            }

            if (barValue < minBarValue || barValue > maxBarValue)
            {
                dozvoljenaVrijednostPictureBox.Hide();
                this.nedozvoljenaVrijednostPictureBox.Show();
            }

            // The outline is drawn before the fill, so the background fill covers its top and left
            // edges.
            e.Graphics.DrawRectangle(this.pen, rectangle);
            e.Graphics.FillRectangle(backBrush, rectangle);

            // Example: value 30, capacity 100 and height 220 give vh = 66. The fill below then
            // starts at y = 220 − 66 + 36 = 190 and ends at the frame bottom, y = 256, so the bar
            // grows upward. A value above capacity makes vh larger than the height and starts the
            // fill above the frame.
            int vh = (int)(barValue / tankCapacity * barPictureBox.Height);

            barControlValueLabel.Text = barValue.ToString();
            // An OverflowException from drawing is swallowed, so that paint pass leaves out the
            // bar but still finishes.
            try
            {
                e.Graphics.FillRectangle(forBrush, 38, barPictureBox.Height - vh + 36, barPictureBox.Width, vh);
            }
            catch (OverflowException)
            {
            }
            barPictureBox.Hide();
            backBrush.Dispose();
            forBrush.Dispose();
        }
        #endregion


        #region Context menu item events

        /// <summary>
        /// Opens the dialog modally and disposes it once closed. It then enables Apply and Turn On
        /// whatever the dialog result was.
        /// </summary>
        private void oPCTagConfigToolStripMenuItem1_Click(object sender, EventArgs e)
        {
            this.opcConfig = new OPCConfig();
            this.opcConfig.ShowDialog();
            this.opcConfig.Dispose();
            
            this.applyOPCConfigToolStripMenuItem.Enabled = true;
            this.turnOnBarGraphToolStripMenuItem.Enabled = true;
        }
        private void applyOPCConfigToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Assigning through the property repaints the control. The Apply item stays disabled
            // until the dialog is opened again.
            this.OpcTagConfig = opcConfig.opcTagConfig;

            this.applyOPCConfigToolStripMenuItem.Enabled = false;
        }

        private void barControlConfigToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Same pattern as the OPC dialog: the instance stays in a field so the Apply handler
            // can read the chosen values.
            this.barControlConfig = new BarControlConfig();
            this.barControlConfig.ShowDialog();
            this.barControlConfig.Dispose();
            
            this.applyBarConfigToolStripMenuItem.Enabled = true;

        }

        private void applyBarConfigToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // The colours are read from the dialog's preview picture boxes rather than from
            // separate colour fields.
            this.BackColor1 = barControlConfig.backgroundColorPictureBox.BackColor;
            this.BarColor = barControlConfig.barColorPictureBox.BackColor;
            this.TankCapacity = barControlConfig.TempCapacity;
            this.MaxBarValue = barControlConfig.TempMaxBarValue;
            this.MinBarValue = barControlConfig.TempMinBarValue;
            // RefreshTime becomes the timer interval, which WinForms measures in milliseconds.
            this.StartStopBarControl.Interval = barControlConfig.RefreshTime;

            this.applyBarConfigToolStripMenuItem.Enabled = false;
        }
        private void turnOnBarGraphToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Turn On and Turn Off enable each other in turn, so only the action matching the
            // timer's state can be picked.
            this.refreshTimer.Start();
            this.turnOnBarGraphToolStripMenuItem.Enabled = false;
            this.turnOffBarGraphToolStripMenuItem.Enabled = true;
        }
  
        private void turnOffBarGraphToolStripMenuItem_Click(object sender, EventArgs e)
        {
            this.refreshTimer.Stop();
            this.turnOnBarGraphToolStripMenuItem.Enabled = true;
            this.turnOffBarGraphToolStripMenuItem.Enabled = false;
        }
        #endregion

        #region Timer event
        private void refreshTimer_Tick(object sender, EventArgs e)
        {

            // Reads the tag's "Value" parameter and converts it to a double. Setting BarValue
            // invalidates the control, so each tick redraws the bar at the new level.
            this.BarValue = Convert.ToDouble(opcSystemsComponent1.GetTag_Parameter_Value("Value", "Value",this.opcTagConfig.Tag, this.opcTagConfig.Group, this.opcTagConfig.Host));
        }
        #endregion
    }


    public class BarControlOPCEditor : UITypeEditor
    {
        public override UITypeEditorEditStyle GetEditStyle(
         ITypeDescriptorContext context)
        {
            // Modal makes the property grid show an ellipsis button that calls EditValue.
            return UITypeEditorEditStyle.Modal;
        }

        public override object EditValue(ITypeDescriptorContext context,
          IServiceProvider provider, object value)
        {
            if (context != null && provider != null)
            {
                IWindowsFormsEditorService svc = (IWindowsFormsEditorService)
                provider.GetService(typeof(IWindowsFormsEditorService));

                if (svc != null)
                {
                    // The dialog is preloaded with the current configuration, so the user edits it
                    // rather than starting from scratch.
                    OPCConfig bcf = new OPCConfig();
                    bcf.opcTagConfig = (OPCTagConfig)value;
                    
                    using (bcf)
                    if (svc.ShowDialog(bcf) == DialogResult.OK)
                    {
                        // Only an OK result returns the edited configuration; otherwise the base
                        // editor returns the value passed in.
                        return bcf.opcTagConfig;
                    }
                }
            }
            return base.EditValue(context, provider, value);
        }
    }
}
