using Microsoft.VisualBasic.CompilerServices;

namespace MP3_Player_ActiveX_Sample
{
    partial class frmMain : System.Windows.Forms.Form
    {
        //Form overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        //Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;

        //NOTE: The following procedure is required by the Windows Form Designer
        //It can be modified using the Windows Form Designer.  
        //Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(frmMain));
            this.axcPlayer1 = new AxMP3_Player_ActiveX.AxcPlayer();
            this.Label3 = new System.Windows.Forms.Label();
            this.txtStatus = new System.Windows.Forms.TextBox();
            this.cmdStop = new System.Windows.Forms.Button();
            this.OpenFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.cmdUnPause = new System.Windows.Forms.Button();
            this.cmdPause = new System.Windows.Forms.Button();
            this.cmdPlay = new System.Windows.Forms.Button();
            this.lblTotal = new System.Windows.Forms.Label();
            this.lblPos = new System.Windows.Forms.Label();
            this.sld = new System.Windows.Forms.TrackBar();
            this.cmdPick = new System.Windows.Forms.Button();
            this.Label2 = new System.Windows.Forms.Label();
            this.Label1 = new System.Windows.Forms.Label();
            this.txtAudioFile = new System.Windows.Forms.TextBox();
            this.timer1 = new System.Windows.Forms.Timer(this.components);
            ((System.ComponentModel.ISupportInitialize)this.sld).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.axcPlayer1).BeginInit();
            this.SuspendLayout();
            //
            //axcPlayer1
            //
            this.axcPlayer1.Enabled = true;
            this.axcPlayer1.Location = new System.Drawing.Point(328, 72);
            this.axcPlayer1.Name = "axcPlayer1";
            this.axcPlayer1.OcxState = (System.Windows.Forms.AxHost.State)resources.GetObject("axcPlayer1.OcxState");
            this.axcPlayer1.Size = new System.Drawing.Size(34, 34);
            this.axcPlayer1.TabIndex = 32;
            this.axcPlayer1.Error += new AxMP3_Player_ActiveX.__cPlayer_ErrorEventHandler(this.axcPlayer1_Error);
            this.axcPlayer1.OpenMediaEvent += new AxMP3_Player_ActiveX.__cPlayer_OpenMediaEventHandler(this.AxcPlayer1_OpenMediaEvent);
            this.axcPlayer1.Play += new System.EventHandler(this.AxcPlayer1_Play);
            this.axcPlayer1.Pause += new System.EventHandler(this.AxcPlayer1_Pause);
            this.axcPlayer1.StopPlay += new System.EventHandler(this.AxcPlayer1_StopPlay);
            //
            //Label3
            //
            this.Label3.Location = new System.Drawing.Point(24, 272);
            this.Label3.Name = "Label3";
            this.Label3.Size = new System.Drawing.Size(72, 16);
            this.Label3.TabIndex = 31;
            this.Label3.Text = "Status:";
            //
            //txtStatus
            //
            this.txtStatus.Location = new System.Drawing.Point(24, 288);
            this.txtStatus.Multiline = true;
            this.txtStatus.Name = "txtStatus";
            this.txtStatus.Size = new System.Drawing.Size(440, 96);
            this.txtStatus.TabIndex = 30;
            this.txtStatus.Text = "";
            //
            //cmdStop
            //
            this.cmdStop.Location = new System.Drawing.Point(360, 232);
            this.cmdStop.Name = "cmdStop";
            this.cmdStop.Size = new System.Drawing.Size(104, 24);
            this.cmdStop.TabIndex = 29;
            this.cmdStop.Text = "Stop";
            this.cmdStop.Click += new System.EventHandler(this.cmdStop_Click);
            //
            //cmdUnPause
            //
            this.cmdUnPause.Location = new System.Drawing.Point(248, 232);
            this.cmdUnPause.Name = "cmdUnPause";
            this.cmdUnPause.Size = new System.Drawing.Size(104, 24);
            this.cmdUnPause.TabIndex = 28;
            this.cmdUnPause.Text = "Un Pause";
            this.cmdUnPause.Click += new System.EventHandler(this.cmdUnPause_Click);
            //
            //cmdPause
            //
            this.cmdPause.Location = new System.Drawing.Point(136, 232);
            this.cmdPause.Name = "cmdPause";
            this.cmdPause.Size = new System.Drawing.Size(104, 24);
            this.cmdPause.TabIndex = 27;
            this.cmdPause.Text = "Pause";
            this.cmdPause.Click += new System.EventHandler(this.cmdPause_Click);
            //
            //cmdPlay
            //
            this.cmdPlay.Location = new System.Drawing.Point(24, 232);
            this.cmdPlay.Name = "cmdPlay";
            this.cmdPlay.Size = new System.Drawing.Size(104, 24);
            this.cmdPlay.TabIndex = 26;
            this.cmdPlay.Text = "Play";
            this.cmdPlay.Click += new System.EventHandler(this.cmdPlay_Click);
            //
            //lblTotal
            //
            this.lblTotal.Location = new System.Drawing.Point(80, 208);
            this.lblTotal.Name = "lblTotal";
            this.lblTotal.Size = new System.Drawing.Size(48, 16);
            this.lblTotal.TabIndex = 25;
            this.lblTotal.Text = "00:00:00";
            //
            //lblPos
            //
            this.lblPos.Location = new System.Drawing.Point(24, 208);
            this.lblPos.Name = "lblPos";
            this.lblPos.Size = new System.Drawing.Size(48, 16);
            this.lblPos.TabIndex = 24;
            this.lblPos.Text = "00:00:00";
            //
            //sld
            //
            this.sld.Location = new System.Drawing.Point(16, 152);
            this.sld.Name = "sld";
            this.sld.Size = new System.Drawing.Size(448, 45);
            this.sld.TabIndex = 23;
            this.sld.Scroll += new System.EventHandler(this.sld_Scroll);
            //
            //cmdPick
            //
            this.cmdPick.Location = new System.Drawing.Point(424, 88);
            this.cmdPick.Name = "cmdPick";
            this.cmdPick.Size = new System.Drawing.Size(40, 16);
            this.cmdPick.TabIndex = 22;
            this.cmdPick.Text = "...";
            this.cmdPick.Click += new System.EventHandler(this.cmdPick_Click);
            //
            //Label2
            //
            this.Label2.Location = new System.Drawing.Point(16, 88);
            this.Label2.Name = "Label2";
            this.Label2.Size = new System.Drawing.Size(72, 16);
            this.Label2.TabIndex = 21;
            this.Label2.Text = "Audio File:";
            //
            //Label1
            //
            this.Label1.Location = new System.Drawing.Point(16, 16);
            this.Label1.Name = "Label1";
            this.Label1.Size = new System.Drawing.Size(448, 48);
            this.Label1.TabIndex = 20;
            this.Label1.Text = "ActiveX control for software developers to play MP3 , WMA, WAV, VOX, ACM and man" +
        "y more audio file, fast and easy.";
            //
            //txtAudioFile
            //
            this.txtAudioFile.Location = new System.Drawing.Point(16, 104);
            this.txtAudioFile.Name = "txtAudioFile";
            this.txtAudioFile.Size = new System.Drawing.Size(448, 20);
            this.txtAudioFile.TabIndex = 19;
            this.txtAudioFile.Text = "";
            //
            //timer1
            //
            this.timer1.Tick += new System.EventHandler(this.timer1_Tick);
            //
            //frmMain
            //
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.BackColor = System.Drawing.SystemColors.Control;
            this.ClientSize = new System.Drawing.Size(490, 408);
            this.Controls.Add(this.axcPlayer1);
            this.Controls.Add(this.txtStatus);
            this.Controls.Add(this.cmdStop);
            this.Controls.Add(this.cmdUnPause);
            this.Controls.Add(this.cmdPause);
            this.Controls.Add(this.cmdPlay);
            this.Controls.Add(this.lblTotal);
            this.Controls.Add(this.lblPos);
            this.Controls.Add(this.sld);
            this.Controls.Add(this.cmdPick);
            this.Controls.Add(this.Label2);
            this.Controls.Add(this.Label1);
            this.Controls.Add(this.txtAudioFile);
            this.Controls.Add(this.Label3);
            this.ForeColor = System.Drawing.SystemColors.ControlText;
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmMain";
            this.Text = "MP3 Player ActiveX Sample";
            this.Load += new System.EventHandler(this.frmMain_Load);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmMain_FormClosed);
            ((System.ComponentModel.ISupportInitialize)this.sld).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.axcPlayer1).EndInit();
            this.ResumeLayout(false);
        }
        private AxMP3_Player_ActiveX.AxcPlayer axcPlayer1;
        internal System.Windows.Forms.Label Label3;
        internal System.Windows.Forms.TextBox txtStatus;
        internal System.Windows.Forms.Button cmdStop;
        internal System.Windows.Forms.OpenFileDialog OpenFileDialog1;
        internal System.Windows.Forms.Button cmdUnPause;
        internal System.Windows.Forms.Button cmdPause;
        internal System.Windows.Forms.Button cmdPlay;
        internal System.Windows.Forms.Label lblTotal;
        internal System.Windows.Forms.Label lblPos;
        internal System.Windows.Forms.TrackBar sld;
        internal System.Windows.Forms.Button cmdPick;
        internal System.Windows.Forms.Label Label2;
        internal System.Windows.Forms.Label Label1;
        internal System.Windows.Forms.TextBox txtAudioFile;
        private System.Windows.Forms.Timer timer1;
    }
}
