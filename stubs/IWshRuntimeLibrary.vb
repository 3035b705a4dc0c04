' Stand-in: Windows Script Host shortcuts (IWshRuntimeLibrary). There is no COM here: these are the
' declarations that basWSHObjectModel needs to build, with nothing behind them.
Namespace Global.IWshRuntimeLibrary

    Public Interface WshShell
        Function CreateShortcut(ByVal PathLink As String) As Object
    End Interface

    Public Interface IWshShortcut
        Property TargetPath As String
        Property Arguments As String
        Property WorkingDirectory As String
        Property Hotkey As String
        Property WindowStyle As Integer
        Property Description As String
        Property IconLocation As String
        Sub Save()
    End Interface

End Namespace
