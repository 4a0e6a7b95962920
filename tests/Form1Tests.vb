Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Threading
Imports System.Windows.Forms
Imports AxWMPLib
Imports MyCDPlayer
Imports Xunit

' Each test opens the real window over the stand-in drive, pointed at a disc of .wav files whose
' headers give each track's length in seconds (10 bytes a second, no sound data).
Public Class Form1Tests

    ''' <summary>
    ''' Writes one .wav file per entry of seconds, named 1.wav, 2.wav and so on, then builds and
    ''' shows the form over that folder. Each file declares 10 bytes a second, so 0.3 seconds gives
    ''' a data size of CInt(3) = 3 bytes, which Media turns back into 3 / 10 = 0.3 seconds.
    ''' </summary>
    Private Shared Function Open(ParamArray seconds As Double()) As Form1
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        For i As Integer = 0 To seconds.Length - 1
            Using w As New BinaryWriter(File.Create(Path.Combine(folder, i + 1 & ".wav")))
                ' Media starts reading at byte 12, so the RIFF size placeholder is never read.
                w.Write(Encoding.ASCII.GetBytes("RIFF----WAVEfmt "))
                ' The fmt chunk is 16 bytes. Media skips its first 8 bytes and takes the next
                ' Int32, 10, as the byte rate.
                w.Write(16) : w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(10) : w.Write(10)
                w.Write(CShort(1)) : w.Write(CShort(8))
                w.Write(Encoding.ASCII.GetBytes("data")) : w.Write(CInt(seconds(i) * 10))
            End Using
        Next
        ' AxWindowsMediaPlayer reads MYCDPLAYER_CD in its constructor, so the variable is set
        ' before the form is created. The variable is process-wide, and each call points it at a
        ' new random folder.
        Environment.SetEnvironmentVariable("MYCDPLAYER_CD", folder)
        Dim form As New Form1
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' Polls for up to five seconds and pumps messages between checks, so the 50 ms EndTimer and
    ''' other message-driven updates can run. On a timeout it returns silently and leaves the
    ''' failure to the assertion that follows.
    ''' </summary>
    Private Shared Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim until As DateTime = DateTime.Now.AddSeconds(5)
        Do Until condition() OrElse DateTime.Now > until
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    Private Shared Function Player(ByVal form As Form1) As AxWindowsMediaPlayer
        Return form.Controls("AxWindowsMediaPlayer1")
    End Function

    Private Shared Function List(ByVal form As Form1) As ListBox
        Return form.Controls("ListBox1")
    End Function

    Private Shared Sub Click(ByVal form As Form1, ByVal button As String)
        CType(form.Controls(button), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub StartListsTheTracksAndPlaysTrack1()
        Using form As Form1 = Open(60, 60, 60)
            ' Media names come from the file names without extension, so 1.wav shows as "1" in the
            ' status.
            Assert.Equal({"Track1", "Track2", "Track3"}, List(form).Items.Cast(Of String)())
            Assert.Equal(0, List(form).SelectedIndex)
            Assert.Equal("Playing: 1", Player(form).status)
        End Using
    End Sub

    <Fact>
    Public Sub SelectingATrackPlaysIt()
        Using form As Form1 = Open(60, 60, 60)
            List(form).SelectedIndex = 2
            Assert.Equal("Playing: 3", Player(form).status)
        End Using
    End Sub

    <Fact>
    Public Sub PlayPlaysAgainAfterStop()
        Using form As Form1 = Open(60, 60)
            Click(form, "PlayStop")
            Click(form, "Play")
            Assert.Equal("Playing: 1", Player(form).status)
        End Using
    End Sub

    <Fact>
    Public Sub PauseHoldsThePosition()
        Using form As Form1 = Open(60, 60)
            ' Lets the clock run so the held position is not zero.
            Thread.Sleep(200)
            ' pause resets the stopwatch without starting it, so currentPosition stays fixed at
            ' the value it had when paused and the two reads compare exactly.
            Click(form, "Pause")
            Dim held As Double = Player(form).Ctlcontrols.currentPosition
            Thread.Sleep(200)
            Assert.Equal("Paused: 1", Player(form).status)
            Assert.Equal(held, Player(form).Ctlcontrols.currentPosition)
        End Using
    End Sub

    <Fact>
    Public Sub StopStopsPlaying()
        Using form As Form1 = Open(60, 60)
            Thread.Sleep(200)
            Click(form, "PlayStop")
            Assert.Equal("Stopped: 1", Player(form).status)
            ' stop restarts from position 0 with the clock stopped.
            Assert.Equal(0, Player(form).Ctlcontrols.currentPosition)
        End Using
    End Sub

    <Fact>
    Public Sub NextPlaysTheNextTrackAndWrapsFromTheLastToTrack1()
        Using form As Form1 = Open(60, 60, 60)
            ' WmpControls.next does nothing past the last item, so the wrap back to index 0 is the
            ' form's own behaviour.
            Click(form, "NextPlay")
            Assert.Equal(1, List(form).SelectedIndex)
            Assert.Equal("Playing: 2", Player(form).status)
            Click(form, "NextPlay")
            Click(form, "NextPlay")
            Assert.Equal(0, List(form).SelectedIndex)
            Assert.Equal("Playing: 1", Player(form).status)
        End Using
    End Sub

    <Fact>
    Public Sub PreviousWrapsFromTrack1ToTheLastAndPlaysThePreviousTrack()
        Using form As Form1 = Open(60, 60, 60)
            Click(form, "Preview")
            Assert.Equal(2, List(form).SelectedIndex)
            Assert.Equal("Playing: 3", Player(form).status)
            Click(form, "Preview")
            Assert.Equal(1, List(form).SelectedIndex)
            Assert.Equal("Playing: 2", Player(form).status)
        End Using
    End Sub

    <Fact>
    Public Sub TimeLabelShowsMinutesAndSecondsAndTheBarFollows()
        Using form As Form1 = Open(200)
            Dim bar As HScrollBar = form.Controls("HScrollBar1")
            Click(form, "Pause")
            ' While paused, the elapsed time is 0, so startAt becomes exactly 125.5, which is 2
            ' minutes and 5.50 seconds.
            Player(form).Ctlcontrols.currentPosition = 125.5
            WaitFor(Function() form.Controls("Label1").Text = "02:05.50")
            Assert.Equal("02:05.50", form.Controls("Label1").Text)
            Assert.Equal(126, bar.Value)
            ' The largest value a user can scroll to is Maximum - LargeChange + 1, which must
            ' equal the 200-second track length.
            Assert.Equal(200, bar.Maximum - bar.LargeChange + 1)
        End Using
    End Sub

    <Fact>
    Public Sub ScrollingTheBarSeeks()
        Using form As Form1 = Open(200)
            Dim bar As HScrollBar = form.Controls("HScrollBar1")
            Click(form, "Pause")
            bar.Value = 90
            ' Setting Value does not raise Scroll, so the protected OnScroll is called through
            ' reflection to mimic the end of a drag.
            GetType(ScrollBar).GetMethod("OnScroll", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(
                bar, {New ScrollEventArgs(ScrollEventType.EndScroll, 90)})
            Assert.Equal(90, Player(form).Ctlcontrols.currentPosition)
        End Using
    End Sub

    <Fact>
    Public Sub AnEndedTrackIsFollowedByTheNextUntilTheLast()
        ' Each 3-byte track ends after about 0.3 s. EndTimer then raises state 8, and the form is
        ' expected to move to track 2.
        Using form As Form1 = Open(0.3, 0.3)
            WaitFor(Function() Player(form).status = "Media ended: 2")
            Assert.Equal(1, List(form).SelectedIndex)
            ' Sleep alone pumps no messages, so DoEvents afterwards lets any pending timer tick
            ' run. Past the last track, the status should stay at media ended.
            Thread.Sleep(200)
            Application.DoEvents()
            Assert.Equal("Media ended: 2", Player(form).status)
        End Using
    End Sub

    <Fact>
    Public Sub TitleShowsThePlayersStatus()
        Using form As Form1 = Open(60)
            ' The title follows the StatusChange event that ChangeState raises on every state
            ' change.
            Assert.Equal("Playing: 1", form.Text)
            Click(form, "Pause")
            Assert.Equal("Paused: 1", form.Text)
        End Using
    End Sub

End Class
