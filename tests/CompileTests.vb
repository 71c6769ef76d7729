''' <summary>
''' Tests the compile dialog and the class lookup it relies on. Three tests queue a DialogDriver
''' script and then call RxnModelProc.CompileRxnModel, which shows FrmCompile modally. The script
''' types an ID, clicks buttons and finally cancels so that the call returns. Sim and Folder come
''' from SimulationFixture, and the SetUp builds kinetic module K1 with classes Cat and Hom before
''' every test. Compile and help calls are seen through what the simulation prints to the console,
''' captured by DialogDriver.Printed, and message boxes through Driver.Messages.
''' </summary>
<TestFixture> Public Class CompileTests
    Inherits SimulationFixture

    ' A module laid out the way the compile dialog looks for it, with classes Cat and Hom.
    <SetUp> Public Sub MakeModule()
        ' Each module-level and union model is an empty model filed under K1; the tests later
        ' delete files under Folder\K1 to make single models go missing.
        For Each Suffix As String In {"ModNDModel", "ModDistModel", "ClsDistModelUnion", "RxnNDModelUnion", "RxnDistModelUnion", "RxnCfgModel", "RxnModel"}
            Sim.CreateType("K1" & Suffix, "Model K1" & Suffix & vbCrLf & "End", "K1")
        Next
        ' The union names Cat and Hom, once compact and once with spaces around the brackets,
        ' colon and ==, so the class lookup must accept both spellings; these two names drive the
        ' per-class model names made below.
        Sim.CreateType("K1ClsNDModelUnion", "Model K1ClsNDModelUnion" & vbCrLf & "   Cat([1:(RxnClass==""Cat"")]) as CatClsNDModel;" & vbCrLf &
            "   Hom ( [1 : (RxnClass == ""Hom"") ] ) as HomClsNDModel;" & vbCrLf & "End", "K1")
        For Each Cls As String In {"Cat", "Hom"}
            ' Every class named in the union needs these four models, named class plus suffix,
            ' such as CatRxnRateModel.
            For Each Suffix As String In {"ClsNDModel", "ClsDistModel", "RxnNDModel", "RxnRateModel"}
                Sim.CreateType(Cls & Suffix, "Model " & Cls & Suffix & vbCrLf & "End", "K1")
            Next
        Next
    End Sub

    ''' <summary>
    ''' Focus moves on to CmdCompile after the text is set, as when a user tabs away, so the box's
    ''' leave checks run; MissingModelsAreNamedAndKeepTheFocusInTheBox relies on this to get its
    ''' messages and to see focus return to TxtID.
    ''' </summary>
    Private Shared Sub EnterID(ByVal D As FrmCompile, ByVal ID As String)
        D.TxtID.Focus()
        D.TxtID.Text = ID
        D.CmdCompile.Focus()
    End Sub

    <Test> Public Sub CompileAsksTheHostToCompileEveryModelInOrder()
        Dim Compiled As String = Nothing
        Using Driver As New DialogDriver(
            Sub()
                Dim D As FrmCompile = DialogDriver.Find(Of FrmCompile)()
                D.TxtID.Focus()
                D.TxtID.Text = "K1"
                DialogDriver.Press(D.TxtID, Keys.Enter)
                ' The host prints one "compileType <name>" line per compile call, so Compiled
                ' records the calls in the order they were made.
                Compiled = DialogDriver.Printed(AddressOf D.CmdCompile.PerformClick)
                D.CmdCancel.PerformClick()
            End Sub)
            ' The call blocks while the dialog is modal; the driver's timer runs the script inside
            ' that modal loop, and the Cancel click at its end lets the call return.
            Call New RxnModelProc().CompileRxnModel(Sim)
            Assert.That(Driver.Messages, [Is].EqualTo({"All models in kinetic module ""K1"" have been successfully compiled."}))
        End Using
        ' Module ND and Dist models come first, then for ClsND, ClsDist and RxnND the Cat and Hom
        ' models before the union that names them, then the rate models, the RxnDist union, the
        ' Cfg model and RxnModel last.
        Dim Order As String() = {"K1ModNDModel", "K1ModDistModel", "CatClsNDModel", "HomClsNDModel", "K1ClsNDModelUnion",
            "CatClsDistModel", "HomClsDistModel", "K1ClsDistModelUnion", "CatRxnNDModel", "HomRxnNDModel", "K1RxnNDModelUnion",
            "CatRxnRateModel", "HomRxnRateModel", "K1RxnDistModelUnion", "K1RxnCfgModel", "K1RxnModel"}
        ' RemoveEmptyEntries drops the empty item after the final newline.
        Assert.That(Compiled.Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries),
            [Is].EqualTo(Order.Select(Function(m) "compileType " & m)))
    End Sub

    <Test> Public Sub FindKinClassReadsTheClassEntriesOfTheUnion()
        Dim Classes As New Collection
        Assert.That(WizardUtil.FindKinClass(Sim, "K1", Classes))
        Assert.That(Classes.Cast(Of String)(), [Is].EqualTo({"Cat", "Hom"}))
        ' K9 has no models at all, so the lookup fails.
        Assert.That(WizardUtil.FindKinClass(Sim, "K9", New Collection), [Is].False)
        ' A union with no class entries also gives False, so an empty class list counts as not
        ' found.
        Sim.CreateType("K2ClsNDModelUnion", "Model K2ClsNDModelUnion" & vbCrLf & "End", "K2")
        Assert.That(WizardUtil.FindKinClass(Sim, "K2", New Collection), [Is].False)
        ' Comments are dropped: a commented-out entry and an unclosed block comment.
        Dim CatEntry As String = "Cat([1:(RxnClass==""Cat"")]) as CatClsNDModel;"
        Dim OldEntry As String = "Old([1:(RxnClass==""Old"")]) as OldClsNDModel;"
        ' Case 0 puts a line comment before the Cat entry, and case 1 opens a block comment after
        ' it that is never closed; either way only Cat may be found.
        Dim Commented As String() = {"// " & OldEntry & vbCrLf & CatEntry, CatEntry & " /* " & OldEntry}
        For i As Integer = 0 To 1
            ' These union texts have no Model or End line, so the lookup reads the entries alone.
            Sim.CreateType("C" & i & "ClsNDModelUnion", Commented(i), "C")
            Dim Found As New Collection
            Assert.That(WizardUtil.FindKinClass(Sim, "C" & i, Found))
            Assert.That(Found.Cast(Of String)(), [Is].EqualTo({"Cat"}), Commented(i))
        Next
    End Sub

    <Test> Public Sub MissingModelsAreNamedAndKeepTheFocusInTheBox()
        ' K1RxnModel is missing from the start, so the first check of K1 fails on it.
        File.Delete(Path.Combine(Folder, "K1", "K1RxnModel.txt"))
        Dim Focus As New List(Of String)
        Dim Help As String = Nothing
        Using Driver As New DialogDriver(
            Sub()
                Dim D As FrmCompile = DialogDriver.Find(Of FrmCompile)()
                ' An empty ID, "art" (matched without case and reported as "ART") and K1 with a
                ' missing model are each refused, and focus must stay in TxtID every time.
                For Each ID As String In {"", "art", "K1"}
                    EnterID(D, ID)
                    Focus.Add(D.ActiveControl.Name)
                Next
                ' Restoring K1RxnModel and deleting a per-class model after the dialog is open
                ' shows that the check reads the models when the ID is entered and covers class
                ' models too.
                Sim.CreateType("K1RxnModel", "Model K1RxnModel" & vbCrLf & "End", "K1")
                File.Delete(Path.Combine(Folder, "K1", "HomRxnRateModel.txt"))
                EnterID(D, "K1")
                ' Command1 asks the host for context help 208.
                Help = DialogDriver.Printed(AddressOf D.Command1.PerformClick)
                D.CmdCancel.PerformClick()
            End Sub)
            Call New RxnModelProc().CompileRxnModel(Sim)
            Dim Missing As String = "Kinetic Module ""K1"" does not exist or is internally inconsistent. (Can not find model ""{0}"".)" & vbCrLf & "Please enter another ID."
            Assert.That(Driver.Messages, [Is].EqualTo({"Module ID has to be provided.",
                """ART"" is the ART built-in module, can not be re-compiled." & vbCrLf & "Please enter another ID.",
                String.Format(Missing, "K1RxnModel"), String.Format(Missing, "HomRxnRateModel")}))
        End Using
        Assert.That(Focus, [Is].EqualTo({"TxtID", "TxtID", "TxtID"}))
        Assert.That(Help, [Is].EqualTo("ShowContextHelp ACMLibRef 208" & Environment.NewLine))
    End Sub

    <Test> Public Sub ACompileErrorNamesTheModelAndStops()
        Dim Compiled As String = Nothing
        Using Driver As New DialogDriver(
            Sub()
                Dim D As FrmCompile = DialogDriver.Find(Of FrmCompile)()
                EnterID(D, "K1")
                ' The file is deleted after the ID has passed its check, so the failure comes from
                ' compiling, not from the check.
                File.Delete(Path.Combine(Folder, "K1", "K1RxnCfgModel.txt"))
                Compiled = DialogDriver.Printed(AddressOf D.CmdCompile.PerformClick)
                D.CmdCancel.PerformClick()
            End Sub)
            Call New RxnModelProc().CompileRxnModel(Sim)
            Assert.That(Driver.Messages, [Is].EqualTo({"Error in compiling ""K1RxnCfgModel""" & vbCrLf & "Check ACM Simulation Messages window for details."}))
        End Using
        ' K1RxnDistModelUnion is the model just before K1RxnCfgModel in the compile order, so
        ' output ending there shows that the failing model prints nothing and K1RxnModel is never
        ' compiled.
        StringAssert.EndsWith("compileType K1RxnDistModelUnion" & Environment.NewLine, Compiled)
    End Sub
End Class
