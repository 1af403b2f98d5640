Module Module1
    'function： 	Boo_FileExist	Determine whether a file exists
    'Parameter：    File Name in Str_File
    'Return value： return false if it does not exist, return true if the file exists.
    Function Boo_FileExist(ByVal Str_File As String) As Boolean
        Boo_FileExist = System.IO.File.Exists(Str_File)
    End Function

    'function： 	Boo_DirExist	Determines if a directory exists
    'Parameter：    dir The path to test
    'Return value： return false if does not exist
    Function Boo_DirExist(ByVal Str_Path As String) As Boolean
        ' An empty path returns the default False.
        If Len(Str_Path) > 0 Then
            ' A trailing backslash is added before the check.
            If Right(Str_Path, 1) <> "\" Then
                Str_Path = Str_Path & "\"
            End If
            Boo_DirExist = System.IO.Directory.Exists(Str_Path)
        End If
    End Function

    ''' <summary>
    ''' Returns one "0" per character of txt as a Format pattern that keeps that width: "0042" gives
    ''' "0000", and empty text gives "".
    ''' </summary>
    Function DigitFormat(ByVal txt As String) As String
        'Function: Convert a textbox string to digits e.g."0001"
        Dim sDigitFormat As String = ""
        For i = 0 To Len(txt) - 1
            sDigitFormat = sDigitFormat & "0"
        Next
        Return sDigitFormat
    End Function
End Module
