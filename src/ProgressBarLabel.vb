' A custom control that paints a filled bar whose width follows a clamped value, and that keeps
' two time labels from ever showing empty text. Assigning value stores it and invalidates the
' control, so OnPaint redraws the bar from that stored number.
Imports System.Drawing.Drawing2D

Public Class ProgressBarLabel
    Protected percent As Double = 0.0
    Public MaxValue As Double = 100.0
    Public MinValue As Double = 0.0

    Public Property value() As Double

        Get
            Return percent
        End Get
        Set(ByVal v As Double)
            If v < Me.MinValue Then
                v = Me.MinValue
            ElseIf v > Me.MaxValue Then
                v = Me.MaxValue
            End If
            ' percent holds the clamped value itself, not a ratio: with MinValue 0 and MaxValue
            ' 100, assigning 130 stores 100.
            Me.percent = v
            Me.Invalidate()
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        Me.ForeColor = Color.DeepSkyBlue
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)

        Dim brush As Brush = New SolidBrush(Me.ForeColor)
        Dim gradientBrush As LinearGradientBrush = _
            New LinearGradientBrush(New Rectangle(0, 0, Me.Width, Me.Height), _
                                    Color.FromArgb(255, Color.White), _
                                    Color.FromArgb(50, Color.White), LinearGradientMode.ForwardDiagonal)
        ' The fill width is the value as a fraction of MaxValue times the control width, rounded
        ' by CInt: value 25, MaxValue 100, Width 200 gives 50 pixels.
        Dim w As Integer = CInt(percent / Me.MaxValue * Me.Width)
        e.Graphics.FillRectangle(brush, 0, 0, w, Me.Height)
        ' The gradient spans the whole control, so the sheen stays fixed while only its visible
        ' part widens with the bar.
        e.Graphics.FillRectangle(gradientBrush, 0, 0, w, Me.Height)
        brush.Dispose()
        gradientBrush.Dispose()
    End Sub

    Private Sub ProgressBarLabel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub lblTime_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTime.TextChanged
        If lblTime.Text = vbNullString Then
            ' Setting "00:00" raises TextChanged again, but the text is then non-empty, so the
            ' handler stops after one extra pass.
            lblTime.Text = "00:00"
        End If
    End Sub

    Private Sub lblTotalTime_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTotalTime.TextChanged
        If lblTotalTime.Text = vbNullString Then
            lblTotalTime.Text = "00:00"
        End If
    End Sub
End Class
