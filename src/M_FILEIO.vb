''' <summary>
''' File and text helpers; most catch their own errors and return False, an empty string or show a
''' message box instead of throwing.
''' </summary>
Module M_FILEIO
    
    'Shared Sub IDE Stop
    '-----------------------------------------------------------------------------------
    Function InIDE() As Boolean
        Return Debugger.IsAttached
    End Function

    ''' <summary>
    ''' Breaks into the debugger only when one is attached; otherwise does nothing.
    ''' </summary>
    Sub IDEStop()
        If InIDE() Then
            Stop
        End If
    End Sub

    'Writes string sTxt to file at path sPath
    '-----------------------------------------------------------------------------------
    Sub String2File(ByVal sPath As String, ByVal sTxt As String)
        Try
            ' Overwrites any existing file; errors are shown in a message box and not passed to
            ' the caller.
            IO.File.WriteAllText(sPath, sTxt)
        Catch ex As Exception
            MsgBox("Error in String2File: " & ex.Message)
        End Try
    End Sub

    'Reads string from sPath and returns the string
    '-----------------------------------------------------------------------------------
    Function File2String(ByVal sPath As String) As String
        Try
            File2String = IO.File.ReadAllText(sPath)
        Catch ex As Exception
            MsgBox("Error in FiletoString: " & ex.Message)
            ' A read failure returns "", the same as an empty file.
            File2String = ""
        End Try
    End Function

    'Appends string sTxt to the file at sPath
    '-----------------------------------------------------------------------------------
    Sub AppendString2File(ByVal sPath As String, ByVal sTxt As String)
        Try
            ' The text is prefixed with vbCrLf so each append starts on a new line, so a new file
            ' begins with a blank line.
            IO.File.AppendAllText(sPath, vbCrLf & sTxt)
        Catch ex As Exception
            MsgBox("Error in Append StringToFile: " & ex.Message)
        End Try
    End Sub

    'Returns number of occurences of sFindString in sBaseString
    'will return 0 if sBaseString or sFindString are ""
    '-----------------------------------------------------------------------------------
    Function Occurs(ByVal sBaseString As String, ByVal sFindString As String) As Long
        Dim lCount As Long
        Dim lPos As Long

        lCount = 0
        lPos = 1
        ' The single-character path compares with =, so it follows the Option Compare setting,
        ' while the InStr path always ignores case.
        If Len(sFindString) = 1 Then
            For lPos = 1 To Len(sBaseString)
                If Mid(sBaseString, CInt(lPos), 1) = sFindString Then lCount = lCount + 1
            Next lPos
        ElseIf Len(sFindString) > 1 Then
            Do
                lPos = InStr(CInt(lPos), sBaseString, sFindString, CompareMethod.Text)
                If lPos = 0 Then Exit Do
                lCount = lCount + 1
                ' Advancing by one counts overlapping matches, so "aa" in "aaa" gives 2.
                lPos = lPos + 1
            Loop
        End If
        Occurs = lCount
    End Function

    'Splits sParam on sDelim into the array sParams
    '-----------------------------------------------------------------------------------
    Sub SplitToArray(ByVal sParam As String, ByVal sDelim As String, ByRef sParams() As String)
        ' When sDelim is absent the result is a one-element array holding the whole input; an empty
        ' sParam gives one empty element.
        If InStr(sParam, sDelim) <> 0 Then
            sParams = Split(sParam, sDelim, -1, CompareMethod.Binary)
        Else
            ReDim sParams(0)
            sParams(0) = sParam
        End If
    End Sub

    'Returns True if file sFile exists
    '-----------------------------------------------------------------------------------
    Function FileExists(ByVal sFile As String) As Boolean
        Try
            ' IO.File.Exists returns False for invalid paths or denied access.
            FileExists = IO.File.Exists(sFile)
        Catch ex As Exception
            FileExists = False
        End Try

    End Function

    'copy sFile to sTargetFile.
    '-----------------------------------------------------------------------------------
    Function Replace(ByVal sFile As String, ByVal sTargetFile As String) As Boolean

        ' If the copy fails after the delete, sTargetFile is left absent and False is returned.
        Try
            If IO.File.Exists(sTargetFile) Then
                IO.File.Delete(sTargetFile)
            End If
            IO.File.Copy(sFile, sTargetFile, True)
            Replace = True
        Catch ex As Exception
            Return False
        End Try

    End Function

    'Delete sFile
    '-----------------------------------------------------------------------------------
    Function DeleteFile(ByVal sFile As String) As Boolean
        Try
            IO.File.Delete(sFile)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    'Return true if sDir exists
    '-----------------------------------------------------------------------------------
    Function DirExists(ByVal sDir As String) As Boolean
        Try
            DirExists = IO.Directory.Exists(sDir)
        Catch ex As Exception
            DirExists = False
        End Try
    End Function

    'Create a directory
    '-----------------------------------------------------------------------------------
    Function CreateDir(ByVal sDir As String) As Boolean
        Try
            ' Also succeeds when the directory exists, and creates missing parent directories.
            IO.Directory.CreateDirectory(sDir)
            CreateDir = True
        Catch ex As Exception
            CreateDir = False
        End Try
    End Function

    'Delete a directory
    '-----------------------------------------------------------------------------------
    Function DeleteDir(ByVal sDir As String) As Boolean
        Try
            ' Fails, returning False, when the directory is not empty.
            IO.Directory.Delete(sDir)
            DeleteDir = True
        Catch ex As Exception
            DeleteDir = False
        End Try
    End Function

    '#-----------------------------------------------------------------------------------------------------#
    '#                                           Begin Parameter Functions                                 #

    'Looks for sPE in sText and then returns it value
    'sPE: PE_name1: 300\r\nPE_name2::400\r\n
    '-----------------------------------------------------------------------------------
    Function GetPENumeric(ByVal sText As String, ByVal sField As String) As Integer
        ' Returns -1 when the field is missing or not numeric, so a stored -1 looks the same. CInt
        ' rounds fractions, so "2.5" gives 2.
        If IsNumeric(GetPE(sText, sField)) Then
            GetPENumeric = CInt(GetPE(sText, sField))
        Else
            GetPENumeric = -1
        End If
    End Function

    'Looks for sPE in sText and then returns string
    'sPE: PE_name1: STRING\r\nPE_name2::STRING2\r\n
    '-----------------------------------------------------------------------------------
    Function GetPEString(ByVal sText As String, ByVal sField As String, ByVal sCondition As String) As String
        ' Returns "" when the value equals sCondition; passing "%NF%" turns not-found into "".
        Return If(GetPE(sText, sField) <> sCondition, GetPE(sText, sField), "")
    End Function

    'Looks for sPE in sText and returns its value
    '-----------------------------------------------------------------------------------
    Function GetPE(ByVal sText As String, ByVal sPE As String) As String
        Dim lPos1(1) As Long
        Try
            ' The name match ignores case and needs "::" after it. The value runs to the next CRLF
            ' or the end, so in "A::300" & vbCrLf & "B::400", "a" gives "300" and "b" gives "400".
            lPos1(0) = InStr(1, UCase$(sText), UCase$(sPE) & "::")
            If lPos1(0) > 0 Then
                lPos1(1) = InStr(CInt(lPos1(0)), sText, vbCrLf)
                If lPos1(1) > 0 Then
                    GetPE = Mid$(sText, CInt(lPos1(0) + Len(sPE) + 2), CInt(lPos1(1) - (lPos1(0) + Len(sPE) + 2)))
                Else
                    GetPE = Mid$(sText, CInt(lPos1(0) + Len(sPE) + 2))
                End If
            Else
                ' "%NF%" marks a missing field and also any error.
                GetPE = "%NF%"
            End If
        Catch ex As Exception
            GetPE = "%NF%"
        End Try
    End Function
    '                                           End Parameter Functions                                   #
    '#-----------------------------------------------------------------------------------------------------#

End Module
