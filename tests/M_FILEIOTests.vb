Imports System.IO
Imports Xunit

Public Class M_FILEIOTests
    Inherits TempFolderTest

    <Fact>
    Sub FileHelpersWriteReadAppendCopyAndDelete()
        Dim sFile As String = Path.Combine(Folder, "a.txt")
        Dim sTarget As String = Path.Combine(Folder, "b.txt")
        String2File(sFile, "one")
        Assert.Equal("one", File2String(sFile))
        AppendString2File(sFile, "two")
        ' Appending puts a CRLF between the old content and the new text.
        Assert.Equal("one" & vbCrLf & "two", File2String(sFile))
        ' Reading a missing file returns an empty string and shows one message box, which
        ' CloseBoxes closes and counts.
        Assert.Equal(1, CloseBoxes(Sub() Assert.Equal("", File2String(Path.Combine(Folder, "none.txt")))))

        String2File(sTarget, "old")
        ' Replace overwrites an existing target with the source's content and returns True, while
        ' a missing source gives False.
        Assert.True(Replace(sFile, sTarget))
        Assert.Equal("one" & vbCrLf & "two", File2String(sTarget))
        Assert.False(Replace(Path.Combine(Folder, "none.txt"), sTarget))

        Assert.True(DeleteFile(sFile))
        Assert.False(FileExists(sFile))

        Dim sDir As String = Path.Combine(Folder, "d", "e")
        Assert.True(CreateDir(sDir))
        Assert.True(DirExists(sDir))
        ' DeleteDir returns False for "d" while it still holds "e".
        Assert.False(DeleteDir(Path.Combine(Folder, "d")))
        Assert.True(DeleteDir(sDir))
        Assert.False(DirExists(sDir))
    End Sub

    <Fact>
    Sub OccursAndSplitToArray()
        ' Occurs counts overlapping matches, so "aa" is found twice in "aaa", and an empty pattern
        ' or empty text gives 0.
        Assert.Equal(2L, Occurs("aaa", "aa"))
        Assert.Equal(2L, Occurs("a,b,c", ","))
        Assert.Equal(0L, Occurs("abc", ""))
        Assert.Equal(0L, Occurs("", "ab"))

        Dim sParams() As String = Nothing
        SplitToArray("a;b;c", ";", sParams)
        Assert.Equal(New String() {"a", "b", "c"}, sParams)
        ' Text without the separator comes back as a one-element array holding the whole text.
        SplitToArray("a,b", ";", sParams)
        Assert.Equal(New String() {"a,b"}, sParams)
    End Sub

    <Fact>
    Sub ParameterFunctions()
        Dim sText As String = "Port::300" & vbCrLf & "Name::abc" & vbCrLf & "Rate::x1"
        ' Keys match regardless of case, the value is the text after "::", and a missing key gives
        ' "%NF%".
        Assert.Equal("300", GetPE(sText, "port"))
        Assert.Equal("x1", GetPE(sText, "Rate"))
        Assert.Equal("%NF%", GetPE(sText, "Size"))
        Assert.Equal("abc", GetPEString(sText, "Name", "%NF%"))
        Assert.Equal("", GetPEString(sText, "Size", "%NF%"))
        Assert.Equal(300, GetPENumeric(sText, "Port"))
        ' A value that is not a number, such as "x1", gives -1.
        Assert.Equal(-1, GetPENumeric(sText, "Rate"))
    End Sub
End Class
