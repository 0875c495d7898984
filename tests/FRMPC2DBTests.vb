' GET DATA through the real form, served by the device stand-in stubs/device.sh. One class: the
' tests share DB2PC.ini, RECD.TXT and the download folder beside DB2PC.exe.
Public Class FRMPC2DBTests
    ''' <summary>
    ''' Every path below hangs off the folder of the assembly that holds FRMPC2DB, which is where
    ''' the form's files are expected.
    ''' </summary>
    Private ReadOnly strDir As String = Path.GetDirectoryName(GetType(FRMPC2DB).Assembly.Location)
    Private ReadOnly strDownload As String = Path.Combine(strDir, "download")
    Private ReadOnly strRecdFile As String = Path.Combine(strDir, "RECD.TXT")
    Private ReadOnly strPort As String = Path.Combine(strDir, "ttyDB2PC")
    Private ReadOnly strSampleV2 As String = Path.Combine(strDir, "stubs", "collection-v2.txt")

    <Fact>
    Public Sub ShownFormMakesDownloadFolder()
        ' The folder is removed first, so the assertion proves that showing the form created it.
        If Directory.Exists(strDownload) Then Directory.Delete(strDownload, True)
        Using frm As New FRMPC2DB
            frm.Show()
            Assert.True(Directory.Exists(strDownload))
        End Using
    End Sub

    <Fact>
    Public Sub Version2WritesHeaderAndAccountLines()
        Dim frm As FRMPC2DB = GetData(strPort, "2", strSampleV2)
        ' The header carries the account count 3 and the total 1750 = 500 + 750 + 500. Each
        ' record's last field is a running total (500, 1250, 1750), and the file closes with a
        ' Ctrl-Z line.
        Assert.Equal({"000000103,0000003,0001750         ,0012007,15122026,12340000",
                      "000000101,0000500,RAMESH KUMAR    ,0012500,01042026,0000500 ",
                      "000000102,0000750,SUNITA DEVI     ,0030750,15062025,0001250 ",
                      "000000103,0000500,ANIL SHARMA     ,0008000,20112026,0001750 ",
                      Chr(26)}, File.ReadAllLines(strRecdFile))
        ' GetData emptied the folder beforehand, so exactly one file of each kind comes from this
        ' run.
        Assert.Single(Directory.GetFiles(strDownload, "*.csv"))
        Assert.Single(Directory.GetFiles(strDownload, "*.txt"))
        ' The label shows the same total as the header's third field.
        Assert.Equal("0001750", frm.lbltotAmt.Text)
    End Sub

    <Fact>
    Public Sub Version1WritesHeaderAndAccountLines()
        Call GetData(strPort, "1", Path.Combine(strDir, "stubs", "collection-v1.txt"))
        ' Version 1 uses narrower numbers: the account is 6 digits instead of 9, and amounts are 6
        ' instead of 7. The name is padded wider, so the field stays 16 characters.
        Assert.Equal({"000103,000003,001750          ,012007,15122026,12340000",
                      "000101,000500,RAMESH KUMAR    ,012500,01042026,000500  ",
                      "000102,000750,SUNITA DEVI     ,030750,15062025,001250  ",
                      "000103,000500,ANIL SHARMA     ,008000,20112026,001750  ",
                      Chr(26)}, File.ReadAllLines(strRecdFile))
    End Sub

    ' Version=2 records are 55 characters long; a day of 26 accounts must give 26 lines, no more.
    <Fact>
    Public Sub Version2CountsEveryRecordOfALongDay()
        Dim strSample As String = File.ReadAllText(strSampleV2)
        Dim strLongDay As String = Path.Combine(strDir, "longday-v2.txt")
        ' The file is built from the first 55 characters (the header record), then 26 copies of
        ' characters 56 to 110 (the first account record), then CR and Ctrl-Z.
        File.WriteAllText(strLongDay, Mid$(strSample, 1, 55) & String.Concat(Enumerable.Repeat(Mid$(strSample, 56, 55), 26)) & vbCr & Chr(26))
        Call GetData(strPort, "2", strLongDay)
        ' The expected count is 1 header + 26 accounts + 1 Ctrl-Z line = 28.
        Assert.Equal(1 + 26 + 1, File.ReadAllLines(strRecdFile).Length)
    End Sub

    ' A port that cannot be opened, and a device that stops sending before its Ctrl-Z.
    <Fact>
    Public Sub FailedGetDataWritesNoFileAndEnablesButton()
        ' With no sample, no device is started, so opening this port fails.
        Using frm As FRMPC2DB = GetData(Path.Combine(strDir, "no-such-port"), "2", Nothing)
            ' GetData deleted RECD.TXT first, so its absence shows the failed run wrote nothing.
            Assert.False(File.Exists(strRecdFile))
            Assert.True(frm.CMDSENDDATA.Enabled)
        End Using
        Dim strCutShort As String = Path.Combine(strDir, "cutshort-v2.txt")
        ' 120 characters give two whole 55-character records plus 10 characters of a third, and no
        ' Ctrl-Z.
        File.WriteAllText(strCutShort, Mid$(File.ReadAllText(strSampleV2), 1, 120))
        Using frm As FRMPC2DB = GetData(strPort, "2", strCutShort)
            Assert.False(File.Exists(strRecdFile))
            Assert.True(frm.CMDSENDDATA.Enabled)
        End Using
    End Sub

    ' Writes DB2PC.ini, starts the device on strSample (if any), clicks GET DATA and stops the device.
    Private Function GetData(ByVal strComPort As String, ByVal strVersion As String, ByVal strSample As String) As FRMPC2DB
        Dim prcDevice As Process = Nothing
        File.WriteAllText(Path.Combine(strDir, "DB2PC.ini"), "ComPort=" & strComPort & vbLf & "Version=" & strVersion & vbLf & "RecdFileName=RECD.TXT" & vbLf)
        File.Delete(strRecdFile)
        If Directory.Exists(strDownload) Then Directory.Delete(strDownload, True)
        If strSample IsNot Nothing Then
            ' Each argument is quoted so that paths with spaces reach device.sh whole.
            prcDevice = Process.Start("bash", """" & Path.Combine(strDir, "stubs", "device.sh") & """ """ & strComPort & """ """ & strSample & """")
            ' The loop waits up to 100 × 50 ms = 5 s for the port file, then goes on even if it
            ' never appears.
            For intTry As Integer = 1 To 100
                If File.Exists(strComPort) Then Exit For
                Threading.Thread.Sleep(50)
            Next
        End If
        Dim frm As New FRMPC2DB
        frm.Show()
        ' The message boxes are closed from inside their own modal loops.
        Dim tmrBoxes As New Timer With {.Interval = 200}
        ' The timer ticks through the message loop that a modal box runs, so it still fires while
        ' PerformClick is blocked. It closes every open form except FRMPC2DB.
        AddHandler tmrBoxes.Tick, Sub() Array.ForEach(Application.OpenForms.Cast(Of Form).Where(Function(f) Not TypeOf f Is FRMPC2DB).ToArray(), Sub(f) f.Close())
        tmrBoxes.Start()
        frm.CMDSENDDATA.PerformClick()
        ' Disposing the timer stops the ticks, so later tests' forms are left alone.
        tmrBoxes.Dispose()
        If prcDevice IsNot Nothing Then
            ' The device is stopped by its id and then awaited, so the port is free before the
            ' next test rewrites DB2PC.ini.
            Process.Start("kill", CStr(prcDevice.Id)).WaitForExit()
            prcDevice.WaitForExit()
        End If
        ' The form is returned undisposed, so callers wanting cleanup wrap it in Using.
        Return frm
    End Function
End Class
