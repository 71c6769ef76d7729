' This form lets the user rename the entries of the collection passed to SetDataRef, using a
' three-column grid. SetDataRef must be called before the form loads. On load, the form builds
' LibTable (Key, Index, Name), binds it to grdLib, and then fills it through WizardUtil according
' to the runtime type name of Target. OK writes the Name column back, either by clearing and
' re-adding strings or by renaming KinClsColl items in place. bInitial suppresses cell validation
' while code, rather than the user, changes cell values.
Imports Infragistics.Win.UltraWinGrid
''' <summary>
''' Form for editing name of components
''' </summary>
Friend Class FrmEditName
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Load and OK both branch on TypeName of this object, so it must be assigned before the form
    ''' is shown.
    ''' </summary>
    Private Target As Object
    Private LibTable As New DataTable
    ''' <summary>
    ''' True while the table is being filled or a rejected edit is being reverted, so
    ''' AfterCellUpdate skips validation.
    ''' </summary>
    Private bInitial As Boolean = True

    Public Sub SetDataRef(ByVal InTarget As Object)
        Target = InTarget
    End Sub
    ''' <summary>
    ''' Initiate LibGrid according to target
    ''' </summary>
	Private Sub FrmEditName_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim aKinCls As KINPROCLib.KinClsColl
        Dim ClassName As String = TypeName(Target)

        ' The columns must exist before FinishGrid binds the table and looks them up by name.
        InitialTable()
        FinishGrid()

        bInitial = True
        ' The comparison ignores case, and any type other than "KinClsCollClass" is filled the
        ' same way as "StrCollClass".
        If StrComp(ClassName, "StrCollClass", CompareMethod.Text) = 0 Then
            WizardUtil.InitLibGrid(Target, LibTable)
        ElseIf StrComp(ClassName, "KinClsCollClass", CompareMethod.Text) = 0 Then
            aKinCls = Target
            WizardUtil.InitNameGrid(aKinCls, LibTable)
        Else
            WizardUtil.InitLibGrid(Target, LibTable)
        End If
        bInitial = False

    End Sub
    Private Sub InitialTable()

        Dim tmpCol As DataColumn
        Dim tmpColCollection As New Collection

        tmpCol = New DataColumn("Key", GetType(Integer))
        tmpColCollection.Add(tmpCol)

        tmpCol = New DataColumn("Index", GetType(Integer))
        tmpColCollection.Add(tmpCol)

        tmpCol = New DataColumn("Name", GetType(String))
        tmpColCollection.Add(tmpCol)

        Call WizardUtil.CreateTableColumns(LibTable, tmpColCollection)
        ' Key becomes the primary key, so the filling routines must give each row a distinct Key.
        Call WizardUtil.SetPrimaryKey("Key", LibTable)

    End Sub
    Private Sub FinishGrid()
        With grdLib
            .DataSource = LibTable
            .DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            .DisplayLayout.Bands(0).Columns("Key").Hidden = True
            .DisplayLayout.Bands(0).Columns("Index").Header.Caption = String.Empty
            .DisplayLayout.Bands(0).Columns("Index").Width = 40
            ' Index is shown read-only and styled like a control, leaving only Name editable.
            .DisplayLayout.Bands(0).Columns("Index").CellActivation = Activation.NoEdit
            .DisplayLayout.Bands(0).Columns("Index").CellAppearance.BackColor = System.Drawing.SystemColors.Control
            .DisplayLayout.Bands(0).Columns("Index").CellAppearance.ForeColor = System.Drawing.SystemColors.ControlText
            .DisplayLayout.Bands(0).Columns("Name").Width = 130
        End With
    End Sub
	Private Sub CommandOK1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandOK1.Click

        Dim i, n As Short
        Dim ClassName As String = TypeName(Target)
        Dim aKinCls As KINPROCLib.KinClsColl

        If StrComp(ClassName, "StrCollClass", CompareMethod.Text) = 0 Then
            ' Count is read before RemoveAll, so the loop re-adds one string per former entry in
            ' grid order; with 3 entries, rows 0 to 2 become positions 1 to 3, and Cells(2) is
            ' Name.
            n = Target.Count
            Target.RemoveAll()
            For i = 1 To n
                Target.Add(grdLib.Rows(i - 1).Cells(2).Text)
            Next i
        ElseIf StrComp(ClassName, "KinClsCollClass", CompareMethod.Text) = 0 Then
            aKinCls = Target
            ' Items are renamed in place rather than re-added, so the collection's items
            ' themselves are kept.
            For i = 1 To aKinCls.Count
                aKinCls.Item(i).Name = grdLib.Rows(i - 1).Cells(2).Text
            Next i
        Else
            n = Target.Count
            Target.RemoveAll()
            For i = 1 To n
                Target.Add(grdLib.Rows(i - 1).Cells(2).Text)
            Next i
        End If

        Me.Close()

    End Sub
    Private Sub CommandCancel1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandCancel1.Click

		Me.Close()

	End Sub
	Private Sub CommandHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandHelp.Click
		' The help topic number is taken from the form's Tag.
		WizardUtil.ShowHtmlHelp(CInt(Me.Tag))
	End Sub

    Private Sub grdLib_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles grdLib.KeyDown
        Call WizardUtil.ControlKeyDownEventOfGrid(grdLib, e)
    End Sub

    Private Sub grdLib_AfterCellUpdate(ByVal sender As Object, ByVal e As CellEventArgs) Handles grdLib.AfterCellUpdate

        Dim strCompName As String
        Dim nRowIndexTemp As Integer

        If bInitial Then
            Exit Sub
        Else
            ' Spaces are stripped before checking, so "Pump A" is validated as "PumpA". The row
            ' index is made 1-based.
            strCompName = e.Cell.Text.Replace(" ", "")
            nRowIndexTemp = e.Cell.Row.Index + 1
            If WizardUtil.CheckValidationCol2(strCompName, nRowIndexTemp, grdLib) = False Then
                'CR 219916: R2_11354_SE_IL: Copy paste BG in PHS 
                bInitial = True
                e.Cell.Value = e.Cell.OriginalValue
                bInitial = False
            End If
        End If

    End Sub
End Class
