Imports AspenCustomModelerLibrary

<TestFixture> Public Class WizardTests
    Private Folder As String
    Private Sim As AspenModelerSimulation

    <SetUp> Public Sub MakeSimulation()
        Folder = Path.Combine(Path.GetTempPath(), "wizard-" & Guid.NewGuid().ToString("N"))
        Sim = New AspenModelerSimulation(Folder)
    End Sub

    <TearDown> Public Sub RemoveSimulation()
        Directory.Delete(Folder, True)
    End Sub

    <Test> Public Sub FinishWritesTheTemplatesOfATwoClassModule()
        Dim W As frmWizard = Nothing
        Dim Confirmation As String = Nothing
        Using Driver As New DialogDriver(
            Sub()
                W = DialogDriver.Find(Of frmWizard)()
                Console.WriteLine("caption: " & W.Text)
                W.btnNext.PerformClick()
            End Sub,
            Sub()
                Console.WriteLine("caption: " & W.Text & " focused " & W.ActiveControl.Name)
                W.TxtID.Text = "Kin1"
                W.btnNext.Focus()
                Console.WriteLine("focused " & W.ActiveControl.Name)
                W.btnNext.PerformClick()
            End Sub,
            Sub()
                Console.WriteLine("caption: " & W.Text)
                W.NUDGlb0.Value = 2
                W.NUDGlb1.Value = 1
                W.btnNext.PerformClick()
            End Sub,
            Sub()
                Console.WriteLine("caption: " & W.Text)
                W.NUDNcl.Value = 2
                DialogDriver.TypeInto(W.grdName, 0, "Name", "Cat")
                DialogDriver.TypeInto(W.grdName, 1, "Name", "Hom")
                W.btnNext.PerformClick()
            End Sub,
            Sub()
                Console.WriteLine("caption: " & W.Text & " cbo " & W.CboClass_0.Text & " " & W.CboClass_0.SelectedIndex)
                W.NUDCls0.Value = 1
                W.btnNext.PerformClick()
            End Sub,
            Sub()
                Console.WriteLine("caption: " & W.Text)
                W.NUDRxn0.Value = 1
                W.btnNext.PerformClick()
            End Sub,
            Sub()
                Console.WriteLine("caption: " & W.Text)
                Console.WriteLine(W.TxtSummary.Text)
                W.btnFinish.PerformClick()
            End Sub,
            Sub()
                Dim C As frmConfirm = DialogDriver.Find(Of frmConfirm)()
                Confirmation = C.TxtList.Text
                C.CmdOK.PerformClick()
            End Sub)
            Call New RxnModelProc().RunRxnModelWizard(Sim)
            Console.WriteLine(String.Join(vbLf, Driver.Messages))
        End Using
        Console.WriteLine(Confirmation)
        For Each f In Directory.GetFiles(Folder, "*", SearchOption.AllDirectories)
            Console.WriteLine(f)
        Next
    End Sub
End Class
