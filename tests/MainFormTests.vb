Imports System.Reflection

''' <summary>
''' Tests of the main form: the application's startup form, the display form that follows it, and
''' the screen buttons on that display.
''' </summary>
Public Class MainFormTests

    <Fact>
    Public Sub TheApplicationStartsWithMainForm()
        Dim app As New CalreTor.My.MyApplication()
        ' OnCreateMainForm and MainForm are not public, so reflection calls the one and reads the
        ' other, which must be the very instance Forms.MainForm holds.
        app.GetType().GetMethod("OnCreateMainForm", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(app, Nothing)
        Dim mainForm = app.GetType().GetProperty("MainForm", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(app)
        Assert.Same(Forms.MainForm, mainForm)
    End Sub

    <Fact>
    Public Sub LoadShowsTheDisplayAndItsTimerKeepsItOverThePhone()
        Forms.MainForm.Show()
        Assert.True(Forms.DisplayForm.Visible)

        Forms.MainForm.Location = New Point(100, 120)
        ' The display sits 16, 59 from the phone's corner; it moves on its own timer, so the test
        ' waits for it.
        WaitUntil(Function() Forms.DisplayForm.Location = New Point(116, 179))
        Assert.Equal(1.0R, Forms.DisplayForm.Opacity)
    End Sub

    <Fact>
    Public Sub DraggingMovesThePhoneAndTheDisplayFollowsUntilReleased()
        Dim main = Forms.MainForm
        main.Show()
        main.Location = New Point(200, 100)

        Raise(main, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 30, 40, 0))
        Raise(main, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 35, 42, 0))
        ' Moving the pressed mouse from 30, 40 to 35, 42 shifts the form by 5, 2, and the display
        ' keeps the same 16, 59 offset.
        Assert.Equal(New Point(205, 102), main.Location)
        Assert.Equal(New Point(221, 161), Forms.DisplayForm.Location)

        Raise(main, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 35, 42, 0))
        ' After release, a move with no button pressed must leave the form where it is.
        Raise(main, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 60, 90, 0))
        Assert.Equal(New Point(205, 102), main.Location)
    End Sub

    <Fact>
    Public Sub EachScreenButtonHidesTheBarAndFillsTheDisplay()
        Dim display = Forms.DisplayForm
        Dim fills = Sub(screen As Control)
                        Assert.False(display.panelButoane.Visible)
                        Assert.Equal(display.ClientSize, screen.Size)
                    End Sub
        fills(Open(Of CalreTor.Mp3PlayerControl)(display.pbMusic))
        fills(Open(Of CalreTor.MediaPlayer)(display.pbVideo))
        fills(Open(Of CalreTor.PhotoControl)(display.pbPictures))
    End Sub

End Class
