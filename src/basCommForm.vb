''' <summary>
''' Saves a form's left and top to a per-form file of KEY:value lines in the settings folder, or
''' reads them back. A load with no file returns failed; otherwise the function ends with 0.
''' </summary>
Public Module basCommForm

    'フォームの画面構成 (フラグで選んだ項目) を、フォーム名の ini に保存復帰
    Public Function pGetSaveFormSetting(ByVal bolGet As basComm.eGetSave, ByVal frm As Form,
        ByVal bolSize As Boolean, ByVal bolWindowState As Boolean, ByVal bolLocation As Boolean,
        ByVal bolFont As Boolean, ByVal bolBackColor As Boolean, ByVal bolTopMost As Boolean,
        ByVal bolOpacity As Boolean) As basComm.eRetCode
        Dim strPath As String = basFile.pGetPath2GalratecAppExeRoute()
        ' Creating the folder first lets the save branch write without a missing-directory error.
        basFile.pCreatePath(strPath)
        Dim strFileName As String = strPath & "\" & frm.Name & ".ini"

        If bolGet = basComm.eGetSave.eGet Then
            'ファイルがなければ,失敗で戻る
            If IO.File.Exists(strFileName) = False Then Return basComm.eRetCode.failed
            For Each strGotLine As String In IO.File.ReadAllLines(strFileName)
                Dim intScan As Integer = InStr(strGotLine, ":")
                If intScan > 0 AndAlso bolLocation Then
                    ' Mid up to intScan keeps the colon, so "LEFT:40" matches "LEFT:" and 40
                    ' becomes Left; keys are case-sensitive.
                    Select Case Mid(strGotLine, 1, intScan)
                        Case "LEFT:" : frm.Left = basComm.pcNumeric(Mid(strGotLine, intScan + 1))
                        Case "TOP:" : frm.Top = basComm.pcNumeric(Mid(strGotLine, intScan + 1))
                    End Select
                End If
            Next
        ElseIf bolLocation Then
            IO.File.WriteAllText(strFileName, "LEFT:" & frm.Left & vbCrLf & "TOP:" & frm.Top & vbCrLf)
        End If
    End Function

End Module
