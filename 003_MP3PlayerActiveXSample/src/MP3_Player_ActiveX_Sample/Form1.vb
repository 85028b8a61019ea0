' Puts a Windows Forms front end on an ActiveX audio player. The user picks a file, opens and
' plays it, and a timer keeps a slider and a position label in step with playback. The player is
' initialised on load and released on close, so every other player call falls between those two.
' The slider is scaled from MediaLength, and the timer pauses while the slider is dragged. Player
' events add timestamped lines to the status box.
Namespace MP3_PLAYER_ACTIVEX_SAMPLE
Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub cmdPick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPick.Click
        Call OpenAudioFile()
    End Sub

    Private Sub OpenAudioFile()
        ' If the dialog is cancelled or the name is blank, the text box keeps its previous path.
        If OpenFileDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        If Trim(OpenFileDialog1.FileName) <> "" Then
            txtAudioFile.Text = OpenFileDialog1.FileName
        Else
            Exit Sub
        End If
    End Sub
    ' the initin code
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' "Trial Mode." is passed to the player's Init as it stands.
        AxcPlayer1.Init("Trial Mode.")
    End Sub
    'the deinit code
    Private Sub Form1_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        AxcPlayer1.DeInit()
    End Sub
    ' other funcitons
    Private Sub cmdPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPlay.Click
        ' With no file chosen, the dialog is offered once, and if it is still empty nothing is
        ' opened.
        If txtAudioFile.Text = "" Then
            Call OpenAudioFile()
            If txtAudioFile.Text = "" Then
                Exit Sub
            End If
        End If
        AxcPlayer1.OpenMedia(txtAudioFile.Text)
        sld.Minimum = 0
        ' Length and position are treated as milliseconds, so a length of 215400 gives CInt(215.4)
        ' = 215 seconds for the total label.
        sld.Maximum = AxcPlayer1.MediaLength()
        lblTotal.Text = AxcPlayer1.SecondsAsTimeString(CInt(AxcPlayer1.MediaLength() / 1000))
        AxcPlayer1.MediaPlay()
        Timer1.Enabled = True
    End Sub

    Private Sub cmdPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPause.Click
        AxcPlayer1.MediaPause()
    End Sub

    Private Sub cmdUnPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUnPause.Click
        AxcPlayer1.MediaPlay()
    End Sub

    Private Sub cmdStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStop.Click
        ' The timer stops first so that a late tick cannot move the slider away from zero after
        ' the reset.
        Timer1.Enabled = False
        AxcPlayer1.MediaStop()
        sld.Value = 0
    End Sub

    Private Sub sld_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles sld.Scroll
        ' The slider value is passed straight to MediaSeek because its range was set from
        ' MediaLength.
        AxcPlayer1.MediaSeek(sld.Value)
    End Sub
    Private Sub sld_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sld.MouseDown
        ' Stopping the timer while the slider is held keeps ticks from pulling the thumb back
        ' during a drag.
        Timer1.Enabled = False
    End Sub

    Private Sub sld_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sld.MouseUp
        Timer1.Enabled = True
    End Sub

    Private Sub AxcPlayer1_OpenMediaEvent(ByVal sender As Object, ByVal e As AxMP3_Player_ActiveX.__cPlayer_OpenMediaEvent) Handles AxcPlayer1.OpenMediaEvent
        ' Each player event appends the current date and time with a label, so the log grows for
        ' as long as the form is open.
        txtStatus.Text = txtStatus.Text & Now & ":Open Media:" & e.sMediaFile & vbCrLf
    End Sub

    Private Sub AxcPlayer1_Pause(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxcPlayer1.Pause
        txtStatus.Text = txtStatus.Text & Now & ":Pause" & vbCrLf
    End Sub

    Private Sub AxcPlayer1_Play(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxcPlayer1.Play
        txtStatus.Text = txtStatus.Text & Now & ":Play" & vbCrLf
    End Sub

    Private Sub AxcPlayer1_StopPlay(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxcPlayer1.StopPlay
        txtStatus.Text = txtStatus.Text & Now & ":Stop Play" & vbCrLf
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The slider and label are read from the player every tick, so they also follow seeks and
        ' pauses.
        sld.Value = AxcPlayer1.MediaPosition()
        lblPos.Text = AxcPlayer1.SecondsAsTimeString(CInt(AxcPlayer1.MediaPosition() / 1000))
    End Sub
End Class
End Namespace
