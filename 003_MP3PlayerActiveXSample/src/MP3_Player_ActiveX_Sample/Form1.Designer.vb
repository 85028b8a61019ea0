Namespace MP3_PLAYER_ACTIVEX_SAMPLE
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents txtAudioFile As System.Windows.Forms.TextBox
    Friend WithEvents AxcPlayer1 As AxMP3_Player_ActiveX.AxcPlayer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents sld As System.Windows.Forms.TrackBar
    Friend WithEvents cmdPick As System.Windows.Forms.Button
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblPos As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdPlay As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdPause As System.Windows.Forms.Button
    Friend WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents cmdStop As System.Windows.Forms.Button
    Friend WithEvents cmdUnPause As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.txtAudioFile = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdPick = New System.Windows.Forms.Button
        Me.sld = New System.Windows.Forms.TrackBar
        Me.lblTotal = New System.Windows.Forms.Label
        Me.lblPos = New System.Windows.Forms.Label
        Me.cmdPlay = New System.Windows.Forms.Button
        Me.cmdPause = New System.Windows.Forms.Button
        Me.cmdUnPause = New System.Windows.Forms.Button
        Me.cmdStop = New System.Windows.Forms.Button
        Me.txtStatus = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.AxcPlayer1 = New AxMP3_Player_ActiveX.AxcPlayer
        CType(Me.sld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxcPlayer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtAudioFile
        '
        Me.txtAudioFile.Location = New System.Drawing.Point(16, 104)
        Me.txtAudioFile.Name = "txtAudioFile"
        Me.txtAudioFile.Size = New System.Drawing.Size(448, 20)
        Me.txtAudioFile.TabIndex = 0
        Me.txtAudioFile.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(448, 48)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "ActiveX control for software developers to play MP3 , WMA, WAV, VOX, ACM and many " & _
        "more audio file, fast and easy."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Audio File:"
        '
        'cmdPick
        '
        Me.cmdPick.Location = New System.Drawing.Point(424, 88)
        Me.cmdPick.Name = "cmdPick"
        Me.cmdPick.Size = New System.Drawing.Size(40, 16)
        Me.cmdPick.TabIndex = 4
        Me.cmdPick.Text = "..."
        '
        'sld
        '
        Me.sld.Location = New System.Drawing.Point(16, 152)
        Me.sld.Name = "sld"
        Me.sld.Size = New System.Drawing.Size(448, 45)
        Me.sld.TabIndex = 5
        '
        'lblTotal
        '
        Me.lblTotal.Location = New System.Drawing.Point(80, 208)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(48, 16)
        Me.lblTotal.TabIndex = 12
        Me.lblTotal.Text = "00:00:00"
        '
        'lblPos
        '
        Me.lblPos.Location = New System.Drawing.Point(24, 208)
        Me.lblPos.Name = "lblPos"
        Me.lblPos.Size = New System.Drawing.Size(48, 16)
        Me.lblPos.TabIndex = 11
        Me.lblPos.Text = "00:00:00"
        '
        'cmdPlay
        '
        Me.cmdPlay.Location = New System.Drawing.Point(24, 232)
        Me.cmdPlay.Name = "cmdPlay"
        Me.cmdPlay.Size = New System.Drawing.Size(104, 24)
        Me.cmdPlay.TabIndex = 13
        Me.cmdPlay.Text = "Play"
        '
        'cmdPause
        '
        Me.cmdPause.Location = New System.Drawing.Point(136, 232)
        Me.cmdPause.Name = "cmdPause"
        Me.cmdPause.Size = New System.Drawing.Size(104, 24)
        Me.cmdPause.TabIndex = 14
        Me.cmdPause.Text = "Pause"
        '
        'cmdUnPause
        '
        Me.cmdUnPause.Location = New System.Drawing.Point(248, 232)
        Me.cmdUnPause.Name = "cmdUnPause"
        Me.cmdUnPause.Size = New System.Drawing.Size(104, 24)
        Me.cmdUnPause.TabIndex = 15
        Me.cmdUnPause.Text = "Un Pause"
        '
        'cmdStop
        '
        Me.cmdStop.Location = New System.Drawing.Point(360, 232)
        Me.cmdStop.Name = "cmdStop"
        Me.cmdStop.Size = New System.Drawing.Size(104, 24)
        Me.cmdStop.TabIndex = 16
        Me.cmdStop.Text = "Stop"
        '
        'txtStatus
        '
        Me.txtStatus.Location = New System.Drawing.Point(24, 288)
        Me.txtStatus.Multiline = True
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(440, 96)
        Me.txtStatus.TabIndex = 17
        Me.txtStatus.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(24, 272)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 16)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Status:"
        '
        'Timer1
        '
        Me.Timer1.Interval = 200
        '
        'AxcPlayer1
        '
        Me.AxcPlayer1.Enabled = True
        Me.AxcPlayer1.Location = New System.Drawing.Point(344, 56)
        Me.AxcPlayer1.Name = "AxcPlayer1"
        Me.AxcPlayer1.OcxState = CType(resources.GetObject("AxcPlayer1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxcPlayer1.Size = New System.Drawing.Size(34, 34)
        Me.AxcPlayer1.TabIndex = 19
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(480, 398)
        Me.Controls.Add(Me.AxcPlayer1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.cmdStop)
        Me.Controls.Add(Me.cmdUnPause)
        Me.Controls.Add(Me.cmdPause)
        Me.Controls.Add(Me.cmdPlay)
        Me.Controls.Add(Me.lblTotal)
        Me.Controls.Add(Me.lblPos)
        Me.Controls.Add(Me.sld)
        Me.Controls.Add(Me.cmdPick)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtAudioFile)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.Text = "MP3 Player ActiveX Sample 1.0"
        CType(Me.sld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxcPlayer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
