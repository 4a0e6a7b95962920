''' <summary>
''' Plays the tracks of the disc in the first CD drive through the media player control, using the
''' list box as the track selector. Changing the list selection is what starts a track, so loading,
''' auto-advance and the previous/next buttons all work by selecting an entry. Pos holds the index
''' that was selected when the player last reported state 3, and the later steps move from it. A
''' timer shows the current position and moves the scroll bar, and dragging the bar seeks.
''' </summary>
Public Class Form1

#Region " Windows フォーム デザイナーで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        '初期化は InitializeComponent() 呼び出しの後で追加します。

    End Sub

#End Region
    ''' <summary>
    ''' Late-bound playlist of the first CD drive; list entry i plays playlist item i.
    ''' </summary>
    Dim NewList As Object
    Dim Pos As Byte

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If AxWindowsMediaPlayer1.cdromCollection.count = 0 Then
            MsgBox("利用可能なCD-ROMドライブがありません。")
            End
        End If
        NewList = AxWindowsMediaPlayer1.cdromCollection.Item(0).Playlist
        If NewList.count = 0 Then
            MsgBox("CDが見つかりません。CDを挿入してからプログラムを起動してください")
            End
        End If
        AxWindowsMediaPlayer1.currentPlaylist = NewList
        Dim X As Byte
        For X = 0 To NewList.count - 1
            ListBox1.Items.Add("Track" & X + 1)
        Next X
        ' Selecting entry 0 raises SelectedIndexChanged, which starts the first track.
        ListBox1.SetSelected(0, True)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim position As Double = AxWindowsMediaPlayer1.Ctlcontrols.currentPosition
        ' For 125.5 seconds, minutes is 2 and seconds is 5.5, shown as 02:05.50.
        Dim minutes As Byte = Int(position / 60)
        Dim seconds As Single = position - (minutes * 60)

        Label1.Text = Format(minutes, "00") & ":" & Format(seconds, "00.00")

        HScrollBar1.Value = AxWindowsMediaPlayer1.Ctlcontrols.currentPosition
    End Sub

    Private Sub AxWindowsMediaPlayer1_PlayStateChange(ByVal sender As System.Object, ByVal e As AxWMPLib._WMPOCXEvents_PlayStateChangeEvent) Handles AxWindowsMediaPlayer1.PlayStateChange


        ' A scroll bar's Value can only reach Maximum - LargeChange + 1, so adding LargeChange - 1
        ' lets it reach the full duration; for example, a duration of 200 and a LargeChange of 10
        ' give a Maximum of 209.
        HScrollBar1.Maximum = AxWindowsMediaPlayer1.currentMedia.duration + HScrollBar1.LargeChange - 1


        If e.newState = 3 Then Pos = ListBox1.SelectedIndex
        ' On state 8 the selection moves to the next entry, which plays that track; after the last
        ' track nothing is selected.
        If e.newState = 8 AndAlso Pos + 1 < ListBox1.Items.Count Then ListBox1.SetSelected(Pos + 1, True)

    End Sub

    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll

        AxWindowsMediaPlayer1.Ctlcontrols.currentPosition = HScrollBar1.Value

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        AxWindowsMediaPlayer1.Ctlcontrols.playItem(NewList.item(ListBox1.SelectedIndex))
    End Sub

    Private Sub Preview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Preview.Click
        AxWindowsMediaPlayer1.Ctlcontrols.previous()
        ' From the first track the selection wraps to the last one.
        If Pos = 0 Then ListBox1.SetSelected(NewList.count - 1, True) Else ListBox1.SetSelected(Pos - 1, True)
    End Sub

    Private Sub Play_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Play.Click
        AxWindowsMediaPlayer1.Ctlcontrols.play()
    End Sub
    Private Sub Pause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pause.Click
        AxWindowsMediaPlayer1.Ctlcontrols.pause()
    End Sub

    Private Sub PlayStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlayStop.Click
        AxWindowsMediaPlayer1.Ctlcontrols.stop()
    End Sub

    Private Sub NextPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextPlay.Click
        AxWindowsMediaPlayer1.Ctlcontrols.next()
        ' From the last track the selection wraps to the first one.
        If Pos = NewList.count - 1 Then ListBox1.SetSelected(0, True) Else ListBox1.SetSelected(Pos + 1, True)
    End Sub

    Private Sub AxWindowsMediaPlayer1_StatusChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxWindowsMediaPlayer1.StatusChange
        Me.Text = AxWindowsMediaPlayer1.status
    End Sub

End Class
