''' <summary>
''' Does the modeling host's part: creates the stand-in simulation on a folder, creates
''' RxnModelProc and calls the job named on the command line.
''' </summary>
Public Module Program

    Public Function Main(ByVal args As String()) As Integer
        If args.Length <> 2 Then
            Console.WriteLine("usage: Example.exe wizard|compile|structure <simulation folder>")
            Return 2
        End If
        Dim Sim As New AspenCustomModelerLibrary.AspenModelerSimulation(args(1))
        Dim Proc As New BelneLia.ACM.ARTRxnModelWizard38_0.RxnModelProc
        Select Case args(0)
            Case "wizard"
                Proc.RunRxnModelWizard(Sim)
            Case "compile"
                Proc.CompileRxnModel(Sim)
            Case "structure"
                Proc.CreateReactionStructure(Sim)
            Case Else
                Console.WriteLine("usage: Example.exe wizard|compile|structure <simulation folder>")
                Return 2
        End Select
        Return 0
    End Function
End Module
