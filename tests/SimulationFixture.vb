Imports AspenCustomModelerLibrary

''' <summary>Each test gets a stand-in simulation on a folder of its own, removed afterwards.</summary>
Public MustInherit Class SimulationFixture
    Protected Folder As String
    Protected Sim As AspenModelerSimulation

    <SetUp> Public Sub MakeSimulation()
        Folder = Path.Combine(Path.GetTempPath(), "sim-" & Guid.NewGuid().ToString("N"))
        Sim = New AspenModelerSimulation(Folder)
    End Sub

    <TearDown> Public Sub RemoveSimulation()
        Directory.Delete(Folder, True)
    End Sub
End Class
