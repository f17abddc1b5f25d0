' Shows the main window from a bitmap and opens DisplayForm over it. The mouse handlers share bit
' and p2 to drag the window: MouseDown starts the drag, MouseMove moves this form with DisplayForm
' following, and MouseUp ends it.
Imports System.IO.Path
Imports System
Public Class MainForm
    Dim TransparencyClass1 As New TransparencyClass

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.AllowTransparency = True
        TransparencyClass1.SetBitmap(My.Resources.SamGalaxyS2, 255)
        InitializeComponent()
        Me.ShowInTaskbar = True
        Me.BringToFront()
        DisplayForm.Show()
        DisplayForm.BringToFront()
    End Sub

    Dim bit As Integer
    Dim p1 As Point
    Dim p2 As Point

        Private Sub MainForm_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
            bit = 1
            p1 = Me.Location
            p2 = e.Location
        End Sub

    Private Sub MainForm_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If bit = 1 Then
            Dim vect As Point
            ' Shifts the form by how far the cursor has moved from where it was pressed. For
            ' example, pressed at (10,10) and now at (15,12), the form moves 5 right and 2 down.
            vect.X = Me.Location.X + (e.Location - p2).X
            vect.Y = Me.Location.Y + (e.Location - p2).Y
            Me.Location = vect
            ' Keeps DisplayForm at a fixed offset of (16,59) from this form's corner.
            DisplayForm.Location = New Point(Me.Location.X + 16, Me.Location.Y + 59)
            DisplayForm.BringToFront()
        End If
    End Sub

    Private Sub MainForm_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        bit = 0
    End Sub

End Class
