' The forms share one driver and device, so the tests run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class Form1Tests

    ''' <summary>
    ''' Creates and shows a Form1 so its controls behave as they do on screen; each caller disposes
    ''' it through its Using block.
    ''' </summary>
    Private Shared Function ShownForm() As Form1
        Dim form As New Form1()
        form.Show()
        Return form
    End Function

    <Fact>
    Public Sub StartOpensTheWindowAndKeepsRunning()
        ' Starts the built assembly under mono as a separate process, quoting the path so that
        ' spaces in it stay part of one argument.
        Dim program As Process = Process.Start("mono", """" & GetType(Form1).Assembly.Location & """")
        Try
            ' WaitForExit returns False when the process is still running after 3000 ms, and that
            ' is the pass condition.
            Assert.False(program.WaitForExit(3000))
        Finally
            ' Kills the process only if it is still alive, so it never outlives the test.
            If Not program.HasExited Then program.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub ListeClearEmptiesBothLists()
        Using form As Form1 = ShownForm()
            form.ListBox1.Items.Add("a")
            form.ListBox2.Items.Add("b")
            ' Each list gets one item first, so a single Button1 click is shown to empty both
            ' lists.
            form.Button1.PerformClick()
            Assert.Empty(form.ListBox1.Items)
            Assert.Empty(form.ListBox2.Items)
        End Using
    End Sub

    <Fact>
    Public Sub StingAdds101AndEmptiesLabel3()
        Using form As Form1 = ShownForm()
            ' Button4 puts "101" as the first entry of ListBox1 and leaves Label3 empty.
            form.Button4.PerformClick()
            Assert.Equal("101", form.ListBox1.Items(0).ToString())
            Assert.Equal("", form.Label3.Text)
        End Using
    End Sub

    <Fact>
    Public Sub UsbOpenThenButton3ReadsTheEchoedOne()
        Using form As Form1 = ShownForm()
            ' Button5 opens the device before Button3 reads, and opening must log the 19200 baud
            ' rate in ListBox2.
            form.Button5.PerformClick()
            form.Button3.PerformClick()
            Assert.Contains("SetBaudRate to 19200", form.ListBox2.Items.Cast(Of String)())
            Assert.Contains(" empf1", form.ListBox1.Items.Cast(Of String)())
            Assert.Equal("1", form.Label3.Text)

            ' A reply of several bytes is read whole.
            Module1.FT_Write(lngHandle, "23", 2, 0)
            ' After the two-byte write, one Button3 read must log both bytes in a single entry;
            ' Button8 then closes the device.
            form.Button3.PerformClick()
            form.Button8.PerformClick()
            Assert.Contains(" empf231", form.ListBox1.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Public Sub SendenStartenThenBeendenSendsAndReceivesA()
        ' The stopper's 300 ms interval sets how long sending runs before the Tick handler stops
        ' it.
        Using form As New Form1(), stopper As New Timer() With {.Interval = 300}
            ' The 1 ms timers keep a DoEvents loop from returning, so the form runs its own loop.
            AddHandler form.Shown, Sub()
                                       ' Opens the device, writes "BC" so it can be received,
                                       ' starts sending with Button7, then arms the stopper.
                                       form.Button5.PerformClick()
                                       Module1.FT_Write(lngHandle, "BC", 2, 0)
                                       form.Button7.PerformClick()
                                       stopper.Start()
                                   End Sub
            AddHandler stopper.Tick, Sub()
                                         stopper.Stop()
                                         ' Button2 stops sending, Button8 closes the device, and
                                         ' closing the form lets Application.Run return.
                                         form.Button2.PerformClick()
                                         form.Button8.PerformClick()
                                         form.Close()
                                     End Sub
            ' Application.Run blocks until the Tick handler closes the form, so the asserts below
            ' see the finished lists.
            Application.Run(form)
            Dim items = form.ListBox1.Items.Cast(Of String)()
            Assert.Contains("sendenA", items)
            Assert.Contains("EmpfangBCA", items)
            Assert.Contains("EmpfangA", items)
            ' The count message must be the last entry, after all send and receive entries.
            Assert.Equal("gesendete Daten sind 0", items.Last())
        End Using
    End Sub

    <Fact>
    Public Sub UsbCloseAfterUsbOpenCloses()
        Using form As Form1 = ShownForm()
            form.Button5.PerformClick()
            form.Button8.PerformClick()
            ' The exact sequence is required: the open entry, then the close entry, and nothing
            ' else in ListBox2.
            Assert.Equal({"SetBaudRate to 19200", "Closed "}, form.ListBox2.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Public Sub CallsWithoutTheDeviceReportErrors()
        Using form As Form1 = ShownForm()
            form.Button5.PerformClick()
            ' Opening a second time fails and logs an FT_OpenEx error, and Button8 then closes, so
            ' the calls below run with no device open.
            form.Button5.PerformClick()
            form.Button8.PerformClick()
            Assert.Contains("Fehler bei Aufruf: FT_OpenEx", form.ListBox1.Items.Cast(Of String)())

            ' A read with no open device reports both a bad start signal and read error 1.
            form.Button3.PerformClick()
            Assert.Contains("Startsignal war fehlerhaft", form.ListBox2.Items.Cast(Of String)())
            Assert.Contains("FT_Read Fehler = 1", form.ListBox1.Items.Cast(Of String)())

            ' ListBox2 is cleared so that the next assertion sees only what a second close writes.
            form.ListBox2.Items.Clear()
            form.Button8.PerformClick()
            Assert.Equal({"Close Failed", "Closed "}, form.ListBox2.Items.Cast(Of String)())
        End Using
    End Sub

End Class
