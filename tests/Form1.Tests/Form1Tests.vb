<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test runs on a new instance, which xUnit disposes afterwards. The constructor shows a new
''' form, and Dispose closes it and deletes that instance's temporary WAV file. The assembly
''' attribute makes the tests run one at a time.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly form As New MP3_PLAYER_ACTIVEX_SAMPLE.Form1()

    ''' <summary>
    ''' The file lasts 3 seconds, so the tests expect sld.Maximum of 3000 and a total of "00:00:03".
    ''' </summary>
    Private ReadOnly wav As String = WriteWav(3)

    Public Sub New()
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' CloseDeInitsThePlayer has already closed its form, so this guard skips a second Close.
        If Not form.IsDisposed Then form.Close()
        File.Delete(wav)
    End Sub

    ' A silent 8 kHz, 8-bit mono WAV file of the given length.
    Private Shared Function WriteWav(ByVal seconds As Integer) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".wav")
        ' 8000 samples per second, one byte each, on one channel; 3 seconds gives 24000 data
        ' bytes.
        Dim bytes As Integer = 8000 * seconds
        Using w As New BinaryWriter(File.Create(path))
            w.Write(Text.Encoding.ASCII.GetBytes("RIFF"))
            ' The RIFF size counts the 36 header bytes after this field plus the data: 24036 for 3
            ' seconds.
            w.Write(36 + bytes)
            w.Write(Text.Encoding.ASCII.GetBytes("WAVEfmt "))
            ' A 16-byte fmt chunk: PCM (1), 1 channel, 8000 Hz, 8000 bytes/s, block align 1, 8
            ' bits per sample.
            w.Write(16)
            w.Write(CShort(1))
            w.Write(CShort(1))
            w.Write(8000)
            w.Write(8000)
            w.Write(CShort(1))
            w.Write(CShort(8))
            w.Write(Text.Encoding.ASCII.GetBytes("data"))
            w.Write(bytes)
            w.Write(New Byte(bytes - 1) {})
        End Using
        Return path
    End Function

    ' Runs the message loop, so the timer ticks, until the condition holds or 4 s pass.
    Private Shared Sub Pump(ByVal done As Func(Of Boolean))
        Dim clock As Stopwatch = Stopwatch.StartNew()
        Do Until done()
            ' When 4000 ms pass without the condition, this assertion fails the test.
            Assert.True(clock.ElapsedMilliseconds < 4000, "timed out")
            ' DoEvents lets Timer1's Tick run on this thread, and Sleep keeps the wait from
            ' spinning.
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Private Shared Sub Pump(ByVal milliseconds As Integer)
        Dim clock As Stopwatch = Stopwatch.StartNew()
        ' The wait must be under 4000 ms, or the timeout assertion fires.
        Pump(Function() clock.ElapsedMilliseconds >= milliseconds)
    End Sub

    ' Calls a protected On... method of the slider, as the user's mouse or move would.
    Private Sub Raise(ByVal name As String, ByVal e As EventArgs)
        ' Reflection is needed because TrackBar's On... methods are protected. Invoking one on
        ' form.sld raises the slider's event, so the form's own handlers run.
        GetType(TrackBar).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.sld, New Object() {e})
    End Sub

    Private Sub Play(ByVal path As String)
        form.txtAudioFile.Text = path
        ' PerformClick runs the button's Click handler synchronously, before the asserts.
        form.cmdPlay.PerformClick()
    End Sub

    <Fact>
    Public Sub StartInitialisesThePlayer()
        Dim errors As Integer = 0
        AddHandler form.AxcPlayer1.Error, Sub(s, e) errors += 1
        ' Any call on an uninitialised player would show up as an Error event.
        form.AxcPlayer1.MediaPosition()
        Assert.Equal(0, errors)
    End Sub

    <Fact>
    Public Sub PlayOpensTheFileSetsTheSliderAndTotalAndStartsTheTimer()
        Play(wav)
        Assert.Contains(":Open Media:" & wav & vbCrLf, form.txtStatus.Text)
        Assert.EndsWith(":Play" & vbCrLf, form.txtStatus.Text)
        Assert.Equal(3000, form.sld.Maximum)
        Assert.Equal("00:00:03", form.lblTotal.Text)
        Assert.True(form.Timer1.Enabled)
    End Sub

    <Fact>
    Public Sub TimerFollowsThePosition()
        Play(wav)
        Pump(Function() form.lblPos.Text = "00:00:01")
        ' The wide range allows for lag between the timer and the label.
        Assert.InRange(form.sld.Value, 500, 2000)
    End Sub

    <Fact>
    Public Sub PauseHoldsThePositionAndUnPauseMovesOnFromIt()
        Play(wav)
        Pump(Function() form.sld.Value >= 1000)
        form.cmdPause.PerformClick()
        Assert.EndsWith(":Pause" & vbCrLf, form.txtStatus.Text)
        ' The first wait lets any pending tick settle. The second checks that the value then stays
        ' put.
        Pump(300)
        Dim held As Integer = form.sld.Value
        Pump(400)
        Assert.Equal(held, form.sld.Value)
        form.cmdUnPause.PerformClick()
        Assert.EndsWith(":Play" & vbCrLf, form.txtStatus.Text)
        Pump(300)
        ' After 300 ms of play, the slider must have moved forward, but by no more than 800.
        Assert.InRange(form.sld.Value, held + 1, held + 800)
    End Sub

    <Fact>
    Public Sub StopStopsTheTimerAndResetsTheSlider()
        Play(wav)
        Pump(Function() form.sld.Value > 0)
        form.cmdStop.PerformClick()
        Assert.EndsWith(":Stop Play" & vbCrLf, form.txtStatus.Text)
        Assert.False(form.Timer1.Enabled)
        Assert.Equal(0, form.sld.Value)
        Assert.Equal(0, form.AxcPlayer1.MediaPosition())
    End Sub

    <Fact>
    Public Sub MovingTheSliderSeeksThePlayerAndHoldsTheTimerWhileTheButtonIsDown()
        Play(wav)
        ' Pressing the button stops the timer, so ticks can't overwrite the value being dragged.
        Raise("OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.False(form.Timer1.Enabled)
        form.sld.Value = 2000
        Raise("OnScroll", EventArgs.Empty)
        Assert.InRange(form.AxcPlayer1.MediaPosition(), 2000, 2500)
        Raise("OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.True(form.Timer1.Enabled)
    End Sub

    <Fact>
    Public Sub CloseDeInitsThePlayer()
        Play(wav)
        form.Close()
        Assert.Equal(0, form.AxcPlayer1.MediaLength())
    End Sub

    <Fact>
    Public Sub AFileThatCannotBeOpenedReportsErrorAndTheWindowStaysUsable()
        Dim message As String = Nothing
        ' Only the first error message is kept.
        AddHandler form.AxcPlayer1.Error, Sub(s, e) If message Is Nothing Then message = e.sErrMessage
        Play(wav & ".missing")
        Assert.Contains(wav & ".missing", message)
        Pump(300)
        ' Opening a good file after the failure shows that the form still works.
        Play(wav)
        Assert.Equal("00:00:03", form.lblTotal.Text)
        Assert.EndsWith(":Play" & vbCrLf, form.txtStatus.Text)
    End Sub
End Class
