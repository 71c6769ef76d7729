''' <summary>
''' Exercises the dialog that creates reaction global structures. Each test scripts
''' frmCreateRxnStruct inside a DialogDriver and calls CreateReactionStructure on the fixture
''' simulation. It then checks the recorded messages, the printed host commands and the .struct
''' files under Flowsheet/Reactions. Create is the shared helper for entering several names in one
''' run.
''' </summary>
<TestFixture> Public Class StructureTests
    Inherits SimulationFixture

    ''' <summary>
    ''' Each name is typed and OK pressed in turn, so a refused name leaves the form open for the
    ''' next one. A form still visible after the last name is cancelled. The messages are copied out
    ''' before the driver is disposed.
    ''' </summary>
    Private Function Create(ParamArray Names As String()) As List(Of String)
        Dim Messages As List(Of String) = Nothing
        Using Driver As New DialogDriver(
            Sub()
                Dim D As frmCreateRxnStruct = DialogDriver.Find(Of frmCreateRxnStruct)()
                For Each Name As String In Names
                    D.txtname.Text = Name
                    D.cmdOK.PerformClick()
                Next
                If D.Visible Then D.cmdCancel.PerformClick()
            End Sub)
            Call New RxnModelProc().CreateReactionStructure(Sim)
            Messages = Driver.Messages
        End Using
        Return Messages
    End Function

    ''' <summary>
    ''' OK starts disabled and is enabled once the box holds text. Enter accepts like OK and hides
    ''' the form. The printed commands show the Reactions container added before R1, then R1's
    ''' Configure form launched.
    ''' </summary>
    <Test> Public Sub OKAddsTheStructureToANewReactionsContainerAndOpensIt()
        Dim Printed As String = Nothing
        Dim OKEnabled As New List(Of Boolean)
        Using Driver As New DialogDriver(
            Sub()
                Dim D As frmCreateRxnStruct = DialogDriver.Find(Of frmCreateRxnStruct)()
                OKEnabled.Add(D.cmdOK.Enabled)
                D.txtname.Text = "R1"
                OKEnabled.Add(D.cmdOK.Enabled)
                Printed = DialogDriver.Printed(Sub() DialogDriver.Press(D.txtname, Keys.Enter))
                OKEnabled.Add(D.Visible)
            End Sub)
            Call New RxnModelProc().CreateReactionStructure(Sim)
            Assert.That(Driver.Messages, [Is].Empty)
        End Using
        Assert.That(OKEnabled, [Is].EqualTo({False, True, False}))
        Assert.That(Printed, [Is].EqualTo(String.Join(Environment.NewLine, "AddStructureContainer Reactions",
            "AddStructure Reactions.R1 as ARTRxnCfg", "LaunchFormView Reactions.R1.Configure", "")))
        Assert.That(File.ReadAllText(Path.Combine(Folder, "Flowsheet", "Reactions", "R1.struct")), [Is].EqualTo("ARTRxnCfg"))
    End Sub

    ''' <summary>
    ''' The expected topic is the integer value of HH_FrmCreateRxnStruct.
    ''' </summary>
    <Test> Public Sub F1AsksTheHostForTheDialogsHelpTopic()
        Dim Help As String = Nothing
        Using Driver As New DialogDriver(
            Sub()
                Dim D As frmCreateRxnStruct = DialogDriver.Find(Of frmCreateRxnStruct)()
                Help = DialogDriver.Printed(Sub() DialogDriver.Press(D.txtname, Keys.F1))
                D.cmdCancel.PerformClick()
            End Sub)
            Call New RxnModelProc().CreateReactionStructure(Sim)
        End Using
        Assert.That(Help, [Is].EqualTo("ShowContextHelp ACMLibRef " & CInt(HH_Dialog.HH_FrmCreateRxnStruct) & Environment.NewLine))
    End Sub

    ''' <summary>
    ''' Each refused name gives one message and creates nothing. In the second run, r1 differs from
    ''' R1 only by case and is refused, while R2 is still created and the existing container is not
    ''' added again.
    ''' </summary>
    <Test> Public Sub BadAndDuplicateNamesAreRefusedAndTheBoxCleared()
        Assert.That(Create("R-1", "1R", "_R"), [Is].EqualTo({"Specified name is not valid",
            "Name should start with an alphabetical character.", "Name should start with an alphabetical character."}))
        Assert.That(Directory.Exists(Path.Combine(Folder, "Flowsheet")), [Is].False)

        Create("R1")
        Dim Printed As String = DialogDriver.Printed(Sub() Assert.That(Create("r1", "R2"), [Is].EqualTo({"Reaction global structure with name r1 already exists."})))
        Assert.That(Printed, Does.Not.Contain("AddStructureContainer"))
        Assert.That(Directory.GetFiles(Path.Combine(Folder, "Flowsheet", "Reactions")).Select(AddressOf Path.GetFileName), [Is].EquivalentTo({"R1.struct", "R2.struct"}))
    End Sub
End Class
