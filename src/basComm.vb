''' <summary>
''' Small shared helpers: a load-or-save selector, a failure return code, and conversions of setting
''' text to a number or a default.
''' </summary>
Public Module basComm

    '取得/保存の指定
    Public Enum eGetSave
        eGet
        eSave
    End Enum

    '戻り値 (正常時は 0 のまま)
    Public Enum eRetCode
        failed = -1
    End Enum

    '文字列中の数値 (数値がなければ 0)
    Public Function pcNumeric(ByVal strData As String) As Double
        ' Val stops at the first character that is not part of a number, so "300" gives 300.
        Return Val(strData)
    End Function

    '項目の値を文字列で返す (空なら strDefault)
    Public Function pIn2String(ByVal strData As String, ByVal bolTrim As Boolean, ByVal strDefault As String, ByVal bolUpper As Boolean) As String
        If strData = "" Then Return strDefault
        Return strData
    End Function

End Module
