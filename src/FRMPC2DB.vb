' Downloads a block of fixed-width records from a serial device and turns it into a
' comma-separated file. The send button's handler opens the port and reads characters until a
' Ctrl-Z arrives. It leaves the whole received text in lblDisplay, which CreateFile then slices
' into one header line and data lines using the layout chosen by strVer. The finished file is
' written beside the program and copied as a timestamped pair into the download folder made when
' the form loads. The form then closes, which also closes the port.
Imports System.IO

Public Class FRMPC2DB
    Dim lastAccCode, NoofVisits, totamtcollected As String
    Dim space10, branchcode, agentcode, strdate, passcode, holidaylock As String
    ''' <summary>
    ''' Pieces of the data record being converted; CreateFile overwrites them for every record, so
    ''' after a run they hold only the last record.
    ''' </summary>
    Dim accno, CollectionAmt, AccName, AmtDeposited, AccDate, DayTotalAmount, Space2 As String
    Dim strEof As String
    Dim IndexLine As String
    Dim Dataline As String
    Dim strdata As String
    Dim NoofRecords As Long
    Dim strSysdateTime As String

    Private Sub CMDSENDDATA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDSENDDATA.Click
        Dim Outputmessage As String
        Dim RecBuffer As String

        ' Disabled for the whole transfer because DoEvents in the read loop could otherwise let a
        ' second click start another download on the same port; both the success path and the
        ' Catch re-enable it.
        CMDSENDDATA.Enabled = False

        Try
            ReadIni()

            ' A port left open by an earlier run is closed first, since SerialPort rejects a
            ' PortName change while it is open.
            If IoPort.IsOpen = True Then IoPort.Close()
            With IoPort
                .PortName = strComPort
                .Handshake = IO.Ports.Handshake.None
                .RtsEnable = True

                .BaudRate = 2400
                .DataBits = 8
                .Parity = IO.Ports.Parity.None
                .StopBits = IO.Ports.StopBits.One
                ' A device that stops sending before its Ctrl-Z makes ReadChar throw instead of hanging.
                .ReadTimeout = 5000

                .Open()
                ' A single "0" is written, and the code waits half a second before the first read.
                .Write("0")
                Sleep(500)
                Do
                    ' Each character is prepended to the label, so the label shows the newest data
                    ' first while RecBuffer keeps arrival order; the Ctrl-Z that ends the loop is
                    ' itself appended to the buffer.
                    Outputmessage = Chr(.ReadChar)
                    lblDisplay.Text = Outputmessage & lblDisplay.Text
                    RecBuffer = RecBuffer & Outputmessage
                    Application.DoEvents()

                Loop Until Asc(Outputmessage) = 26
                ' The label is replaced with the buffer in arrival order because CreateFile parses
                ' lblDisplay.Text, not RecBuffer.
                lblDisplay.Text = RecBuffer
                Application.DoEvents()

                MessageBox.Show("Download Data Completed!!! Now Generating File. Please Wait. ", "Start Process!", MessageBoxButtons.OK)
                'Process
                Call CreateFile()
            End With
            Me.CMDSENDDATA.Enabled = True
        Catch OBJEXCEPTION As Exception
            MessageBox.Show(OBJEXCEPTION.Message, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Closing the port here lets the next click reopen it.
            If IoPort.IsOpen = True Then IoPort.Close()
            Me.CMDSENDDATA.Enabled = True
        End Try
    End Sub
    Private Sub CreateFile()
        Dim nRecs As Integer
        Dim intCtr As Long = 0
        Dim Ctr As Long = 0
        Dim strCollectionAmt As String
        Dim strNoofVisits As String
        ' A strVer of 2 selects 55-character records; any other value selects 50-character records
        ' with narrower fields.
        If strVer = 2 Then


            Try
                ' A StreamWriter given only a path replaces any earlier file of that name.
                Dim filewrite As New StreamWriter(My.Application.Info.DirectoryPath & "\" & strRecdFileName)

                ' Two trailing characters, the last being the Ctrl-Z, are excluded before
                ' dividing; for example, 552 characters give (552-2)/55 = 10, one header and nine
                ' data records. The Double quotient is rounded when stored in the Integer, so a
                ' partial tail can count as a record, and Mid$ then returns short or empty fields.
                nRecs = ((Len(lblDisplay.Text)) - 2) / 55
                ProgressBar1.Value = 1
                ' The maximum is half again the record count, so the bar stays in range while it
                ' starts at 1 and rises once per data record.
                ProgressBar1.Maximum = nRecs * 1.5
                Do Until intCtr >= nRecs
                    Select Case intCtr
                        Case 0
                            ' Record 0 is a header: its slices are rearranged into comma-separated
                            ' fields, some adjacent slices are joined with no separator, and two
                            ' slices are shown in the total labels.
                            strNoofVisits = Mid$(Me.lblDisplay.Text, 7, 9)
                            strCollectionAmt = Mid$(Me.lblDisplay.Text, 17, 7)
                            IndexLine = Mid$(Me.lblDisplay.Text, 1, 9) & "," & Mid$(Me.lblDisplay.Text, 10, 7) & "," & Mid$(Me.lblDisplay.Text, 17, 7) & Space(9) & "," & Mid$(Me.lblDisplay.Text, 33, 4) & Mid$(Me.lblDisplay.Text, 37, 3) & "," & Mid$(Me.lblDisplay.Text, 40, 8) & "," & Mid$(Me.lblDisplay.Text, 48, 4) & Mid$(Me.lblDisplay.Text, 52, 4)
                            filewrite.WriteLine(IndexLine)
                            intCtr = intCtr + 1
                            lbltotAmt.Text = strCollectionAmt
                            lblTotRec.Text = strNoofVisits
                        Case Else
                            ' Record k starts at 1-based position k*55+1; for k=2, Ctr=111 and the
                            ' fields take characters 111-119, 120-126, 127-142, 143-149, 150-157
                            ' and 158-164, leaving character 165 unread.
                            Ctr = (intCtr * 55) + 1
                            accno = Mid$(Me.lblDisplay.Text, Ctr, 9) + ","
                            CollectionAmt = Mid$(Me.lblDisplay.Text, Ctr + 9, 7) + ","
                            AccName = Mid$(Me.lblDisplay.Text, Ctr + 16, 16) + ","
                            AmtDeposited = Mid$(Me.lblDisplay.Text, Ctr + 32, 7) + ","
                            AccDate = Mid$(Me.lblDisplay.Text, Ctr + 39, 8) + ","
                            DayTotalAmount = Mid$(Me.lblDisplay.Text, Ctr + 47, 7)
                            ' Each data line of this layout ends with one space after the last
                            ' field.
                            Space2 = Space(1)


                            Dataline = accno & CollectionAmt & AccName & AmtDeposited & AccDate & DayTotalAmount & Space2
                            filewrite.WriteLine(Dataline)
                            intCtr = intCtr + 1
                            ProgressBar1.Value = ProgressBar1.Value + 1
                            lblTotRec.Text = intCtr
                    End Select
                Loop
                ' A Ctrl-Z line ends the file, matching the terminator the device sends.
                filewrite.WriteLine(Chr(26))
                filewrite.Close()
                MsgBox("Process Completed Succesfully, File " & strRecdFileName & " created in " + My.Application.Info.DirectoryPath, vbInformation)
                If File.Exists(My.Application.Info.DirectoryPath & "\" & strRecdFileName) Then
                    ' Stamped copies go into the download folder made in FRMPC2DB_Load; "hh" gives
                    ' a 12-hour clock, and File.Copy without overwrite fails if a copy with that
                    ' stamp already exists.
                    File.Copy(My.Application.Info.DirectoryPath & "\" & strRecdFileName, My.Application.Info.DirectoryPath & "\download" & "\" & Format(Today.Date, "ddMMyyyy") & "_" & Format(TimeOfDay, "hhmmss") & ".csv")
                    File.Copy(My.Application.Info.DirectoryPath & "\" & strRecdFileName, My.Application.Info.DirectoryPath & "\download" & "\" & Format(Today.Date, "ddMMyyyy") & "_" & Format(TimeOfDay, "hhmmss") & ".txt")
                End If
                ' Closing the form raises FormClosed, which closes the port that stayed open after
                ' the download.
                Me.Close()
            Catch ex As Exception
                ' The port is closed here too, since the form stays open after a failed
                ' conversion.
                If IoPort.IsOpen = True Then IoPort.Close()
                MsgBox(ex.Message & "Error While Generating the File " & strRecdFileName, vbCritical)
            End Try
        Else
            Try
                Dim filewrite As New StreamWriter(My.Application.Info.DirectoryPath & "\" & strRecdFileName)

                ' The same counting rule applies to 50-character records: 502 characters give
                ' (502-2)/50 = 10.
                nRecs = ((Len(lblDisplay.Text)) - 2) / 50
                ProgressBar1.Maximum = nRecs * 1.5
                ProgressBar1.Value = 1
                Do Until intCtr >= nRecs
                    Select Case intCtr
                        Case 0
                            strNoofVisits = Mid$(Me.lblDisplay.Text, 7, 6)
                            strCollectionAmt = Mid$(Me.lblDisplay.Text, 13, 6)
                            IndexLine = Mid$(Me.lblDisplay.Text, 1, 6) & "," & Mid$(Me.lblDisplay.Text, 7, 6) & "," & Mid$(Me.lblDisplay.Text, 13, 6) & Space(10) & "," & Mid$(Me.lblDisplay.Text, 29, 3) & Mid$(Me.lblDisplay.Text, 32, 3) & "," & Mid$(Me.lblDisplay.Text, 35, 8) & "," & Mid$(Me.lblDisplay.Text, 43, 4) & Mid$(Me.lblDisplay.Text, 47, 4)
                            filewrite.WriteLine(IndexLine)
                            lbltotAmt.Text = strCollectionAmt
                        Case Else
                            ' For k=2, Ctr=101 and the fields take characters 101-106, 107-112,
                            ' 113-128, 129-134, 135-142 and 143-148; characters 149-150 are
                            ' skipped, and two spaces end the line.
                            Ctr = (intCtr * 50) + 1
                            accno = Mid$(Me.lblDisplay.Text, Ctr, 6) + ","
                            CollectionAmt = Mid$(Me.lblDisplay.Text, Ctr + 6, 6) + ","
                            AccName = Mid$(Me.lblDisplay.Text, Ctr + 12, 16) + ","
                            AmtDeposited = Mid$(Me.lblDisplay.Text, Ctr + 28, 6) + ","
                            AccDate = Mid$(Me.lblDisplay.Text, Ctr + 34, 8) + ","
                            DayTotalAmount = Mid$(Me.lblDisplay.Text, Ctr + 42, 6)
                            Space2 = Space(2)

                            Dataline = accno & CollectionAmt & AccName & AmtDeposited & AccDate & DayTotalAmount & Space2
                            filewrite.WriteLine(Dataline)
                            ProgressBar1.Value = ProgressBar1.Value + 1
                    End Select
                    ' Here the counter advances after the Select for both the header and data
                    ' records, which gives the same count as the 55-character branch.
                    intCtr = intCtr + 1
                    lblTotRec.Text = intCtr

                Loop
                filewrite.WriteLine(Chr(26))
                filewrite.Close()

                MsgBox("Process Completed Succesfully, File " & strRecdFileName & " created in " + My.Application.Info.DirectoryPath, vbInformation)
                If File.Exists(My.Application.Info.DirectoryPath & "\" & strRecdFileName) Then
                    File.Copy(My.Application.Info.DirectoryPath & "\" & strRecdFileName, My.Application.Info.DirectoryPath & "\download" & "\" & Format(Today.Date, "ddMMyyyy") & "_" & Format(TimeOfDay, "hhmmss") & ".csv")
                    File.Copy(My.Application.Info.DirectoryPath & "\" & strRecdFileName, My.Application.Info.DirectoryPath & "\download" & "\" & Format(Today.Date, "ddMMyyyy") & "_" & Format(TimeOfDay, "hhmmss") & ".txt")
                End If
                Me.Close()
            Catch ex As Exception
                If IoPort.IsOpen = True Then IoPort.Close()
                MsgBox(ex.Message & "Error While Generating the File " & strRecdFileName, vbCritical)
            End Try

        End If
       
    End Sub

    Private Sub FRMPC2DB_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closes the port on every form close, including the one CreateFile triggers after a
        ' successful conversion.
        If IoPort.IsOpen = True Then IoPort.Close()
    End Sub

    Private Sub lblDisplay_Click(sender As Object, e As System.EventArgs) Handles lblDisplay.Click

    End Sub

    Private Sub FRMPC2DB_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' The download folder must exist before CreateFile copies into it.
        If Directory.Exists(My.Application.Info.DirectoryPath & "\download") = False Then Directory.CreateDirectory(My.Application.Info.DirectoryPath() & "\download")
    End Sub
End Class
