' Copies either the primary screen or the foreground window to the clipboard as a bitmap, and can
' start Paint. Before each capture the form hides itself and pumps messages so that it is not in
' the image, then shows itself again. Load and close restore and save the form layout through
' shared helpers, then the ChkPaint state through a per-form ini file. CaptureActiveWindow chains
' Win32 calls: it gets the foreground handle, that window's DC and its rectangle, then BitBlts
' into a bitmap's DC.
Option Explicit On
Option Strict On

Public Class frmCapture

    ''' <summary>
    ''' Raster operation code passed to BitBlt so the source pixels are copied unchanged.
    ''' </summary>
    Private Const SRCCOPY As Integer = &HCC0020

    Private Declare Function GetDC Lib "user32.dll" (ByVal hwnd As IntPtr) As IntPtr
    Private Declare Function BitBlt Lib "gdi32.dll" (ByVal hDestDC As IntPtr,
     ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer,
     ByVal nHeight As Integer, ByVal hSrcDC As IntPtr, ByVal xSrc As Integer,
     ByVal ySrc As Integer, ByVal dwRop As Integer) As Integer
    Private Declare Function ReleaseDC Lib "user32.dll" (ByVal hwnd As IntPtr,
     ByVal hdc As IntPtr) As IntPtr
    Private Declare Function GetWindowDC Lib "user32.dll" (ByVal hwnd As IntPtr) As IntPtr
    Private Declare Function GetForegroundWindow Lib "user32.dll" () As IntPtr
    Private Declare Function GetWindowRect Lib "user32.dll" (ByVal hwnd As IntPtr,
        ByRef lpRect As RECT) As Integer

    ''' <summary>
    ''' Matches the Win32 RECT layout that GetWindowRect fills in screen coordinates, so width is
    ''' right minus left.
    ''' </summary>
    Private Structure RECT
        Public left As Integer
        Public top As Integer
        Public right As Integer
        Public bottom As Integer
    End Structure


    ''' <summary>
    ''' Shared layout is saved before this form's own settings, and Load restores them in the same
    ''' order.
    ''' </summary>
    Private Sub frmCapture_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        '画面構成を保存
        basCommForm.pGetSaveFormSetting(basComm.eGetSave.eSave, Me, False, False, True, False, False, False, False)
        '独自分を保存
        GetSaveFormSetting(basComm.eGetSave.eSave)
    End Sub

    Private Sub frmCapture_Load(sender As Object, e As EventArgs) Handles Me.Load
        '画面構成復帰
        basCommForm.pGetSaveFormSetting(basComm.eGetSave.eGet, Me, False, False, True, False, False, False, False)
        '独自分を復帰
        GetSaveFormSetting(basComm.eGetSave.eGet)
    End Sub

    '終了ボタンクリック
    Private Sub CmdClose_Click(sender As Object, e As EventArgs) Handles CmdClose.Click
        Me.Close()
    End Sub

    '画面全体
    Private Sub CmdAll_Click(sender As Object, e As EventArgs) Handles CmdAll.Click
        Dim ScreenRect As Rectangle
        Dim bolError As Boolean = False   '成否

        Me.Visible = False
        ' Pumps messages so the hidden form is repainted away before the screen is read.
        Application.DoEvents()

        ' Only the primary monitor is captured, so a 1920x1080 primary gives a 1920x1080 bitmap
        ' whatever other screens exist.
        ScreenRect = Screen.PrimaryScreen.Bounds
        Dim bmp As Bitmap = New Bitmap(ScreenRect.Width, ScreenRect.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(bmp)
            Try
                g.CopyFromScreen(ScreenRect.X, ScreenRect.Y, 0, 0, ScreenRect.Size, CopyPixelOperation.SourceCopy)
            Catch ex As Exception
                bolError = True
            End Try
        End Using

        ' When the copy fails, the clipboard keeps its earlier content and no message is shown.
        If bolError Then
        Else
            Clipboard.Clear()
            Application.DoEvents()
            Clipboard.SetImage(bmp)
        End If

        Me.Visible = True
    End Sub

    '現在のフォーム
    Private Sub CmdForm_Click(sender As Object, e As EventArgs) Handles CmdForm.Click
        Dim bolError As Boolean = False   '成否
        Dim bmp As Bitmap = Nothing     'ビットマップデータ

        Me.Visible = False
        Application.DoEvents()

        'ビットマップデータを取得
        Try
            ' Because the form is hidden first, this captures whichever window is in the
            ' foreground after hiding.
            bmp = CaptureActiveWindow()
        Catch ex As Exception
            bolError = True
        End Try

        If bolError Then
        Else
            Clipboard.Clear()
            Clipboard.SetImage(bmp)
        End If

        Me.Visible = True
        Application.DoEvents()
    End Sub

    Public Function CaptureActiveWindow() As Bitmap
        'アクティブなウィンドウのウィンドウハンドルを取得する
        Dim hwnd As IntPtr = GetForegroundWindow()

        'ウィンドウのデバイスコンテキストを取得する
        Dim hdc As IntPtr = GetWindowDC(hwnd)

        '座標を取得する
        Dim r As New RECT()
        ' GetWindowDC covers the whole window including its frame, so the size comes from the
        ' outer rectangle: for example, left 100 and right 900 give a width of 800.
        GetWindowRect(hwnd, r)

        'キャプチャする
        'Bitmapの作成
        Dim bmp As New Bitmap(r.right - r.left, r.bottom - r.top)
        Dim g = Graphics.FromImage(bmp)
        ' BitBlt needs a raw HDC for the destination, so the Graphics lends its own, and that HDC
        ' must be released before the Graphics is disposed.
        Dim memoryHdc As IntPtr = g.GetHdc()
        BitBlt(memoryHdc, 0, 0,
            bmp.Width, bmp.Height, hdc, 0, 0, SRCCOPY)
        g.ReleaseHdc(memoryHdc)
        'イメージの描画
        g.Dispose()

        '後始末
        ReleaseDC(hwnd, hdc)

        ' The caller owns the returned bitmap.
        Return bmp
    End Function

    'フォーム設定を保存復帰
    Private Function GetSaveFormSetting(ByVal bolGet As basComm.eGetSave) As basComm.eRetCode
        Dim strErrMess As String = ""
        Dim strGotLine As String = ""
        Dim intScan As Integer = 0
        Dim dblNumData As Double = 0.0#
        Dim strStringData As String = ""
        Dim strPath As String = ""
        Dim strItemName As String = ""
        Dim strFileName As String = ""
        Dim bolBln As Boolean = False

        'パス
        strPath = basFile.pGetPath2GalratecAppExeRoute()
        'フォルダは必ずある状態にする
        basFile.pCreatePath(strPath)

        'ファイル名
        strFileName = strPath & "\" & Me.Name & "c.ini"

        ' The settings file is the form's Name plus "c.ini" in the application folder, read on Get
        ' and rewritten on Save.
        If bolGet = basComm.eGetSave.eGet Then
            'ファイルがなければ,失敗で戻る
            If IO.File.Exists(strFileName) = False Then
                ' A missing file, such as on first run, returns failed without showing a message.
                GetSaveFormSetting = basComm.eRetCode.failed
                Exit Function
            End If
            ' This Do runs only once, so Exit Do acts as a single-pass block around the read.
            Do
                Try
                    'ファイルから読む
                    Using sr1 As New IO.StreamReader(strFileName)
                        Do
                            '1行読込み
                            strGotLine = sr1.ReadLine()
                            ' At end of file ReadLine returns Nothing, which VB compares equal to
                            ' "", so the last pass does nothing before the loop ends.
                            If strGotLine = "" Then
                                '何もしない
                            Else
                                '項目の読込み
                                intScan = InStr(strGotLine, ":")
                                If intScan > 0 Then
                                    ' The item name keeps its colon: for "CHKPAINT:True", intScan
                                    ' is 9, the name is "CHKPAINT:" and the data is "True".
                                    ' Separator lines contain no colon and are skipped.
                                    strItemName = Mid(strGotLine, 1, intScan)
                                    'データの取り出し
                                    dblNumData = basComm.pcNumeric(Mid(strGotLine, intScan + 1))
                                    strStringData = basComm.pIn2String(Mid(strGotLine, intScan + 1), False, "", False)
                                    'Boolean つまり Bln は比較して
                                    If UCase(strStringData) = "TRUE" Then bolBln = True Else bolBln = False

                                    If strItemName = "CHKPAINT:" Then
                                        Me.ChkPaint.Checked = bolBln
                                    End If
                                End If
                            End If
                        Loop Until strGotLine Is Nothing
                    End Using
                Catch ex As Exception
                    strErrMess = "ファイルからのデータ取得エラー"
                End Try

                Exit Do
            Loop
        Else
            ' The old file is deleted first, and if it still exists the function returns without
            ' writing or reporting anything.
            If IO.File.Exists(strFileName) Then
                IO.File.Delete(strFileName)
                If IO.File.Exists(strFileName) Then Exit Function
            End If

            Try
                ' Writes in Shift-JIS and overwrites, producing a separator line, the CHKPAINT
                ' line, then another separator.
                Using sw1 As New IO.StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift-JIS"))
                    sw1.WriteLine("-------------------")
                    sw1.Write("CHKPAINT:" & Me.ChkPaint.Checked.ToString & vbCrLf)
                    sw1.WriteLine("-------------------")
                End Using
            Catch e As MissingMethodException
                strErrMess = e.Message
            Catch ex As Exception
                strErrMess = ex.Message
            End Try
        End If
        ' An error from either branch is shown once, with a common prefix, in a critical message
        ' box.
        If strErrMess <> "" Then
            strErrMess = "画面情報読み込み/保存に失敗しました." & vbCrLf & strErrMess
            MsgBox(strErrMess, MsgBoxStyle.Critical, "確認")
        End If
    End Function

    Private Sub CmdMSPaint_Click(sender As Object, e As EventArgs) Handles CmdMSPaint.Click
        Try
            ' Starts Paint through the shell, and a launch failure only shows a message.
            System.Diagnostics.Process.Start("mspaint.exe")
        Catch ex As Exception
            MsgBox("MSPaint起動に失敗しました.", MsgBoxStyle.Critical, "確認")
        End Try
    End Sub

End Class
