''' <summary>
''' Access データベース (.mdb) への OLE DB 接続.
''' </summary>
Module basAccessDB

    ' MDBに接続する. rReadOnly で読み取り専用.
    Public Function pOLEDBConnectDB(ByVal rFile As String, ByRef rConn As OleDb.OleDbConnection,
                                    ByVal rUser As String, ByVal rPassword As String, ByVal rReadOnly As Boolean) As basComm.eRetCode
        ' 接続文字列.
        Dim rConnStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & rFile & ";"
        ' Each optional key is added only for a non-empty value, so with empty user and password
        ' the string holds just the provider and Data Source.
        If rUser.Length > 0 Then rConnStr &= "User ID=" & rUser & ";"
        If rPassword.Length > 0 Then rConnStr &= "Jet OLEDB:Database Password=" & rPassword & ";"
        If rReadOnly Then rConnStr &= "Mode=Read;"

        Try
            ' Any failure to build or open the connection returns failed and drops the exception;
            ' on ok, rConn holds the opened connection for the caller.
            rConn = New OleDb.OleDbConnection(rConnStr)
            rConn.Open()
            Return basComm.eRetCode.ok
        Catch ex As Exception
            Return basComm.eRetCode.failed
        End Try
    End Function

End Module
