<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mainWin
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
        Me.components = New System.ComponentModel.Container()
        Me.base_Pn_01 = New System.Windows.Forms.Panel()
        Me.mainWin_Lb = New System.Windows.Forms.Label()
        Me.title_lb = New System.Windows.Forms.Label()
        Me.Webbr = New System.Windows.Forms.WebBrowser()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.url_bt = New System.Windows.Forms.Label()
        Me.rss_lb = New System.Windows.Forms.Label()
        Me.RSS_timer = New System.Windows.Forms.Timer(Me.components)
        Me.base_Pn_01.SuspendLayout()
        Me.SuspendLayout()
        '
        'base_Pn_01
        '
        Me.base_Pn_01.BackColor = System.Drawing.Color.Black
        Me.base_Pn_01.Controls.Add(Me.title_lb)
        Me.base_Pn_01.Controls.Add(Me.mainWin_Lb)
        Me.base_Pn_01.Dock = System.Windows.Forms.DockStyle.Top
        Me.base_Pn_01.Height = 40
        '
        'mainWin_Lb
        '
        Me.mainWin_Lb.Dock = System.Windows.Forms.DockStyle.Top
        Me.mainWin_Lb.ForeColor = System.Drawing.Color.Cyan
        Me.mainWin_Lb.Height = 20
        '
        'title_lb
        '
        Me.title_lb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.title_lb.ForeColor = System.Drawing.Color.White
        '
        'Webbr
        '
        Me.Webbr.Location = New System.Drawing.Point(0, 40)
        Me.Webbr.Size = New System.Drawing.Size(480, 376)
        '
        'ListBox1
        '
        Me.ListBox1.Location = New System.Drawing.Point(480, 40)
        Me.ListBox1.Size = New System.Drawing.Size(300, 376)
        '
        'url_bt
        '
        Me.url_bt.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.url_bt.Height = 20
        '
        'rss_lb
        '
        Me.rss_lb.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.rss_lb.Height = 20
        '
        'RSS_timer
        '
        Me.RSS_timer.Interval = RSS_timer_int_time
        '
        'mainWin
        '
        Me.ClientSize = New System.Drawing.Size(780, 456)
        Me.Controls.Add(Me.Webbr)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.url_bt)
        Me.Controls.Add(Me.rss_lb)
        Me.Controls.Add(Me.base_Pn_01)
        Me.ControlBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Location = New System.Drawing.Point(200, 0)
        Me.Text = "NewsCatcher"
        Me.base_Pn_01.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents base_Pn_01 As System.Windows.Forms.Panel
    Friend WithEvents mainWin_Lb As System.Windows.Forms.Label
    Friend WithEvents title_lb As System.Windows.Forms.Label
    Friend WithEvents Webbr As System.Windows.Forms.WebBrowser
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents url_bt As System.Windows.Forms.Label
    Friend WithEvents rss_lb As System.Windows.Forms.Label
    Friend WithEvents RSS_timer As System.Windows.Forms.Timer
End Class
