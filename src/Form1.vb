''' <summary>
''' Drives a USB serial converter through the FT_ driver functions and logs each step into two list
''' boxes. Button5 opens the device by its description and configures it. The handle it leaves in
''' lngHandle is then shared by the write, status and read calls in Button3_Click_1 and Timer2_Tick,
''' and Button8 closes it. Each exchange writes one character, polls until received bytes are
''' waiting, then reads exactly that many. Button7 starts both timers, and the field x is the
''' counter that caps Timer2's sends; Timer1 resets it and Button2 clears it when stopping the
''' timers.
''' </summary>
<ComClass()> _
Public Class Form1
    Dim ModemStatus As Int32
    ' global modem status value
    Dim ftStatus As Object
    ' global FTDI Status value
    Dim Value As Integer = 0
    Dim datab As Byte
    Dim valeur As Integer = 0
    Dim intMask As Byte
    Dim intMode As Byte
    ''' <summary>
    ''' Starts at 10 but is overwritten by FT_GetQueueStatus and FT_GetStatus before each read,
    ''' where it sets both the buffer length and the byte count requested.
    ''' </summary>
    Dim FT_RxBytes As Integer = 10
    Dim FT_TxBytes As Integer

    Dim lngBytesRead As Integer = 0
    Dim lngevent_get_stat As Integer
    Dim lngBytesWritten As Integer
    Dim strWriteBuffer As Char
    Dim Databyte As Byte

    ''' <summary>
    ''' Pass counter shared across handlers: Timer2_Tick raises it toward 100, Timer1_Tick and
    ''' Button2 set it to 0, and a successful Button3 exchange sets it to the numeric value of the
    ''' sent character.
    ''' </summary>
    Dim x As Double
    Dim sum As Integer
    ''' <summary>
    ''' Set to 1 by Button3_Click_1 and reported by Button2 when the timers stop.
    ''' </summary>
    Dim zu As Integer

    Dim daten As Byte = 0
    Dim bitshift As Integer
    Dim lngNumDevices As Integer
    Dim alt As Byte
    Dim strBeschreibung As String
    Dim FT_BITS_8 As Byte
    Dim ft_bits_7 As Byte
    Dim FT_STOP_BITS_1 As Byte
    Dim FT_PARITY_NONE As Byte

    Dim FT_FLOW_NONE As Short

    ''' <summary>
    ''' Counts status polls within one exchange; both read paths give up once it passes 4000.
    ''' </summary>
    Dim i As Integer
    Dim flTimedout As Boolean
    Dim flFatalError As Boolean
    Dim flFailed As Boolean
    Dim strReadBuffer As String
    Dim lngTotalBytesRead As Integer
    Dim empfang As Byte
    Dim testing As String

    Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)

    ' initialization above

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Stopping both timers and zeroing x means the next Button7 start gives Timer2 a full 100
        ' passes again.
        Timer1.Enabled = False
        Timer2.Enabled = False

        ListBox1.Items.Add("gesendete Daten sind " & zu)
        x = 0


    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Without this reset, Timer2 ticks would do nothing once x reaches 100.
        x = 0
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ListBox1.Items.Clear()
        ListBox2.Items.Clear()


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Reports the device count to ListBox2, or a failure line if the call does not return
        ' FT_OK.
        If FT_OK <> FT_GetNumDevices(lngNumDevices, vbNullString, FT_LIST_BY_NUMBER_ONLY) Then

            ListBox2.Items.Add("Fehler bei Aufruf: FT_GetNumDevices funktionierte nicht")

        Else
            ListBox2.Items.Add("Anzahl vorhandener USB-Geräte: " & lngNumDevices)

        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Both timers use lngHandle, so the device should already be opened with Button5.
        Timer2.Enabled = True
        Timer1.Enabled = True


    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' The trailing vbNullChar passes the description to the driver as a null-terminated
        ' string.
        strBeschreibung = "FT232R USB UART" & vbNullChar

        ' On failure lngHandle is not usable by later calls.
        If FT_OK <> FT_OpenEx(strBeschreibung, FT_OPEN_BY_DESCRIPTION, lngHandle) Then
            ListBox1.Items.Add("Fehler bei Aufruf: FT_OpenEx")

        Else
            ListBox1.Items.Add("----")
            ' The settings run only after a successful open, and each failure is logged without
            ' stopping the remaining settings.
            ftStatus = FT_SetBaudRate(lngHandle, 19200)
            If ftStatus <> FT_OK Then
                ListBox2.Items.Add("SetBaudRate Failed")
            Else
                ListBox2.Items.Add("SetBaudRate to 19200")
            End If
            If FT_OK <> FT_SetDataCharacteristics(lngHandle, FT_BITS_8, FT_STOP_BITS_1, FT_PARITY_NONE) Then
                ListBox2.Items.Add("SetDataCharacteristics Failed")

            End If
            If FT_OK <> FT_SetFlowControl(lngHandle, FT_FLOW_NONE, 0, 0) Then
                ListBox2.Items.Add("SetFlowControl Failed")

            End If
            ' Reads wait up to 5000 ms, so a read that returns fewer bytes than requested can take
            ' that long.
            If FT_OK <> FT_SetTimeouts(lngHandle, 5000, 0) Then
                ListBox2.Items.Add("SetFlowControl Failed")

            End If
            ' Purges using mask 1 before any exchange; the status left in ftStatus is overwritten
            ' by later calls.
            ftStatus = FT_Purge(lngHandle, 1)
        End If
    End Sub

    Private Sub ListBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' 'Closed ' is logged after either outcome, so a failed close shows two entries.
        If FT_OK <> FT_Close(lngHandle) Then
            ListBox2.Items.Add("Close Failed")
        End If

        ListBox2.Items.Add("Closed ")

    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Each tick runs up to 100 request and reply passes at once. For example, with x at 0 it
        ' sends 'A' 100 times unless a poll gives up or an IO error ends the Sub.
        While x < 100



            x = x + 1



            'lies einbyte
            'init

            i = 0
            ' i restarts on every pass, so each reply gets its own 4000-poll limit.
            strWriteBuffer = "A"c

            lngBytesWritten = 0
            If FT_OK <> FT_Write(lngHandle, strWriteBuffer, 1, lngBytesWritten) Then

                ListBox2.Items.Add("Startsignal war fehlerhaft")
            End If

            flTimedout = False
            flFatalError = False

            If FT_OK <> FT_GetQueueStatus(lngHandle, FT_RxBytes) Then

                ListBox1.Items.Add("Status war fehlerhaft")
            End If

