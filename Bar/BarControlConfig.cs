/*
 * Lets the user pick a background color and a bar color, and type a tank capacity, max and min bar
 * values and a refresh time, then hands them back through the public picture boxes and properties
 * once the dialog closes with OK. Each field has its own OK button whose handler parses the text.
 * A good number replaces the held value, clears the error labels and enables the dialog's OK
 * button, which starts disabled. A bad one keeps the old value and fills the problem and cause
 * labels. The refresh time lives in the timer's Interval rather than in a field.
 */
using System;
using System.Windows.Forms;

namespace Bar
{
    public partial class BarControlConfig : Form
    {
        /// <summary>
        /// These hold the last accepted values and stay 0 until the matching OK button parses a
        /// number; nothing here writes them back into the text boxes.
        /// </summary>
        double tempCapacity;
        double tempMaxBarValue;
        double tempMinBarValue;

        public BarControlConfig()
        {
            InitializeComponent();
        }

        public double TempCapacity
        {
            get { return tempCapacity; }
            protected set { tempCapacity = value; }
        }

        public double TempMaxBarValue
        {
            get { return tempMaxBarValue; }
            protected set { tempMaxBarValue = value; }
        }

        public double TempMinBarValue
        {
            get { return tempMinBarValue; }
            protected set { tempMinBarValue = value; }
        }

        /// <summary>
        /// This is kept in the Windows Forms timer's Interval, so callers read the timer's default
        /// of 100 ms until a value is accepted; the timer is never started here.
        /// </summary>
        public int RefreshTime
        {
            get { return refreshTimer.Interval; }
            protected set { refreshTimer.Interval = value; }
        }

        private void chooseBackgroundColorButton_Click(object sender, EventArgs e)
        {
            // Cancelling the color dialog leaves the picture box and the OK button as they were.
            if (colorDialog1.ShowDialog() != DialogResult.OK)
                return;
            backgroundColorPictureBox.BackColor = colorDialog1.Color;
            okButton.Enabled = true;
        }

        private void chooseBarColorButton_Click(object sender, EventArgs e)
        {
            if (colorDialog1.ShowDialog() != DialogResult.OK)
                return;
            barColorPictureBox.BackColor = colorDialog1.Color;
            okButton.Enabled = true;
        }

        private void setCapacityButton_Click(object sender, EventArgs e)
        {
            TempCapacity = ReadValue(capacityTextBox, "Tank capacity", TempCapacity);
        }

        private void setMaxBarValueButton_Click(object sender, EventArgs e)
        {
            TempMaxBarValue = ReadValue(maxBarValueTextBox, "Max bar value", TempMaxBarValue);
        }

        private void setMinBarValueButton_Click(object sender, EventArgs e)
        {
            TempMinBarValue = ReadValue(minBarValueTextBox, "Min bar value", TempMinBarValue);
        }

        // Returns the number typed into the text box, or the old value with the error labels filled
        private double ReadValue(TextBox textBox, string valueName, double oldValue)
        {
            try
            {
                double value = Convert.ToDouble(textBox.Text);
                okButton.Enabled = true;
                RemoveErrorDescriptionText();
                return value;
            }
            catch (Exception)
            {
                problemLabel.Text = valueName + " is not configured";
                causeOfProblemLabel.Text = valueName + " is not entered in a correct format";
                return oldValue;
            }
        }

        private void refreshTimeConfigurationButton_Click(object sender, EventArgs e)
        {
            try
            {
                // Every exception lands in the catch below, including the timer's own for 0 or a
                // negative interval, so "0" also shows the format message.
                RefreshTime = Int32.Parse(refreshTimeTextBox.Text);
            }
            catch (Exception)
            {
                problemLabel.Text = "Refresh time is not configured";
                causeOfProblemLabel.Text = "Refresh time value is not entered in a correct format";
            }
        }

        private void RemoveErrorDescriptionText()
        {
            problemLabel.Text = "";
            causeOfProblemLabel.Text = "";
        }

        private void okButton_Click(object sender, EventArgs e)
        {
            // On a form shown with ShowDialog, setting DialogResult closes the form and returns
            // that result to the caller.
            DialogResult = DialogResult.OK;
        }

        private void cancelButton_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
        }
    }
}
