Imports System.IO
Imports System.Reflection

' Windows Forms under Mono draws through fontconfig, which is not safe across threads.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Reaches the program's screens the way a user does, for the tests: the default form instances,
''' protected events, fields behind a dialog, and timers that run while the test waits.
''' </summary>
Module Screens

    Public ReadOnly Property Forms As CalreTor.My.MyProject.MyForms
        Get
            Return CalreTor.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>
    ''' Shows the display with its button bar, as after the program's start, clicks one of its
    ''' buttons and returns the screen that the click opened.
    ''' </summary>
    Public Function Open(Of T As Control)(ByVal button As PictureBox) As T
        Dim display = Forms.DisplayForm
        display.Show()
        For Each old As Control In display.PanelItems.Controls.Cast(Of Control).ToList()
            old.Dispose()
        Next
        display.panelButoane.Visible = True
        Raise(button, "OnClick", EventArgs.Empty)
        Return display.PanelItems.Controls.OfType(Of T).Single()
    End Function

    ''' <summary>
    ''' Raises a control's event through its protected On... method, as Windows Forms does.
    ''' </summary>
    Public Sub Raise(ByVal target As Object, ByVal onEvent As String, ByVal e As EventArgs)
        target.GetType().GetMethod(onEvent, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {e})
    End Sub

    Public Function Field(ByVal target As Object, ByVal name As String) As Object
        Return FieldInfo(target, name).GetValue(target)
    End Function

    Public Sub SetField(ByVal target As Object, ByVal name As String, ByVal value As Object)
        FieldInfo(target, name).SetValue(target, value)
    End Sub

    Private Function FieldInfo(ByVal target As Object, ByVal name As String) As FieldInfo
        Dim type = target.GetType()
        Do Until type.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic) IsNot Nothing
            type = type.BaseType
        Loop
        Return type.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic)
    End Function

    ''' <summary>
    ''' Does what opens a window that waits for the user, a message or a dialog, and closes that
    ''' window as the user presses Cancel. Returns the window, or Nothing where none opened.
    ''' </summary>
    Public Function Cancelling(ByVal action As Action) As Form
        Dim shown As Form = Nothing
        Dim answer As New Timer With {.Interval = 200}
        AddHandler answer.Tick, Sub()
                                    shown = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(form) form.Modal)
                                    If shown Is Nothing Then Return
                                    answer.Stop()
                                    shown.DialogResult = DialogResult.Cancel
                                End Sub
        answer.Start()
        action()
        answer.Dispose()
        Return shown
    End Function

    ''' <summary>
    ''' Lets the screens' timers and events run until done holds, or fails after ten seconds.
    ''' </summary>
    Public Sub WaitUntil(ByVal done As Func(Of Boolean))
        Dim clock = Stopwatch.StartNew()
        Do Until done()
            Assert.True(clock.Elapsed.TotalSeconds < 10, "timed out")
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

End Module

''' <summary>
''' A test with a folder of its own for the files it makes, deleted after it.
''' </summary>
Public MustInherit Class FolderTests
    Implements IDisposable

    Protected ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Protected Sub New()
        Directory.CreateDirectory(folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(folder, True)
    End Sub

End Class