wait:
            ' Polled through GoTo until at least one byte is waiting; statuses other than FT_OK
            ' and FT_IO_ERROR are ignored and polling continues.
            ftStatus = FT_GetStatus(lngHandle, FT_RxBytes, FT_TxBytes, lngevent_get_stat)

            If ftStatus = FT_OK Then
                ' do nothing 

            ElseIf ftStatus = FT_IO_ERROR Then
                ListBox1.Items.Add("Status IO Fehler")
                ' Exit Sub ends the whole tick, leaving x at its current count for the next tick.
                Exit Sub

            End If

            i = i + 1
            If i > 4000 Then
                ListBox1.Items.Add("Lesen abgebrochen")
                ' Exit While abandons the remaining passes of this tick, not just the current one.
                Exit While
            End If


            ' One entry is logged per poll, so a silent device adds up to 4000 lines.
            ListBox1.Items.Add("Anzahl" & FT_RxBytes)
            If FT_RxBytes < 1 Then
                GoTo wait
            End If


            flTimedout = False
            flFatalError = False
            lngTotalBytesRead = 0
            ' For example, with 3 bytes waiting the buffer is three spaces and the read asks for
            ' 3.
            strReadBuffer = Space(FT_RxBytes)

            ' Ends when one read returns the full count, when a read returns zero bytes (treated
            ' as a timeout), or when a status other than FT_OK or FT_IO_ERROR is returned. A later
            ' pass reads into the same buffer, while lngTotalBytesRead keeps the sum.
            Do
                lngBytesRead = 0


                ' Requests exactly the bytes reported waiting into a buffer that holds them all.
                ftStatus = FT_Read(lngHandle, strReadBuffer, FT_RxBytes, lngBytesRead)

                If ftStatus = FT_OK Then

                    If lngBytesRead = FT_RxBytes Then
                        ListBox1.Items.Add("lesen ok")

                    Else
                        ListBox1.Items.Add("time out")
                    End If


                Else
                    ListBox1.Items.Add("lesen problem")
                End If
                ' Val takes the leading digit of the first received character; a non-digit gives 0,
                ' so empfang stays within 0 to 9.
                empfang = Val(Mid(strReadBuffer, 1, 1))

                ' FT_IO_ERROR is counted like FT_OK here, so such a read ends the loop only
                ' through a full or zero count.
                If (ftStatus = FT_OK) Or (ftStatus = FT_IO_ERROR) Then

                    If lngBytesRead > 0 Then

                        lngTotalBytesRead = lngTotalBytesRead + lngBytesRead

                    Else
                        flTimedout = True
                    End If
                Else
                    flFatalError = True
                End If
            Loop Until (lngBytesRead = FT_RxBytes) Or flTimedout Or flFatalError

            ListBox1.Items.Add("lngTotalBytesRead" & lngTotalBytesRead)

            If (Not flTimedout) And (Not flFatalError) Then
                ListBox1.Items.Add("senden" & strWriteBuffer)
                ListBox1.Items.Add("Empfang" & strReadBuffer)

                flFailed = False
                ' alles ok 
            Else
                If flTimedout Then
                    ListBox1.Items.Add("FT_Read timeout Fehler: = " & ftStatus)
                Else
                    ListBox1.Items.Add("FT_Read Fehler = " & ftStatus)
                End If
            End If
        End While

    End Sub

    ''' <summary>
    ''' Performs one exchange: sends the digit '1', waits for a reply and, on success, shows the
    ''' sent value in Label3.
    ''' </summary>
    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        zu = 1
        ' The one-character string "1" is narrowed to the Char '1', so FT_Write sends that single
        ' character.
        strWriteBuffer = Convert.ToString(zu)
        lngBytesWritten = 0


        If FT_OK <> FT_Write(lngHandle, strWriteBuffer, 1, lngBytesWritten) Then
            ListBox2.Items.Add("Startsignal war fehlerhaft")
        End If

        flTimedout = False
        flFatalError = False

        If FT_OK <> FT_GetQueueStatus(lngHandle, FT_RxBytes) Then

            ListBox1.Items.Add("Status war fehlerhaft")
        End If

        i = 0
        ' Continue Do returns to the poll while no bytes are waiting. Once bytes arrive, the body
        ' runs once and the Exit Do at its end leaves, so at most one reply is read per click.
        Do

            ftStatus = FT_GetStatus(lngHandle, FT_RxBytes, FT_TxBytes, lngevent_get_stat)

            If ftStatus = FT_OK Then
                ' do nothing 

            ElseIf ftStatus = FT_IO_ERROR Then
                ListBox1.Items.Add("Status IO Fehler")
                ' An IO error leaves the poll without reading or updating Label3.
                Exit Do


            End If

            ' i is reset for each click, so the limit is 4000 polls per reply.
            i = i + 1
            If i > 4000 Then
                ListBox1.Items.Add("Lesen abgebrochen")
                Exit Do
            End If


            ListBox1.Items.Add("Anzahl" & FT_RxBytes)
            If FT_RxBytes < 1 Then
                Continue Do
            End If


            flTimedout = False
            flFatalError = False
            lngTotalBytesRead = 0
            strReadBuffer = Space(FT_RxBytes)

            Do
                lngBytesRead = 0


                ftStatus = FT_Read(lngHandle, strReadBuffer, FT_RxBytes, lngBytesRead)
                ' The buffer is logged right after each read, before its status is checked.
                ListBox1.Items.Add(" empf" & strReadBuffer)



                If ftStatus = FT_OK Then

                    If lngBytesRead = FT_RxBytes Then
                        ListBox1.Items.Add("lesen ok")

                    Else
                        ListBox1.Items.Add("time out")
                    End If


                Else
                    ListBox1.Items.Add("lesen problem")
                End If
                empfang = Val(Mid(strReadBuffer, 1, 1))

                If (ftStatus = FT_OK) Or (ftStatus = FT_IO_ERROR) Then

                    If lngBytesRead > 0 Then

                        lngTotalBytesRead = lngTotalBytesRead + lngBytesRead

                    Else
                        flTimedout = True
                    End If
                Else
                    flFatalError = True
                End If
            Loop Until (lngBytesRead = FT_RxBytes) Or flTimedout Or flFatalError

            ListBox1.Items.Add("lngTotalBytesRead" & lngTotalBytesRead)

            If (Not flTimedout) And (Not flFatalError) Then
                ' Converts the sent character back to a number: '1' gives 1, which is shown in
                ' Label3 and also becomes the shared counter x.
                x = Convert.ToDouble(CStr(strWriteBuffer))
                Label3.Text = CStr(x)

                ListBox1.Items.Add(" empf" & strReadBuffer)

                flFailed = False
                ' alles ok 
            Else
                If flTimedout Then
                    ListBox1.Items.Add("FT_Read timeout Fehler: = " & ftStatus)
                Else
                    ListBox1.Items.Add("FT_Read Fehler = " & ftStatus)
                End If
            End If

            Exit Do
        Loop

    End Sub


    Private Sub Button4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim zahle As Double
        Dim test As Integer
        Dim fix As String
        ' Round-trips 101 through a string to a Double and lists it; Label3 then shows the testing
        ' field.
        test = 101
        fix = Convert.ToString(test)
        zahle = Convert.ToDouble(fix)

        ListBox1.Items.Add(zahle)
        Label3.Text = testing



    End Sub


End Class
