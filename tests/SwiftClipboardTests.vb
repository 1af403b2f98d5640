''' <summary>
''' Drives a SwiftClipboard form under X11 by putting data on the X clipboard with xclip, then
''' pumping Windows Forms messages until the form reacts or a deadline passes. Each instance makes
''' its own form and temporary folder, and Dispose removes both along with the handler. Record keeps
''' any exception raised inside the form's handlers, so each test can assert that none was raised.
''' Typed keys are imitated by calling the protected OnKeyPress and reading Handled afterwards.
''' </summary>
Public Class SwiftClipboardTests
    Implements IDisposable

    Private ReadOnly form As New Global.SwiftClipboard.SwiftClipboard()
    ''' <summary>
    ''' A random name under the temp path, so the IMG files each test expects start from an empty
    ''' folder.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' Stays Nothing unless Record is called; when more than one exception is raised, only the last
    ''' is kept.
    ''' </summary>
    Private raised As Exception

    Public Sub New()
        AddHandler Application.ThreadException, AddressOf Record
        Directory.CreateDirectory(folder)
        ' An image left on the X clipboard by another test is replaced, so the form starts with none.
        Copy("text/plain", New Byte() {})
        ' PumpUntil gives up after five seconds without throwing, so a clipboard that still
        ' reports an image does not fail the constructor.
        PumpUntil(Function() Not Global.SwiftClipboard.Clipboard.ContainsImage())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler Application.ThreadException, AddressOf Record
        form.Dispose()
        Directory.Delete(folder, True)
    End Sub

    ' Windows Forms hands an exception raised in an event handler or in WndProc to this event.
    Private Sub Record(sender As Object, e As Threading.ThreadExceptionEventArgs)
        raised = e.Exception
    End Sub

    ' Shows the form and lets it take the messages that registering as a viewer brings.
    Private Sub ShowForm()
        form.Show()
        ' The condition is never true, so this always pumps for the full half second.
        PumpUntil(Function() False, 0.5)
    End Sub

    ' Pumps the form's messages until done is true or the seconds have passed.
    Private Shared Sub PumpUntil(done As Func(Of Boolean), Optional seconds As Double = 5)
        Dim deadline As Date = Date.Now.AddSeconds(seconds)
        ' The condition is checked before any pumping, so one already true returns at once; with
        ' 0.5 seconds the loop runs at most about 50 rounds of DoEvents and a 10 ms sleep.
        Do Until done() OrElse Date.Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ' Puts data on the X clipboard as the type, as a user does with xclip.
    Private Shared Sub Copy(type As String, data As Byte())
        Dim startInfo As New Diagnostics.ProcessStartInfo("xclip", "-selection clipboard -t " & type & " -i")
        startInfo.UseShellExecute = False
        startInfo.RedirectStandardInput = True
        Using process As Diagnostics.Process = Diagnostics.Process.Start(startInfo)
            process.StandardInput.BaseStream.Write(data, 0, data.Length)
            ' Closing standard input ends xclip's input, which it reads before exiting, so
            ' WaitForExit can return.
            process.StandardInput.Close()
            process.WaitForExit()
        End Using
    End Sub

    Private Shared Sub CopyImage(width As Integer, height As Integer)
        ' A blank bitmap is enough, because the tests look only at the size and at whether an
        ' image arrived.
        Using picture As New Bitmap(width, height), png As New MemoryStream()
            picture.Save(png, Imaging.ImageFormat.Png)
            Copy("image/png", png.ToArray())
        End Using
    End Sub

    ' Raises KeyPress on the box as it does for a typed character, and tells whether the form lets it through.
    Private Shared Function Passes(box As TextBox, key As Char) As Boolean
        Dim e As New KeyPressEventArgs(key)
        ' OnKeyPress raises KeyPress with this same args object, so Handled shows whether the
        ' form's handler refused the key.
        GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(box, {e})
        Return Not e.Handled
    End Function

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

    <Fact>
    Public Sub CopiedImageShowsAndCopiedTextLeavesIt()
        ShowForm()
        ' A window that registers after this one hands the chain back when it closes.
        Using later As New Global.SwiftClipboard.SwiftClipboard()
            later.Show()
            PumpUntil(Function() False, 0.5)
            later.Close()
        End Using
        CopyImage(40, 30)
        PumpUntil(Function() form.PictureBox1.Image IsNot Nothing)
        Dim shown As Image = form.PictureBox1.Image

        Assert.Equal(New Size(40, 30), shown.Size)
        Assert.True(form.btnSaveIMG.Enabled)

        Copy("text/plain", Text.Encoding.UTF8.GetBytes("text"))
        PumpUntil(Function() False, 1)

        Assert.Null(raised)
        ' Same instance: copying text must neither replace nor clear the picture, and the button
        ' stays enabled.
        Assert.Same(shown, form.PictureBox1.Image)
        Assert.True(form.btnSaveIMG.Enabled)
    End Sub

    <Fact>
    Public Sub SaveImgSkipsTheNumberInUseAndCountsOn()
        ' An empty IMG01.jpg takes number 01, so the save must move on to IMG02 and leave 03 as
        ' the next serial.
        File.WriteAllBytes(Path.Combine(folder, "IMG01.jpg"), New Byte() {})
        ShowForm()
        form.txtPath.Text = folder
        CopyImage(40, 30)
        PumpUntil(Function() form.btnSaveIMG.Enabled)
        form.btnSaveIMG.PerformClick()

        Dim saved As String = Path.Combine(folder, "IMG02.jpg")
        Using written As Image = Image.FromFile(saved)
            Assert.Equal(Imaging.ImageFormat.Jpeg, written.RawFormat)
        End Using
        Dim lines As String() = form.RichTextBox1.Lines
        ' The saved path is third from last in the log, followed by the line naming the next file.
        Assert.StartsWith(saved, lines(lines.Length - 3))
        Assert.Equal("Next FileName:IMG03", lines(lines.Length - 2))
        Assert.Equal("03", form.txtSerial.Text)
        Assert.False(form.btnSaveIMG.Enabled)
        Assert.Null(raised)
    End Sub

    <Fact>
    Public Sub AutosaveWritesACopiedImageWithoutAClick()
        ShowForm()
        form.txtPath.Text = folder
        form.chkAutosave.Checked = True
        Assert.False(form.btnSaveIMG.Enabled)

        CopyImage(40, 30)
        PumpUntil(Function() File.Exists(Path.Combine(folder, "IMG01.jpg")))

        Assert.True(File.Exists(Path.Combine(folder, "IMG01.jpg")))
        Assert.Equal("02", form.txtSerial.Text)
        Assert.False(form.btnSaveIMG.Enabled)
        Assert.Null(raised)
    End Sub

    <Fact>
    Public Sub SerialTakesDigitsAndBackspaceAndEmptyBecomesZero()
        Assert.False(Passes(form.txtSerial, "a"c))
        Assert.True(Passes(form.txtSerial, "7"c))
        ' ChrW(8) is Backspace, which must pass so the serial can be edited.
        Assert.True(Passes(form.txtSerial, ChrW(8)))

        form.txtSerial.Text = ""
        ' Reads back "0", so the form turns an emptied serial into zero.
        Assert.Equal("0", form.txtSerial.Text)
    End Sub

    <Fact>
    Public Sub PrefixRefusesWhatAFileNameCannotHold()
        ' The nine characters Windows forbids in file names; the doubled quote in the literal is
        ' one double-quote character.
        For Each key As Char In "\/:*?""<>|"
            Assert.False(Passes(form.txtPrefix, key), "Prefix took " & key)
        Next
        Assert.True(Passes(form.txtPrefix, "a"c))
    End Sub
End Class
