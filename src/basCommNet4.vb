' Gives a delay that keeps the UI responsive by pumping messages between 10 ms sleeps, and a URL
' decode that falls back to its input on error.
Option Explicit On
Option Strict On

Module basCommNet4
    'Sleep機能を使用して遅延を設ける
    Public Sub pSleepDoEvents(ByVal mSec As Long)
        Dim cnt As Long

        '終了時間を超えるまで
        For cnt = 0 To (mSec - 1) Step 10

            Threading.Thread.Sleep(10)
            Application.DoEvents()
        Next


    End Sub
    '---------------------------------------------------------------------------------
    'URLデコード
    Public Function pURLDecode(ByVal strIn As String) As String
        pURLDecode = strIn
        Try
            pURLDecode = Net.WebUtility.UrlDecode(strIn)
        Catch ex As Exception
            'System.Net.WebUtility.UrlDecode()が例外をスローしても、
            'なにもしない
        End Try
    End Function

End Module
