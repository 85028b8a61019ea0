/*
 * Sample form that plays an audio file through an ActiveX player control. Play opens the chosen
 * file, sets the trackbar range to the media length, starts playback and enables a timer that
 * copies the playback position onto the slider and position label. Pause, resume, stop and slider
 * drags call the control directly, and the control's open, play, pause and stop events append
 * timestamped lines to the status box. The control is initialised when the form loads and released
 * when it closes.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MP3_Player_ActiveX_Sample
{
    public partial class frmMain
    {
        public frmMain() : base()
        {

            //This call is required by the Windows Form Designer.
            InitializeComponent();

            //Add any initialization after the InitializeComponent() call.
            if (_InstancePtr == null)
                _InstancePtr = this;

        }

        public static frmMain InstancePtr
        {
            get
            {
                if (_InstancePtr == null)
                {
                    _InstancePtr = new frmMain();
                }
                return _InstancePtr;
            }
        }
        protected static frmMain _InstancePtr = null;
        [STAThread()]
        static void Main()
        {
            Application.Run(new frmMain());
        }

        private void timer1_Tick(object sender, EventArgs e)
        {
            // Position and slider share the units of MediaLength; the label divides by 1000, so a
            // position of 65000 is shown as 65 seconds.
            sld.Value = axcPlayer1.MediaPosition();

            lblPos.Text = axcPlayer1.SecondsAsTimeString(axcPlayer1.MediaPosition() / 1000);
        }

        private void frmMain_Load(object sender, EventArgs e)
        {
            axcPlayer1.Init("Trial Mode.");
        }

        private void frmMain_FormClosed(object sender, FormClosedEventArgs e)
        {
            axcPlayer1.DeInit();
        }

        private void cmdPick_Click(object sender, EventArgs e)
        {
            OpenAudioFile();
        }
        private void OpenAudioFile()
        {
            if (OpenFileDialog1.ShowDialog() != DialogResult.OK)
                return;
            // A blank name leaves the previous path in the text box.
            if (Strings.Trim(OpenFileDialog1.FileName) != "")
            {
                txtAudioFile.Text = OpenFileDialog1.FileName;
            }

        }

        private void cmdPlay_Click(object sender, EventArgs e)
        {
            // An empty path opens the picker once; if it is cancelled, the path stays empty and
            // nothing plays.
            if (txtAudioFile.Text == "")
            {
                OpenAudioFile();
                if (txtAudioFile.Text == "")
                {
                    return;
                }
            }

            axcPlayer1.OpenMedia(txtAudioFile.Text);

            sld.Minimum = 0;
            // Slider values map one-to-one onto the positions passed to MediaSeek.
            sld.Maximum = axcPlayer1.MediaLength();

            lblTotal.Text = axcPlayer1.SecondsAsTimeString(axcPlayer1.MediaLength() / 1000);

            axcPlayer1.MediaPlay();

            timer1.Enabled = true;

        }

        private void cmdPause_Click(object sender, EventArgs e)
        {
            axcPlayer1.MediaPause();
        }

        private void cmdUnPause_Click(object sender, EventArgs e)
        {
            // Resuming calls MediaPlay without reopening, so playback continues from the paused
            // position.
            axcPlayer1.MediaPlay();
        }

        private void cmdStop_Click(object sender, EventArgs e)
        {
            // The timer stops first so a late tick cannot overwrite the slider reset below.
            timer1.Enabled = false;
            axcPlayer1.MediaStop();

            sld.Value = 0;
        }

        private void sld_Scroll(object sender, EventArgs e)
        {
            axcPlayer1.MediaSeek(sld.Value);

        }
        private string Now()
        {
            // "hh" gives a 12-hour clock with no AM/PM marker.
            return DateTime.Now.ToString("hh:mm:ss");
        }

        private void axcPlayer1_Error(object sender, AxMP3_Player_ActiveX.__cPlayer_ErrorEvent e)
        {

        }

        private void AxcPlayer1_OpenMediaEvent(object sender, AxMP3_Player_ActiveX.__cPlayer_OpenMediaEvent e)
        {
            // Each event appends one CRLF-terminated line, so the log only grows.
            txtStatus.Text = txtStatus.Text + Now() + ":Open Media:" + e.sMediaFile + "\r\n";
        }

        private void AxcPlayer1_StopPlay(object sender, EventArgs e)
        {
            txtStatus.Text = txtStatus.Text + Now() + ":Stop Play" + "\r\n";
        }

        private void AxcPlayer1_Pause(object sender, EventArgs e)
        {
            txtStatus.Text = txtStatus.Text + Now() + ":Pause" + "\r\n";
        }

        private void AxcPlayer1_Play(object sender, EventArgs e)
        {
            txtStatus.Text = txtStatus.Text + Now() + ":Play" + "\r\n";
        }
    }
}
