Imports AspenCustomModelerLibrary

''' <summary>
''' Entry points that each show a modal dialog bound to the given simulation.
''' </summary>
Public Class RxnModelProc


    Public Sub RunRxnModelWizard(ByVal ACMSim As AspenCustomModelerLibrary.AspenModelerSimulation)
        Dim frmRxnModWizMgr As frmWizard

        ' Create a new instance of the form to be displayed.
        frmRxnModWizMgr = New frmWizard

        ' The simulation is set before ShowDialog so the form has it when it loads.
        Call frmRxnModWizMgr.SetACMSim(ACMSim)

        ' Display the new form.
        frmRxnModWizMgr.ShowDialog()

        ' Release the form instance.
        frmRxnModWizMgr.Dispose()
        frmRxnModWizMgr = Nothing

    End Sub

    Public Sub CompileRxnModel(ByVal ACMSim As AspenCustomModelerLibrary.AspenModelerSimulation)
        Dim frmCompileRxnModel As FrmCompile

        ' Create a new instance of the form to be displayed.
        frmCompileRxnModel = New FrmCompile

        Call frmCompileRxnModel.SetACMSim(ACMSim)

        ' Display the new form.
        frmCompileRxnModel.ShowDialog()

        ' Release the form instance.
        frmCompileRxnModel.Dispose()
        frmCompileRxnModel = Nothing

    End Sub

    Public Sub CreateReactionStructure(ByVal ACMSim As AspenCustomModelerLibrary.AspenModelerSimulation)
        Dim frmCreateRxnStruct As New frmCreateRxnStruct

        ' Create a new instance of the form to be displayed.
        frmCreateRxnStruct.ACMSim = ACMSim

        ' Display the new form.
        frmCreateRxnStruct.ShowDialog()

        ' Release the form instance.
        frmCreateRxnStruct.Dispose()
        frmCreateRxnStruct = Nothing

    End Sub


End Class
