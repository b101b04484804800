/*
 * A fixed modal dialog for a whole number of minutes from 0 to 240. The constructor builds the
 * controls and loads the starting value, and ShowDialog(ref) shows the dialog and writes the new
 * value back only when OK is chosen.
 */
using System.Windows.Forms;

namespace LibWFXDemo_VB
{
    /// <summary>Edits the scanner's power-saving (ECO) time in minutes.</summary>
    public class FormECO : Form
    {
        private NumericUpDown NUM_ECOTIME = new NumericUpDown();
        private Button BTN_OK = new Button();
        private Button BTN_CANCEL = new Button();

        public FormECO(uint nEcoTime)
        {
            Text = "ECO (minutes)";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterScreen;
            ClientSize = new System.Drawing.Size(250, 75);
            NUM_ECOTIME.Maximum = 240;
            // The value is capped at Maximum because NumericUpDown throws
            // ArgumentOutOfRangeException for a value outside its range; for example, 300 becomes
            // 240.
            NUM_ECOTIME.Value = System.Math.Min(nEcoTime, 240u);
            NUM_ECOTIME.SetBounds(10, 10, 230, 20);
            BTN_OK.Text = "OK";
            BTN_OK.DialogResult = DialogResult.OK;
            BTN_OK.SetBounds(80, 40, 75, 25);
            BTN_CANCEL.Text = "Cancel";
            BTN_CANCEL.DialogResult = DialogResult.Cancel;
            BTN_CANCEL.SetBounds(165, 40, 75, 25);
            Controls.AddRange(new Control[] { NUM_ECOTIME, BTN_OK, BTN_CANCEL });
            // Enter acts as OK and Esc as Cancel; each button's DialogResult closes the dialog
            // with that result.
            AcceptButton = BTN_OK;
            CancelButton = BTN_CANCEL;
        }

        /// <summary>Shows the dialog; on OK the time entered is put in nEcoTime.</summary>
        public DialogResult ShowDialog(ref uint nEcoTime)
        {
            DialogResult result = ShowDialog();
            // On Cancel or when the window is closed, nEcoTime keeps its old value.
            if (result == DialogResult.OK) nEcoTime = (uint)NUM_ECOTIME.Value;
            return result;
        }
    }
}
