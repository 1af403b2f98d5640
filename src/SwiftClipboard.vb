' Watches the Windows clipboard by joining the clipboard viewer chain, shows each new image, and
' saves it as a numbered JPEG in a chosen folder. Load fills the path and digit pattern, then
' registers the window. WndProc passes chain messages to the next viewer and either saves at once
' under autosave or enables the save button. The IsNewIMG flag, shared by WndProc, the checkbox
' handler and the button, marks an image not yet saved. saveIMG builds the file name from folder,
' prefix and serial, skips serials already on disk, and advances the serial after a successful
' save.
Imports System.Runtime.InteropServices
Public Class SwiftClipboard

    'Path of Jpg Files saved
    Private AppPath As String
    Private SFileName As String
    ''' <summary>
    ''' Holds one "0" per serial digit so Format keeps leading zeros: for serial "0007" it is
    ''' "0000", and 7+1 formats as "0008".
    ''' </summary>
    Private SDigitsF As String
    'Global variables
    Private clipboardImage As Image
    Private IsNewIMG As Boolean

    'Windows API Function
    Public Declare Auto Function SetClipboardViewer Lib "user32" (HWnd As IntPtr) As IntPtr
    Public Declare Auto Function ChangeClipboardChain Lib "user32" (HWnd As IntPtr, HWndNext As IntPtr) As Boolean
    Public Declare Auto Function SendMessage Lib "User32" (HWnd As IntPtr, Msg As Integer, wParam As IntPtr, lParam As IntPtr) As Long
    Const WM_DRAWCLIPBOARD As Integer = &H308
    Const WM_CHANGECBCHAIN As Integer = &H30D
    ''' <summary>
    ''' Handle returned by SetClipboardViewer; chain messages are forwarded to it, and it is passed
    ''' to ChangeClipboardChain on close.
    ''' </summary>
    Private mNextClipBoardViewerHWnd As IntPtr

    ''' <summary>
    ''' 创建第一个窗体时运行，向系统发送消息，寻找一个 Clipboard Viewer
    ''' </summary>
    Public Sub NewViewer()
        ' Clearing first means an image copied before startup is neither shown nor saved.
        Clipboard.Clear()
        mNextClipBoardViewerHWnd = SetClipboardViewer(Me.Handle)
    End Sub
    ''' <summary>
    ''' 重载 WndProc 过程，拦截系统窗体消息
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg

            ' WM_DRAWCLIPBOARD : 则表示剪切板内容有变化了
            Case WM_DRAWCLIPBOARD
                '将消息传递到下一个 ClipboardViewer
                SendMessage(mNextClipBoardViewerHWnd, m.Msg, m.WParam, m.LParam)
                ''内容变化了
                If Clipboard.ContainsImage Then
                    ' The previous image is disposed before it is replaced, because only the
                    ' newest image is displayed and saved.
                    If clipboardImage IsNot Nothing Then clipboardImage.Dispose()
                    clipboardImage = Clipboard.GetImage
                    PictureBox1.Image = clipboardImage
                    IsNewIMG = True
                End If
                ' A change that brings no image leaves the flag as it was, so an earlier unsaved
                ' image can still be saved.
                If chkAutosave.Checked And IsNewIMG = True Then
                    saveIMG()
                    IsNewIMG = False
                Else
                    btnSaveIMG.Enabled = IsNewIMG
                End If

            ' WM_CHANGECBCHAIN : 则表示有其他窗体已加入 ClipboardViewer 队列
            Case WM_CHANGECBCHAIN
                ' If the viewer leaving is our next one, its successor in LParam becomes the new
                ' next handle and the message stops here.
                If m.WParam = mNextClipBoardViewerHWnd Then
                    '下一个 ClipboardViewer 已解除，则获取新的 Next ClipboardViewer Handle
                    mNextClipBoardViewerHWnd = m.LParam
                Else
                    '将消息传递到下一个 ClipboardViewer
                    SendMessage(mNextClipBoardViewerHWnd, m.Msg, m.WParam, m.LParam)
                End If
        End Select
        '调用默认的窗体 WinProc
        Call MyBase.WndProc(m)
    End Sub

    Private Sub SwiftClipboard_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Leaves the viewer chain, joining the viewer before this window to the next one.
        ChangeClipboardChain(Me.Handle, mNextClipBoardViewerHWnd)
    End Sub

    Private Sub SwiftClipboard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AppPath = Application.StartupPath  '定义路径
        txtPath.Text = AppPath
        ' The pattern follows the starting serial's length, so "001" gives "000".
        SDigitsF = DigitFormat(txtSerial.Text)

        If chkAutosave.Checked = True Then
            btnSaveIMG.Enabled = False
        End If
        IsNewIMG = False

        btnSaveIMG.Enabled = False
        RTextV("Swift Clipboard V2.0 快速剪贴板(图像快速保存)", 1)
        RTextV("(C)2022-2028 Example Author QQ:10000000", 0)
        RTextV("Example Company", 0)
        NewViewer()
    End Sub

    Private Sub saveIMG()
        SFileName = txtPath.Text & System.IO.Path.DirectorySeparatorChar & txtPrefix.Text & txtSerial.Text & ".jpg"
        ' With prefix "img", serial "01" and img01.jpg present, the serial becomes "02" and
        ' img02.jpg is checked next. Each change to txtSerial also runs txtSerial_TextChanged.
        Do While Boo_FileExist(SFileName) = True
            txtSerial.Text = Format(CDbl(txtSerial.Text) + 1, SDigitsF)
            SFileName = txtPath.Text & System.IO.Path.DirectorySeparatorChar & txtPrefix.Text & txtSerial.Text & ".jpg"
        Loop
        Try
            clipboardImage.Save(SFileName, System.Drawing.Imaging.ImageFormat.Jpeg)
        Catch ex As Exception
            ' On failure the serial is not advanced, so the same name is tried on the next save.
            RTextV(SFileName & " " & ex.Message, 1)
            Exit Sub
        End Try
        RTextV(SFileName & "已保存!", 2)
        txtSerial.Text = Format(CDbl(txtSerial.Text) + 1, SDigitsF)
    End Sub

    Private Sub txtSerial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSerial.KeyPress
        If Char.IsDigit(e.KeyChar) Or e.KeyChar = ControlChars.Back Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtPrefix_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPrefix.KeyPress
        ' These are the characters Windows forbids in file names; the doubled quote stands for one
        ' quote character.
        Dim strIllegal As String = "\/:*?""<>|"
        If InStr(strIllegal, e.KeyChar) Then
            e.Handled = True
        Else
            e.Handled = False
        End If
    End Sub

    Private Sub btnSelectDir_Click(sender As Object, e As EventArgs) Handles btnSelectDir.Click
        If (FolderBrowserDialog1.ShowDialog() = DialogResult.OK) Then txtPath.Text = FolderBrowserDialog1.SelectedPath
    End Sub

    Private Sub RTextV(txt As String, Optional c As Integer = 0)
        'c=0 black/1 red/2 green
        Dim totalNumberOfLines As Integer
        Dim indexOfFirstCharacterInLine As Integer
        RichTextBox1.AppendText(txt & vbCrLf)
        ' AppendText ends with a line break, which leaves an empty last entry in Lines.
        ' Subtracting 2 therefore picks the line just added: three lines of text give four entries
        ' and index 2.
        totalNumberOfLines = RichTextBox1.Lines.Count() - 2
        indexOfFirstCharacterInLine = RichTextBox1.GetFirstCharIndexFromLine(totalNumberOfLines)
        RichTextBox1.Select(indexOfFirstCharacterInLine, RichTextBox1.Lines(totalNumberOfLines).Length)

        If c = 1 Then RichTextBox1.SelectionColor = Color.Red
        If c = 2 Then RichTextBox1.SelectionColor = Color.Green
    End Sub

    Private Sub RichTextBox1_TextChanged(sender As Object, e As EventArgs) Handles RichTextBox1.TextChanged
        RichTextBox1.ScrollToCaret() '光标滚动到RichTextBox控件最后一行上
    End Sub

    Private Sub txtSerial_TextChanged(sender As Object, e As EventArgs) Handles txtSerial.TextChanged
        ' An emptied box becomes "0", so the serial is not left empty. Setting Text runs this
        ' handler once more.
        If Len(txtSerial.Text) = 0 Then txtSerial.Text = "0"
        SFileName = txtPath.Text & "\" & txtPrefix.Text & txtSerial.Text & ".jpg"
        ' The width follows the typed serial, so entering "0005" makes later serials four digits
        ' wide.
        SDigitsF = DigitFormat(txtSerial.Text)
        RTextV("Next FileName:" & txtPrefix.Text & txtSerial.Text, 1)
    End Sub

    Private Sub chkAutosave_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutosave.CheckedChanged
        If chkAutosave.Checked = True Then
            btnSaveIMG.Enabled = False
        Else
            ' Unticking autosave re-enables the button only when an unsaved image is waiting.
            btnSaveIMG.Enabled = IsNewIMG
        End If
    End Sub

    Private Sub btnSaveIMG_Click(sender As Object, e As EventArgs) Handles btnSaveIMG.Click
        saveIMG()
        ' The button stays disabled until the next clipboard image arrives, whatever the save
        ' outcome.
        btnSaveIMG.Enabled = False
        IsNewIMG = False
    End Sub
End Class
