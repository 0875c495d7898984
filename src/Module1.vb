''' <summary>
''' Holds the three settings read from DB2PC.ini beside the executable. ReadIni fills the shared
''' public strings, so it must run before any code reads them; keys missing from the file leave
''' their field Nothing.
''' </summary>
Module Module1
    Public strComPort, strVer, strRecdFileName As String

    Public Sub ReadIni()
        Dim strLine As String
        Dim intPos As Integer
        ' One Key=Value a line; a [section] header or a blank line has no "=" and is passed over.
        For Each strLine In IO.File.ReadAllLines(My.Application.Info.DirectoryPath & "\DB2PC.ini")
            intPos = InStr(strLine, "=")
            If intPos > 0 Then
                ' The line is split at its first "=", and both halves are trimmed, so " Version =
                ' 2 " sets strVer to "2". Unknown keys are ignored, and a repeated key is
                ' overwritten, so the last one wins.
                Select Case Trim(Mid$(strLine, 1, intPos - 1))
                    Case "ComPort" : strComPort = Trim(Mid$(strLine, intPos + 1))
                    Case "Version" : strVer = Trim(Mid$(strLine, intPos + 1))
                    Case "RecdFileName" : strRecdFileName = Trim(Mid$(strLine, intPos + 1))
                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' This blocks the calling thread, so a form on that thread does not repaint while it waits.
    ''' </summary>
    Public Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub
End Module
