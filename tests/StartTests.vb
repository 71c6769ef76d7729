''' <summary>
''' Runs the example program's structure command on the fixture folder while a scripted handler
''' names the structure R1 and presses OK, then expects exit code 0 and R1.struct holding ARTRxnCfg.
''' </summary>
<TestFixture> Public Class StartTests
    Inherits SimulationFixture

    <Test> Public Sub TheExampleRunsAJobOnASimulationFolder()
        Dim ExitCode As Integer
        Using Driver As New DialogDriver(
            Sub()
                Dim D As frmCreateRxnStruct = DialogDriver.Find(Of frmCreateRxnStruct)()
                D.txtname.Text = "R1"
                D.cmdOK.PerformClick()
            End Sub)
            ExitCode = Example.Program.Main({"structure", Folder})
        End Using
        Assert.That(ExitCode, [Is].EqualTo(0))
        Assert.That(File.ReadAllText(Path.Combine(Folder, "Flowsheet", "Reactions", "R1.struct")), [Is].EqualTo("ARTRxnCfg"))
    End Sub
End Class
