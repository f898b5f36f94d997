''' <summary>
''' Shows a dialog that collects one or more text inputs and hands them back as an InputResultClass.
''' The designer supplies the first label and text box; Load clones their layout to add InputAmount
''' minus one further rows beneath, then grows the form to fit. OK gathers every text box into
''' InputString and InputList and sets isOk, while Cancel stores a result with isOk False; both then
''' close the form. InputAmount, Info and InfoList are read only in Load, so they must be set before
''' the dialog is shown.
''' </summary>
Public Class DlgInputBox
    ''' <summary>
    ''' Vertical step between rows, computed in Load as txtInput1.Height + txtInput1.Top; with Top
    ''' 20 and Height 22 each row sits 42 below the previous one.
    ''' </summary>
    Private oneInputAreaHeight As Integer
    ''' <summary>
    ''' Gap from the bottom of btnOk to the bottom edge of the form, reused when Load resizes the
    ''' form.
    ''' </summary>
    Private IntervalToOKButton As Integer
    ''' <summary>
    ''' Extra text boxes built in Load; index i holds input number i + 2, read back in btnOk_Click.
    ''' </summary>
    Private txtInputN() As TextBox

    Public Class InputResultClass
        Public isOk As Boolean          '----保存用户按下的是 OK 还是 Cancel
        Public InputString As String    '----保存用户从对话框中输入的值
        ''' <summary>
        ''' Index 0 is txtInput1 and the generated boxes follow in order, so the length equals
        ''' InputAmount.
        ''' </summary>
        Public InputList() As String    '----保存用户输入的字符串数组

        '构造函数
        Public Sub New()
            Me.isOk = False
        End Sub
    End Class

#Region "输入个数"
    ''' <summary>
    ''' The default of 1 means only the designer row is used and Load creates no extra controls.
    ''' </summary>
    Private mInputAmount As Integer = 1
    Public Property InputAmount() As Integer
        Get
            Return Me.mInputAmount
        End Get
        Set(ByVal Value As Integer)
            Me.mInputAmount = Value
        End Set
    End Property
#End Region

#Region "输入说明"
    ''' <summary>
    ''' Load uses element k as the label of row k + 1 and skips element 0, because the first label
    ''' takes Info instead.
    ''' </summary>
    Private mInfoList() As String
    Public Property InfoList() As String()
        Get
            Return Me.mInfoList
        End Get
        Set(ByVal Value() As String)
            Me.mInfoList = Value
        End Set
    End Property
#End Region

#Region "输入说明"
    Private mInfo As String
    Public Property Info() As String
        Get
            Return Me.mInfo
        End Get
        Set(ByVal Value As String)
            Me.mInfo = Value
        End Set
    End Property
#End Region

#Region "Judage the Result"
    Private mInputResult As InputResultClass
    Public Property InputResult() As InputResultClass
        Get
            Return Me.mInputResult
        End Get
        Set(ByVal Value As InputResultClass)
            Me.mInputResult = Value
        End Set
    End Property
#End Region

#Region "Constructer"
    '构造函数
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    '构造函数
    Public Sub New(ByVal InuptAmount As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.mInputAmount = InuptAmount
    End Sub

    '构造函数
    Public Sub New(ByVal info As String, ByVal initInput As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.mInfo = info
        Me.txtInput1.Text = initInput
    End Sub
#End Region

#Region "Dialog Load"
    Private Sub DlgInputBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        ' With InputAmount 1 the upper bound is -1, which gives empty arrays, so the loop below
        ' does not run.
        Dim lblInputN(Me.mInputAmount - 2) As Label
        ReDim txtInputN(Me.mInputAmount - 2)

        '----计算一个输入栏所占的屏幕长度
        Me.oneInputAreaHeight = Me.txtInput1.Height + Me.txtInput1.Top
        Me.IntervalToOKButton = Me.Height - Me.btnOk.Height - Me.btnOk.Top

        '----给第一个输入说明赋值
        Me.lblInput1.Text = Me.mInfo

        '----生成其他输入说明及输入栏
        For i = 0 To Me.mInputAmount - 2
            lblInputN(i) = New Label()
            lblInputN(i).BorderStyle = Me.lblInput1.BorderStyle
            lblInputN(i).TextAlign = Me.lblInput1.TextAlign
            lblInputN(i).Left = Me.lblInput1.Left
            lblInputN(i).Width = Me.lblInput1.Width
            lblInputN(i).Anchor = Me.lblInput1.Anchor
            lblInputN(i).Top = Me.lblInput1.Top + Me.oneInputAreaHeight * (i + 1)
            ' The length check leaves the label blank when InfoList is Nothing or shorter than the
            ' row count.
            If Not Me.mInfoList Is Nothing AndAlso Me.mInfoList.Length > i + 1 Then lblInputN(i).Text = Me.mInfoList(i + 1)
            Me.Controls.Add(lblInputN(i))

            txtInputN(i) = New TextBox()
            txtInputN(i).BorderStyle = Me.txtInput1.BorderStyle
            txtInputN(i).Left = Me.txtInput1.Left
            txtInputN(i).Width = Me.txtInput1.Width
            txtInputN(i).Anchor = Me.txtInput1.Anchor
            txtInputN(i).Top = Me.txtInput1.Top + Me.oneInputAreaHeight * (i + 1)
            Me.Controls.Add(txtInputN(i))
        Next i

        '----调整窗体的大小
        If Me.mInputAmount > 1 Then
            ' The new height is the bottom of the last text box, plus twice the gap below the
            ' button, plus the button height.
            Me.Height = txtInputN(Me.mInputAmount - 2).Height + txtInputN(mInputAmount - 2).Top + Me.IntervalToOKButton * 2 + Me.btnOk.Height
        End If
    End Sub
#End Region

#Region "Handles the Click event of the btnOk Control"
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim result As New InputResultClass
        Dim inputList(Me.mInputAmount - 1) As String
        Dim i As Integer

        '----赋值
        result.InputString = Me.txtInput1.Text
        inputList(0) = Me.txtInput1.Text
        For i = 0 To Me.mInputAmount - 2
            inputList(i + 1) = txtInputN(i).Text
        Next i
        result.InputList = inputList
        result.isOk = True
        ' Stored before Close so the caller can read the result once the dialog returns.
        Me.InputResult = result

        '----隐藏该页面
        Me.Close()
    End Sub
#End Region

#Region "Handles the Click event of the btnCancel Control"
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Dim result As New InputResultClass

        '----赋值
        result.isOk = False

        '----隐藏该页面
        Me.InputResult = result
        Me.Close()
    End Sub
#End Region

#Region "Handles the Closing event of the DlgInputBox Control"
    Private Sub DlgInputBox_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
    End Sub
#End Region

End Class
