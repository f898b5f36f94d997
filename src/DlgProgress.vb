''' <summary>
''' Shows a progress dialog around a ProgressBar, with title, detail and percentage labels. The
''' range and step come from the constructor or the properties. Each PerformStep writes the detail
''' and percent labels, repaints, then advances the bar. OnPaint adds a two-pixel black border.
''' </summary>
Public Class DlgProgress

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#Region "标题"
    Public Property Title() As String
        Get
            Return Me.lblTitle.Text
        End Get
        Set(ByVal Value As String)
            Me.lblTitle.Text = Value
            ' Refresh repaints the label at once instead of waiting for the next paint cycle.
            Me.lblTitle.Refresh()
        End Set
    End Property
#End Region

#Region "进度条范围与步幅"
    Public Property Maximun() As Integer
        Get
            Return Me.progressBar.Maximum
        End Get
        Set(ByVal Value As Integer)
            Me.progressBar.Maximum = Value
        End Set
    End Property

    Public Property Minimun() As Integer
        Get
            Return Me.progressBar.Minimum
        End Get
        Set(ByVal Value As Integer)
            Me.progressBar.Minimum = Value
        End Set
    End Property

    Public Property ProgressStep() As Integer
        Get
            Return Me.progressBar.Step
        End Get
        Set(ByVal Value As Integer)
            Me.progressBar.Step = Value
        End Set
    End Property
#End Region

#Region "构造一个具有标题及设置过上下限的进度对话框"
    Public Sub New(ByVal title As String, ByVal maximum As Integer, ByVal minimum As Integer, ByVal progressStep As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Me.lblTitle.Text = title

        Me.progressBar.Maximum = maximum
        Me.progressBar.Minimum = minimum
        Me.progressBar.Step = progressStep

        Me.Refresh()
    End Sub
#End Region

#Region "执行一步进度条"
    Public Sub PerformStep(Optional ByVal info As String = "")
        Me.lblDetail.Text = info
        ' The percentage is taken from the value before PerformStep advances the bar, so the label
        ' shows one step behind the bar; with Maximum 10 and Step 1, the first call reports a
        ' value of 0.
        Me.lblPercent.Text = ToolKits.MathTools.CalcPercent(Me.progressBar.Value, Me.progressBar.Maximum)
        ' Repaints the new label text before the bar moves.
        Me.Refresh()
        Me.progressBar.PerformStep()
    End Sub
#End Region

#Region "进度条重新设置为最小刻度"
    Public Sub Reset()
        ' Only the bar is rewound; the detail and percent labels keep their last text.
        Me.progressBar.Value = Me.progressBar.Minimum
    End Sub
#End Region

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        ' Draws on a Graphics from CreateGraphics rather than e.Graphics; Using disposes it after
        ' the border is drawn.
        Using g As Graphics = Me.CreateGraphics
            ToolKits.DrawTools.DrawBorder(g, Color.Black, 2)
        End Using
    End Sub

    Private Sub DlgProgress_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Refresh()
    End Sub
End Class
