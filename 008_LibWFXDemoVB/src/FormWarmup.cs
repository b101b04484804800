/*
 * A small fixed dialog with one progress bar; the caller moves the bar through
 * SetWarmupProgressPos.
 */
using System.Windows.Forms;

namespace LibWFXDemo_VB
{
    /// <summary>Shows the scanner's warm-up progress (0-100).</summary>
    public class FormWarmup : Form
    {
        private ProgressBar PROGRESS_WARMUP = new ProgressBar();

        public FormWarmup()
        {
            Text = "Warm up";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterScreen;
            ClientSize = new System.Drawing.Size(300, 40);
            PROGRESS_WARMUP.SetBounds(10, 10, 280, 20);
            Controls.Add(PROGRESS_WARMUP);
        }

        public void SetWarmupProgressPos(int nPos)
        {
            // Out-of-range positions are clamped to the bar's default range of 0 to 100, so 120
            // shows as 100 and -5 as 0.
            PROGRESS_WARMUP.Value = System.Math.Max(0, System.Math.Min(100, nPos));
        }
    }
}
