' Stand-in for the image side of the Windows clipboard, compiled into the program only when it is not built
' on Windows: Mono's System.Windows.Forms.Clipboard has no image support on X11. ContainsImage and GetImage
' ask xclip for the X clipboard's image/png; Clear hands on to System.Windows.Forms.Clipboard.
Friend Class Clipboard
    Public Shared Sub Clear()
        System.Windows.Forms.Clipboard.Clear()
    End Sub

    Public Shared Function ContainsImage() As Boolean
        Dim targets As String = New IO.StreamReader(Xclip("TARGETS")).ReadToEnd()
        Return targets.Split(ControlChars.Lf).Contains("image/png")
    End Function

    Public Shared Function GetImage() As Image
        Return Image.FromStream(Xclip("image/png"))
    End Function

    ' What the X clipboard holds as the target type; empty where it has none of that type.
    Private Shared Function Xclip(target As String) As IO.MemoryStream
        Dim startInfo As New Diagnostics.ProcessStartInfo("xclip", "-selection clipboard -o -t " & target)
        startInfo.UseShellExecute = False
        startInfo.RedirectStandardOutput = True
        ' Keeps xclip's "target not available" off the console: a clipboard without the type is no error here.
        startInfo.RedirectStandardError = True
        Dim output As New IO.MemoryStream()
        Using process As Diagnostics.Process = Diagnostics.Process.Start(startInfo)
            process.StandardOutput.BaseStream.CopyTo(output)
            process.WaitForExit()
        End Using
        output.Position = 0
        Return output
    End Function
End Class
