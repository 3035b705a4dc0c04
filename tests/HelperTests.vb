''' <summary>
''' Checks that pGetPathLog creates and returns a Log folder beside the executable, and that
''' pURLDecode turns plus signs, percent escapes and UTF-8 bytes into text.
''' </summary>
Public Class HelperTests

    <Fact>
    Public Sub LogFolderIsMadeBesideTheExe()
        AppFolder.Reset()
        Dim rPath As String = basUSBBackUp.pGetPathLog()

        Assert.Equal(Path.Combine(AppFolder.AppPath, "Log"), rPath)
        Assert.True(Directory.Exists(rPath))
    End Sub

    <Fact>
    Public Sub URLDecodeDecodesEscapesAndUTF8()
        Assert.Equal("a b あ", basCommNet4.pURLDecode("a+b%20%E3%81%82"))
    End Sub

End Class
