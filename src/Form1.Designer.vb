Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents AxWindowsMediaPlayer1 As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents PlayStop As System.Windows.Forms.Button
    Friend WithEvents Pause As System.Windows.Forms.Button
    Friend WithEvents Preview As System.Windows.Forms.Button
    Friend WithEvents NextPlay As System.Windows.Forms.Button
    Friend WithEvents Play As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.AxWindowsMediaPlayer1 = New AxWMPLib.AxWindowsMediaPlayer
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PlayStop = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar
        Me.Pause = New System.Windows.Forms.Button
        Me.Preview = New System.Windows.Forms.Button
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.NextPlay = New System.Windows.Forms.Button
        Me.Play = New System.Windows.Forms.Button
        CType(Me.AxWindowsMediaPlayer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AxWindowsMediaPlayer1
        '
        Me.AxWindowsMediaPlayer1.Enabled = True
        Me.AxWindowsMediaPlayer1.Location = New System.Drawing.Point(160, 160)
        Me.AxWindowsMediaPlayer1.Name = "AxWindowsMediaPlayer1"
        Me.AxWindowsMediaPlayer1.OcxState = CType(resources.GetObject("AxWindowsMediaPlayer1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxWindowsMediaPlayer1.Size = New System.Drawing.Size(80, 32)
        Me.AxWindowsMediaPlayer1.TabIndex = 0
        Me.AxWindowsMediaPlayer1.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'PlayStop
        '
        Me.PlayStop.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PlayStop.Location = New System.Drawing.Point(128, 224)
        Me.PlayStop.Name = "PlayStop"
        Me.PlayStop.Size = New System.Drawing.Size(40, 24)
        Me.PlayStop.TabIndex = 13
        Me.PlayStop.Text = "■"
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(56, 168)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 10
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Location = New System.Drawing.Point(24, 192)
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(160, 16)
        Me.HScrollBar1.TabIndex = 11
        '
        'Pause
        '
        Me.Pause.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Pause.Location = New System.Drawing.Point(88, 224)
        Me.Pause.Name = "Pause"
        Me.Pause.Size = New System.Drawing.Size(40, 24)
        Me.Pause.TabIndex = 16
        Me.Pause.Text = "="
        '
        'Preview
        '
        Me.Preview.Location = New System.Drawing.Point(8, 224)
        Me.Preview.Name = "Preview"
        Me.Preview.Size = New System.Drawing.Size(40, 24)
        Me.Preview.TabIndex = 14
        Me.Preview.Text = "<<"
        '
        'ListBox1
        '
        Me.ListBox1.BackColor = System.Drawing.Color.Khaki
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(32, 16)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(152, 136)
        Me.ListBox1.TabIndex = 9
        '
        'NextPlay
        '
        Me.NextPlay.Location = New System.Drawing.Point(168, 224)
        Me.NextPlay.Name = "NextPlay"
        Me.NextPlay.Size = New System.Drawing.Size(40, 24)
        Me.NextPlay.TabIndex = 15
        Me.NextPlay.Text = ">>"
        '
        'Play
        '
        Me.Play.Location = New System.Drawing.Point(48, 224)
        Me.Play.Name = "Play"
        Me.Play.Size = New System.Drawing.Size(40, 24)
        Me.Play.TabIndex = 12
        Me.Play.Text = ">"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.LightSkyBlue
        Me.ClientSize = New System.Drawing.Size(216, 262)
        Me.Controls.Add(Me.PlayStop)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.HScrollBar1)
        Me.Controls.Add(Me.Pause)
        Me.Controls.Add(Me.Preview)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.NextPlay)
        Me.Controls.Add(Me.Play)
        Me.Controls.Add(Me.AxWindowsMediaPlayer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "MyCDPlayer"
        CType(Me.AxWindowsMediaPlayer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
