<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class rimokon
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Captionlb = New System.Windows.Forms.Label()
        Me.ch_Pn = New System.Windows.Forms.FlowLayoutPanel()
        Me.chList = New System.Windows.Forms.ComboBox()
        Me.play_bt = New System.Windows.Forms.Button()
        Me.pause_bt = New System.Windows.Forms.Button()
        Me.vol_tb = New System.Windows.Forms.TrackBar()
        Me.my_bt = New System.Windows.Forms.Button()
        Me.url_tb = New System.Windows.Forms.TextBox()
        Me.add_bt = New System.Windows.Forms.Button()
        Me.file_bt = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        'Captionlb
        '
        Me.Captionlb.Location = New System.Drawing.Point(4, 4)
        Me.Captionlb.Size = New System.Drawing.Size(180, 20)
        '
        'ch_Pn
        '
        Me.ch_Pn.Location = New System.Drawing.Point(4, 26)
        Me.ch_Pn.Size = New System.Drawing.Size(180, 128)
        '
        'chList
        '
        Me.chList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.chList.Location = New System.Drawing.Point(4, 158)
        Me.chList.Size = New System.Drawing.Size(180, 21)
        '
        'play_bt
        '
        Me.play_bt.Location = New System.Drawing.Point(4, 184)
        Me.play_bt.Size = New System.Drawing.Size(88, 24)
        Me.play_bt.Text = "再生"
        '
        'pause_bt
        '
        Me.pause_bt.Location = New System.Drawing.Point(96, 184)
        Me.pause_bt.Size = New System.Drawing.Size(88, 24)
        Me.pause_bt.Text = "一時停止"
        '
        'vol_tb
        '
        Me.vol_tb.Location = New System.Drawing.Point(4, 212)
        Me.vol_tb.Maximum = 100
        Me.vol_tb.Size = New System.Drawing.Size(180, 45)
        Me.vol_tb.TickFrequency = 10
        Me.vol_tb.Value = 100
        '
        'my_bt
        '
        Me.my_bt.Location = New System.Drawing.Point(4, 260)
        Me.my_bt.Size = New System.Drawing.Size(180, 24)
        Me.my_bt.Text = "マイチャンネル"
        '
        'url_tb
        '
        Me.url_tb.Location = New System.Drawing.Point(4, 288)
        Me.url_tb.Size = New System.Drawing.Size(124, 20)
        '
        'add_bt
        '
        Me.add_bt.Location = New System.Drawing.Point(130, 286)
        Me.add_bt.Size = New System.Drawing.Size(54, 24)
        Me.add_bt.Text = "追加"
        '
        'file_bt
        '
        Me.file_bt.Location = New System.Drawing.Point(4, 312)
        Me.file_bt.Size = New System.Drawing.Size(180, 24)
        Me.file_bt.Text = "ファイルを追加"
        '
        'rimokon
        '
        Me.ClientSize = New System.Drawing.Size(188, 340)
        Me.Controls.Add(Me.Captionlb)
        Me.Controls.Add(Me.ch_Pn)
        Me.Controls.Add(Me.chList)
        Me.Controls.Add(Me.play_bt)
        Me.Controls.Add(Me.pause_bt)
        Me.Controls.Add(Me.vol_tb)
        Me.Controls.Add(Me.my_bt)
        Me.Controls.Add(Me.url_tb)
        Me.Controls.Add(Me.add_bt)
        Me.Controls.Add(Me.file_bt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Text = "リモコン"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents Captionlb As System.Windows.Forms.Label
    Friend WithEvents ch_Pn As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents chList As System.Windows.Forms.ComboBox
    Friend WithEvents play_bt As System.Windows.Forms.Button
    Friend WithEvents pause_bt As System.Windows.Forms.Button
    Friend WithEvents vol_tb As System.Windows.Forms.TrackBar
    Friend WithEvents my_bt As System.Windows.Forms.Button
    Friend WithEvents url_tb As System.Windows.Forms.TextBox
    Friend WithEvents add_bt As System.Windows.Forms.Button
    Friend WithEvents file_bt As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
