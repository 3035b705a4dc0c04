''' <summary>
''' 共通: 戻り値, 取得/保存の区分, データベース値の変換, 文字列の桁揃え, ユーザー名.
''' </summary>
Module basComm

    ' 戻り値.
    Public Enum eRetCode
        ok = 0
        failed = -1
    End Enum

    ' 取得/保存.
    Public Enum eGetSave
        eGet = 0
        eSave = 1
    End Enum

    ' 戻り値の受け取り用.
    Public pRetVal As eRetCode = eRetCode.ok

    '----------------------------------------------------------------------
    ' データベース値を数値にする (DBNull, Nothing は 0).
    Public Function pIn2Number(ByVal rValue As Object) As Long
        If rValue Is Nothing OrElse IsDBNull(rValue) Then
            Return 0
        End If
        ' CLng rounds halves to the nearest even number (2.5 gives 2, 3.5 gives 4) and throws for
        ' text that is not numeric.
        Return CLng(rValue)
    End Function

    '----------------------------------------------------------------------
    ' データベース値を文字列にする (DBNull, Nothing は rNullValue).
    Public Function pIn2String(ByVal rValue As Object, ByVal rTrim As Boolean, ByVal rNullValue As String, ByVal rUpper As Boolean) As String
        ' rNullValue goes through the same trim and upper-casing as a real value, so " x " with
        ' rTrim and rUpper set comes back as "X".
        If rValue Is Nothing OrElse IsDBNull(rValue) Then
            pIn2String = rNullValue
        Else
            pIn2String = CStr(rValue)
        End If
        ' 前後の空白を除く.
        If rTrim Then pIn2String = pIn2String.Trim
        ' 大文字にする.
        If rUpper Then pIn2String = pIn2String.ToUpper
    End Function

    '----------------------------------------------------------------------
    ' 右に空白を足して桁を揃える (全角は2桁と数える).
    Public Function pAddRightSpace(ByVal rText As String, ByVal rWidth As Integer) As String
        Dim rLen As Integer = 0
        ' Code points below U+0100 and half-width katakana U+FF61 to U+FF9F count as one column,
        ' and every other character counts as two.
        For Each rChar As Char In rText
            ' 半角: ASCII, Latin-1, 半角カナ.
            If AscW(rChar) < &H100 OrElse (AscW(rChar) >= &HFF61 AndAlso AscW(rChar) <= &HFF9F) Then
                rLen += 1
            Else
                rLen += 2
            End If
        Next
        ' Text already at or past rWidth gets no padding and is not cut; for example, "ab" plus
        ' one full-width character measures 4, so a width of 6 adds two spaces.
        Return rText & Space(Math.Max(rWidth - rLen, 0))
    End Function

    '----------------------------------------------------------------------
    ' ログオンユーザー名.
    Public Function pGetUserName() As String
        Return Environment.UserName
    End Function

End Module
