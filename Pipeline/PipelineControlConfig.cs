/*
 * Modal dialog for picking a pipe colour and a refresh interval; the caller reads
 * pipeColorPictureBox.BackColor and RefreshTime after it closes. OK stays disabled until a colour
 * has been chosen, and OK or Cancel set DialogResult, which closes the dialog.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Pipeline
{
    public partial class PipelineControlConfig : Form
    {
        public PipelineControlConfig()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Stored in this form's own timer Interval, so it reads the timer default of 100 ms until
        /// a value is accepted.
        /// </summary>
        public int RefreshTime
        {
            get { return refreshTimer.Interval; }
            protected set { refreshTimer.Interval = value; }
        }

        private void choosePipeColorButton1_Click(object sender, EventArgs e)
        {
            if (colorDialog1.ShowDialog() != DialogResult.OK)
                return;
            pipeColorPictureBox.BackColor = colorDialog1.Color;
            okButton.Enabled = true;
        }

        private void refreshTimeConfigurationButton_Click(object sender, EventArgs e)
        {
            try
            {
                // Non-numeric or overflowing text, or a number below 1 (rejected by
                // Timer.Interval), all land in the catch and fill the error labels; for example
                // "abc" or "0".
                RefreshTime = Int32.Parse(refreshTimeTextBox.Text);
            }
            catch (Exception)
            {
                this.problemLabel.Text = "Indicator of permitted value is not configured";
                this.causeOfProblemLabel.Text = "Refresh time value is not entered in a correct format";
            }
        }

        private void okButton_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.OK;
        }

        private void cancelButton_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
        }
    }
}
