' Stand-in for the Windows Media Player ActiveX control (AxWMPLib) and the first CD-ROM drive,
' which need COM, Windows and a drive that this machine lacks. It makes no sound: while playing,
' the position runs with the clock. The disc is the folder that the environment variable
' MYCDPLAYER_CD names, one track per .wav file in name order; unset, there is no drive, and an
' empty folder is a drive with no disc.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Forms

Public Class AxWindowsMediaPlayer
    Inherits Control
    Implements ISupportInitialize

    Public Event PlayStateChange(ByVal sender As Object, ByVal e As _WMPOCXEvents_PlayStateChangeEvent)
    Public Event StatusChange(ByVal sender As Object, ByVal e As EventArgs)

    Private Shared ReadOnly StateNames As New Dictionary(Of Integer, String) From {
        {1, "Stopped"}, {2, "Paused"}, {3, "Playing"}, {8, "Media ended"}}

    Public Property OcxState As AxHost.State
    Public ReadOnly cdromCollection As New List(Of Cdrom)
    Public ReadOnly Ctlcontrols As WmpControls
    Public currentMedia As Media
    Friend playlist As List(Of Media)
    Private state As Integer

    Public Sub New()
        Ctlcontrols = New WmpControls(Me)
        Dim folder As String = Environment.GetEnvironmentVariable("MYCDPLAYER_CD")
        If folder Is Nothing Then Return
        Dim drive As New Cdrom
        Dim files As String() = Directory.GetFiles(folder, "*.wav")
        Array.Sort(files, StringComparer.Ordinal)
        For Each fileName As String In files
            drive.Playlist.Add(New Media(fileName))
        Next
        cdromCollection.Add(drive)
    End Sub

    ' Setting a playlist makes its first item current.
    Public WriteOnly Property currentPlaylist As List(Of Media)
        Set(ByVal value As List(Of Media))
            playlist = value
            currentMedia = value(0)
        End Set
    End Property

    Public ReadOnly Property status As String
        Get
            Return StateNames(state) & ": " & currentMedia.name
        End Get
    End Property

    ' newState: 1 stopped, 2 paused, 3 playing, 8 media ended.
    Friend Sub ChangeState(ByVal newState As Integer)
        state = newState
        RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent(newState))
        RaiseEvent StatusChange(Me, EventArgs.Empty)
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
End Class

Public Class WmpControls
    Private ReadOnly player As AxWindowsMediaPlayer
    Private ReadOnly clock As New Stopwatch
    Private startAt As Double
    Private WithEvents EndTimer As New Timer With {.Interval = 50, .Enabled = True}

    Friend Sub New(ByVal player As AxWindowsMediaPlayer)
        Me.player = player
    End Sub

    ' Seconds into the current item (0 with none); the clock runs only while playing.
    Public Property currentPosition As Double
        Get
            If player.currentMedia Is Nothing Then Return 0
            Return Math.Min(startAt + clock.Elapsed.TotalSeconds, player.currentMedia.duration)
        End Get
        Set(ByVal value As Double)
            startAt = value - clock.Elapsed.TotalSeconds
        End Set
    End Property

    Private Sub Go(ByVal newState As Integer, ByVal position As Double)
        startAt = position
        clock.Reset()
        If newState = 3 Then clock.Start()
        player.ChangeState(newState)
    End Sub

    Public Sub playItem(ByVal item As Media)
        player.currentMedia = item
        Go(3, 0)
    End Sub

    Public Sub play()
        Go(3, currentPosition)
    End Sub

    Public Sub pause()
        Go(2, currentPosition)
    End Sub

    Public Sub [stop]()
        Go(1, 0)
    End Sub

    Public Sub [next]()
        Dim index As Integer = player.playlist.IndexOf(player.currentMedia)
        If index + 1 < player.playlist.Count Then playItem(player.playlist(index + 1))
    End Sub

    Public Sub previous()
        Dim index As Integer = player.playlist.IndexOf(player.currentMedia)
        If index > 0 Then playItem(player.playlist(index - 1))
    End Sub

    Private Sub EndTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles EndTimer.Tick
        If clock.IsRunning AndAlso currentPosition >= player.currentMedia.duration Then Go(8, 0)
    End Sub
End Class

Public Class Cdrom
    Public ReadOnly Playlist As New List(Of Media)
End Class

Public Class Media
    Public ReadOnly name As String
    Public ReadOnly duration As Double

    ' The length in seconds is the data chunk's size over the byte rate of the fmt chunk.
    Public Sub New(ByVal fileName As String)
        name = Path.GetFileNameWithoutExtension(fileName)
        Using reader As New BinaryReader(File.OpenRead(fileName))
            Dim byteRate As Integer
            Dim at As Long = 12
            Do While at + 8 <= reader.BaseStream.Length
                reader.BaseStream.Position = at
                Dim id As String = New String(reader.ReadChars(4))
                Dim size As Integer = reader.ReadInt32()
                If id = "fmt " Then reader.ReadBytes(8) : byteRate = reader.ReadInt32()
                If id = "data" Then duration = size / byteRate : Exit Do
                at += 8 + size + (size And 1)
            Loop
        End Using
    End Sub
End Class

Public Class _WMPOCXEvents_PlayStateChangeEvent
    Public ReadOnly newState As Integer

    Public Sub New(ByVal newState As Integer)
        Me.newState = newState
    End Sub
End Class
