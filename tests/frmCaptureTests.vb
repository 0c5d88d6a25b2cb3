' The jobs of the capture bar, run through frmCapture as the program shows it (under an X display).
Public Class frmCaptureTests

    Private ReadOnly strPath As String = basFile.pGetPath2GalratecAppExeRoute()

    ''' <summary>
    ''' Showing the form and then calling DoEvents lets the Load handlers run and the window appear
    ''' before a test touches any controls.
    ''' </summary>
    Private Function ShowBar() As frmCapture
        Dim frm As New frmCapture()
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>
    ''' Looks a control up by name among the form's direct children only; an unknown name gives
    ''' Nothing.
    ''' </summary>
    Private Function Control(Of T As Control)(ByVal frm As Form, ByVal strName As String) As T
        Return CType(frm.Controls(strName), T)
    End Function

    <Fact>
    Public Sub OpenRestoresWhatTheLastCloseSaved()
        Dim frm As frmCapture = ShowBar()
        frm.Location = New Point(150, 120)
        Control(Of CheckBox)(frm, "ChkPaint").Checked = True
        ' Closing through the button is expected to save both the location and the check box
        ' state, which the next show reads back.
        Control(Of Button)(frm, "CmdClose").PerformClick()

        frm = ShowBar()
        Assert.Equal(New Point(150, 120), frm.Location)
        Assert.True(Control(Of CheckBox)(frm, "ChkPaint").Checked)
        frm.Close()
    End Sub

    <Fact>
    Public Sub AllLeavesAnImageOnTheClipboard()
        Clipboard.Clear()
        Dim frm As frmCapture = ShowBar()
        Control(Of Button)(frm, "CmdAll").PerformClick()
        Assert.True(Clipboard.ContainsImage())
        Assert.True(frm.Visible)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ActCapturesTheWindowWithTheFocus()
        Dim frm As New frmCapture()
        Dim frmOther As New Form With {.BackColor = Color.Red, .ClientSize = New Size(200, 100)}
        frmOther.Show()
        frmOther.Activate()
        ' Waits until the other form is active and has been shown for half a second, giving up
        ' after five seconds.
        Dim dteEnd As Date = Now.AddSeconds(5)
        Dim dteShown As Date = Now.AddSeconds(0.5)
        Do While (Form.ActiveForm IsNot frmOther OrElse Now < dteShown) AndAlso Now < dteEnd
            Application.DoEvents()
        Loop
        Dim bmp As Bitmap = frm.CaptureActiveWindow()
        frmOther.Close()
        ' The capture should cover only the client area, so pixel 100,50, the centre of the
        ' 200x100 area, must be red.
        Assert.Equal(frmOther.ClientSize, bmp.Size)
        Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(100, 50).ToArgb())
    End Sub

    <Fact>
    Public Sub PStartsThePaintProgram()
        ' The test expects the launched program to create this log file, and polls for it for up
        ' to five seconds.
        Dim strLog As String = IO.Path.Combine(IO.Path.GetTempPath(), "mspaint-stand-in.log")
        IO.File.Delete(strLog)
        Dim frm As frmCapture = ShowBar()
        Control(Of Button)(frm, "CmdMSPaint").PerformClick()
        Dim dteEnd As Date = Now.AddSeconds(5)
        Do Until IO.File.Exists(strLog) OrElse Now > dteEnd
            Threading.Thread.Sleep(100)
        Loop
        frm.Close()
        Assert.True(IO.File.Exists(strLog))
    End Sub

    <Fact>
    Public Sub NumericIsTheNumberInTheTextOrZero()
        Assert.Equal(300.0, basComm.pcNumeric("300"))
        Assert.Equal(0.0, basComm.pcNumeric("True"))
    End Sub

    <Fact>
    Public Sub SettingsReadSkipsLinesWithoutAColonAndMissingFilesLeaveTheDefaults()
        ' The check box setting comes from its own file, and lines without a colon, such as the
        ' dashes and the bare key, must be ignored.
        IO.File.WriteAllLines(strPath & "/frmCapturec.ini", {"-------------------", "CHKPAINT", "CHKPAINT:True"})
        IO.File.WriteAllLines(strPath & "/frmCapture.ini", {"-------------------", "LEFT:40", "TOP:30"})
        Dim frm As frmCapture = ShowBar()
        Assert.True(Control(Of CheckBox)(frm, "ChkPaint").Checked)
        Assert.Equal(New Point(40, 30), frm.Location)
        frm.Dispose()

        ' With both files gone, the form should fall back to the unchecked default.
        IO.File.Delete(strPath & "/frmCapturec.ini")
        IO.File.Delete(strPath & "/frmCapture.ini")
        frm = ShowBar()
        Assert.False(Control(Of CheckBox)(frm, "ChkPaint").Checked)
        frm.Dispose()
    End Sub

End Class
