' Stand-in: WMI (System.Management). There is no WMI here; the class Win32_Process is read from
' this machine's own process table, each process with its id and the user who owns it.
Imports Mono.Unix

Namespace Global.System.Management

    Public Class ManagementClass
        Public Sub New(ByVal path As String)
        End Sub

        Public Function GetInstances() As ManagementObjectCollection
            Return New ManagementObjectCollection(Diagnostics.Process.GetProcesses())
        End Function
    End Class

    Public Class ManagementObjectCollection
        Implements Collections.IEnumerable

        Private ReadOnly mObjects As New Collections.Generic.List(Of ManagementObject)

        Friend Sub New(ByVal rProcesses As Diagnostics.Process())
            For Each rProcess As Diagnostics.Process In rProcesses
                mObjects.Add(New ManagementObject(rProcess.Id))
            Next
        End Sub

        Public Function GetEnumerator() As Collections.IEnumerator Implements Collections.IEnumerable.GetEnumerator
            Return mObjects.GetEnumerator()
        End Function
    End Class

    Public Class ManagementObject
        Private ReadOnly mProcessId As Integer

        Friend Sub New(ByVal rProcessId As Integer)
            mProcessId = rProcessId
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                If propertyName <> "ProcessId" Then Throw New ArgumentException(propertyName)
                Return CUInt(mProcessId)
            End Get
        End Property

        ' GetOwner: the owner's user name into args(0) and the domain into args(1); 0 on success.
        Public Function InvokeMethod(ByVal methodName As String, ByVal args As Object()) As Object
            If methodName <> "GetOwner" Then Throw New ArgumentException(methodName)
            Try
                args(0) = New UnixFileInfo("/proc/" & mProcessId).OwnerUser.UserName
                args(1) = Environment.UserDomainName
                Return 0UI
            Catch ex As Exception
                ' The process has ended since it was listed.
                args(0) = Nothing
                args(1) = Nothing
                Return 8UI
            End Try
        End Function
    End Class

End Namespace
