Imports KINPROCLib

<TestFixture> Public Class EditDialogTests

    ''' <summary>
    ''' InitVars with prefix "ModND" and count 2 gives, as the tests below show, ModNDVar1 and
    ''' ModNDVar2, each with value 0 and spec Free.
    ''' </summary>
    Private Shared Function TwoVars() As VarColl
        Dim Vars As New VarColl
        WizardUtil.InitVars(Vars, "ModND", 2)
        Return Vars
    End Function

    <Test> Public Sub VariableDialogWritesNamesValuesAndSpecsBack()
        Dim Vars As VarColl = TwoVars()
        Dim Title As String = Nothing
        Dim IndexReadOnly As Boolean
        Dim Specs As Object() = Nothing
        Using Driver As New DialogDriver(
            Sub()
                Dim D As FrmEditVar = DialogDriver.Find(Of FrmEditVar)()
                Title = D.Text
                IndexReadOnly = D.grdLib.Columns("Index").ReadOnly
                Specs = DirectCast(D.grdLib.Columns("Spec"), DataGridViewComboBoxColumn).Items.Cast(Of Object)().ToArray()
                ' Grid rows are 0-based and the collection is 1-based, so row 0 edits Vars(1) and
                ' row 1 edits Vars(2).
                DialogDriver.TypeInto(D.grdLib, 0, "Name", "Conc(componentlist)")
                DialogDriver.TypeInto(D.grdLib, 1, "Initial Value", "2.5")
                DialogDriver.TypeInto(D.grdLib, 1, "Spec", "Fixed")
                D.CommandOK2.PerformClick()
            End Sub)
            ' The call blocks until the dialog closes; 225 is the help context, which the help
            ' test below sees printed back.
            WizardUtil.InvokeFormVar("Declare module non-distributed variables", Vars, 225)
            Assert.That(Driver.Messages, [Is].Empty)
        End Using
        Assert.That(Title, [Is].EqualTo("Declare module non-distributed variables"))
        Assert.That(IndexReadOnly)
        Assert.That(Specs, [Is].EqualTo({"Free", "Fixed"}))
        Assert.That({Vars(1).Name, CStr(Vars(1).Value), Vars(1).Spec}, [Is].EqualTo({"Conc(componentlist)", "0", "Free"}))
        Assert.That({Vars(2).Name, CStr(Vars(2).Value), Vars(2).Spec}, [Is].EqualTo({"ModNDVar2", "2.5", "Fixed"}))
        ' DeclVars writes each variable as "name as realvariable (Spec,Value);", so the new name
        ' and spec must reach it.
        StringAssert.Contains("Conc(componentlist) as realvariable (Free,0);", WizardUtil.DeclVars(Vars))
    End Sub

    <Test> Public Sub EquationOKWritesBackStructureCancelDiscardsHelpAsksTheHost()
        ' The list is taken from a KinModule so that it has the same type as a module's own
        ' equation lists.
        Dim Eqns As StrColl = New KinModule().NDGlb.Eqn
        WizardUtil.InitEqns(Eqns, "ModND", 2)
        Dim Params As VarColl = TwoVars()
        Dim Help As String = Nothing
        ' Two steps for two dialogs: each invoke call below blocks until its own dialog closes, so
        ' the first step runs inside InvokeFormEditName and the second inside InvokeFormStruct.
        Using Driver As New DialogDriver(
            Sub()
                Dim D As FrmEditName = DialogDriver.Find(Of FrmEditName)()
                DialogDriver.TypeInto(D.grdLib, 1, "Name", "Balance")
                D.CommandOK1.PerformClick()
            End Sub,
            Sub()
                Dim D As FrmEditStruct = DialogDriver.Find(Of FrmEditStruct)()
                DialogDriver.TypeInto(D.grdLib, 0, "Name", "Area")
                DialogDriver.TypeInto(D.grdLib, 0, "Initial Value", "7")
                ' Cancel must discard both edits, so Params stays ModNDVar1 with value 0.
                D.CommandCancel.PerformClick()
            End Sub)
            WizardUtil.InvokeFormEditName("Declare module non-distributed equations", Eqns, 220)
            WizardUtil.InvokeFormStruct("Declare module global structure variables", Params, 225)
            Assert.That(Driver.Messages, [Is].Empty)
        End Using
        ' CObj(2) makes the expected array Object, so the count and the strings are compared in
        ' one assertion.
        Assert.That({Eqns.Count, Eqns(1), Eqns(2)}, [Is].EqualTo({CObj(2), "ModNDEqn1", "Balance"}))
        Assert.That({Params(1).Name, CStr(Params(1).Value)}, [Is].EqualTo({"ModNDVar1", "0"}))

        ' With a simulation set, the help button prints a ShowContextHelp line naming the context
        ' ID given to the invoke call.
        WizardUtil.SetACMSimulation(New AspenCustomModelerLibrary.AspenModelerSimulation(Path.Combine(Path.GetTempPath(), "help-sim")))
        Using Driver As New DialogDriver(
            Sub()
                Dim D As FrmEditStruct = DialogDriver.Find(Of FrmEditStruct)()
                Help = DialogDriver.Printed(AddressOf D.CommandHelp.PerformClick)
                D.CommandCancel.PerformClick()
            End Sub)
            WizardUtil.InvokeFormStruct("Declare class global structure variables", Params, 225)
        End Using
        Assert.That(Help, [Is].EqualTo("ShowContextHelp ACMLibRef 225" & Environment.NewLine))
    End Sub

    <Test> Public Sub NameDialogRenamesTheClassesOfAClassList()
        Dim M As New KinModule
        WizardUtil.InitKinClass(M, 2)
        M.KinCls(1).Name = "Cat"
        M.KinCls(2).Name = "Hom"
        Using Driver As New DialogDriver(
            Sub()
                Dim D As FrmEditName = DialogDriver.Find(Of FrmEditName)()
                DialogDriver.TypeInto(D.grdLib, 1, "Name", "Het")
                D.CommandOK1.PerformClick()
            End Sub)
            ' A class collection goes through the same name dialog; names are changed in place and
            ' the count stays 2.
            WizardUtil.InvokeFormEditName("Reaction classes", M.KinCls, 221)
            Assert.That(Driver.Messages, [Is].Empty)
        End Using
        Assert.That({M.KinCls.Count, M.KinCls(1).Name, M.KinCls(2).Name}, [Is].EqualTo({CObj(2), "Cat", "Het"}))
    End Sub

    <Test> Public Sub CellRulesRefuseBadEditsAndPutTheOldValueBack()
        Dim Vars As VarColl = TwoVars()
        Dim Kept As New List(Of String)
        Using Driver As New DialogDriver(
            Sub()
                Dim D As FrmEditVar = DialogDriver.Find(Of FrmEditVar)()
                ' Each name must be refused: empty, 28 characters against a 27 limit, not starting
                ' with a letter ("1x", "_x"), bad parentheses ("x(", "x(1)y", "x(abc)"), or
                ' matching row 2's name without regard to case.
                For Each BadName As String In {"", New String("x"c, 28), "1x", "_x", "x(", "x(1)y", "x(abc)", "modndvar2"}
                    DialogDriver.TypeInto(D.grdLib, 0, "Name", BadName)
                    Kept.Add(D.grdLib.Rows(0).Cells("Name").Text)
                Next
                DialogDriver.TypeInto(D.grdLib, 0, "Initial Value", "abc")
                Kept.Add(D.grdLib.Rows(0).Cells("Initial Value").Text)
                ' "y(3)" passes where "x(abc)" did not, and "1e3" is read as 1000.
                DialogDriver.TypeInto(D.grdLib, 0, "Name", "y(3)")
                DialogDriver.TypeInto(D.grdLib, 0, "Initial Value", "1e3")
                D.CommandOK2.PerformClick()
            End Sub)
            WizardUtil.InvokeFormVar("Declare class non-distributed variables", Vars, 225)
            Dim Alphabetic As String = "Name should start with an alphabetic character."
            Dim Parens As String = "Invalid use of  ( or ) in variable name"
            Assert.That(Driver.Messages, [Is].EqualTo({"Name has to be specified.", "Name can not be longer than 27 characters.",
                Alphabetic, Alphabetic, Parens, Parens, Parens, "Name: modndvar2 already exists.",
                "Numeric data is required in this field."}))
        End Using
        ' After every refusal the cell shows its old text again: the old name ModNDVar1 or the old
        ' value 0.
        Assert.That(Kept, [Is].All.EqualTo("ModNDVar1").Or.EqualTo("0"))
        Assert.That(Kept.Last(), [Is].EqualTo("0"))
        Assert.That({Vars(1).Name, CStr(Vars(1).Value)}, [Is].EqualTo({"y(3)", "1000"}))
    End Sub

    <Test> Public Sub EnterUpAndDownMoveAsTheGridHandlerAsks()
        Dim Cells As New List(Of String)
        Using Driver As New DialogDriver(
            Sub()
                Dim D As FrmEditName = DialogDriver.Find(Of FrmEditName)()
                Dim Grid As Infragistics.Win.UltraWinGrid.UltraGrid = D.grdLib
                ' Trace of the keys over two rows: Down moves from row 0 to row 1 and stays in
                ' edit mode; a second Down on the last row stays put; Up returns to row 0 still
                ' editing; Enter ends editing without moving.
                Grid.Rows(0).Cells(2).Activate()
                Grid.BeginEdit(True)
                For Each Key As Keys In {Keys.Down, Keys.Down, Keys.Up, Keys.Enter}
                    WizardUtil.ControlKeyDownEventOfGrid(Grid, New KeyEventArgs(Key))
                    Cells.Add(Grid.CurrentCell.RowIndex & ":" & Grid.IsCurrentCellInEditMode)
                Next
                D.CommandCancel1.PerformClick()
            End Sub)
            Dim Eqns As StrColl = New KinModule().NDGlb.Eqn
            ' Two equations give the grid its two rows.
            WizardUtil.InitEqns(Eqns, "Cls", 2)
            WizardUtil.InvokeFormEditName("Declare class distributed equations", Eqns, 221)
        End Using
        Assert.That(Cells, [Is].EqualTo({"1:True", "1:True", "0:True", "0:False"}))
    End Sub
End Class
