Public Class SwiftClipboardTests
    Implements IDisposable

    Private ReadOnly form As New Global.SwiftClipboard.SwiftClipboard()
    Private raised As Exception

    Public Sub New()
        AddHandler Application.ThreadException, AddressOf Record
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler Application.ThreadException, AddressOf Record
        form.Dispose()
    End Sub

    ' Windows Forms hands an exception raised in an event handler or in WndProc to this event.
    Private Sub Record(sender As Object, e As Threading.ThreadExceptionEventArgs)
        raised = e.Exception
    End Sub

    <Fact>
    Public Sub ShownFormLogsStartLinesAndRegistersAsViewer()
        form.Show()
        Application.DoEvents()

        Assert.Null(raised)
        Assert.Equal(4, form.RichTextBox1.Lines.Length)
        Assert.StartsWith("Swift Clipboard V2.0", form.RichTextBox1.Lines(0))
        Assert.Equal("Example Company", form.RichTextBox1.Lines(2))
        Assert.Equal(Application.StartupPath, form.txtPath.Text)
        Assert.False(form.btnSaveIMG.Enabled)
    End Sub
End Class
