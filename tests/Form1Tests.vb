' The forms share one driver and device, so the tests run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class Form1Tests

    Private Shared Function ShownForm() As Form1
        Dim form As New Form1()
        form.Show()
        Return form
    End Function

    <Fact>
    Public Sub StartOpensTheWindowAndKeepsRunning()
        Dim program As Process = Process.Start("mono", """" & GetType(Form1).Assembly.Location & """")
        Try
            Assert.False(program.WaitForExit(3000))
        Finally
            If Not program.HasExited Then program.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub ListeClearEmptiesBothLists()
        Using form As Form1 = ShownForm()
            form.ListBox1.Items.Add("a")
            form.ListBox2.Items.Add("b")
            form.Button1.PerformClick()
            Assert.Empty(form.ListBox1.Items)
            Assert.Empty(form.ListBox2.Items)
        End Using
    End Sub

    <Fact>
    Public Sub StingAdds101AndEmptiesLabel3()
        Using form As Form1 = ShownForm()
            form.Button4.PerformClick()
            Assert.Equal("101", form.ListBox1.Items(0).ToString())
            Assert.Equal("", form.Label3.Text)
        End Using
    End Sub

End Class
