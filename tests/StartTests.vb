<TestFixture> Public Class StartTests

    <Test> Public Sub TheExampleRunsAJobOnASimulationFolder()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "start-" & Guid.NewGuid().ToString("N"))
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
        Directory.Delete(Folder, True)
    End Sub
End Class
