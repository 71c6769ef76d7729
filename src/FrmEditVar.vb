' Shows each variable of a VarColl in an editable grid and writes the edited names, initial values
' and Spec back only when OK is pressed. On load, the table columns are built, the grid is bound
' and styled, and then the rows are filled while bInitial holds off cell validation. After that,
' edits to the Name or Initial Value cell go through helper validators, and a failed edit is put
' back to its original value. SetDataRef must be called before the form loads, because loading
' reads Target.
Option Strict Off
Option Explicit On

Imports BelneLia.ACM.ARTRxnModelWizard38_0.WizardUtil

Friend Class FrmEditVar
	Inherits System.Windows.Forms.Form

	Dim Target As KINPROCLib.VarColl
	Public Sub SetDataRef(ByVal InTarget As Object)
		' Option Strict is Off, so InTarget is converted to VarColl implicitly, and an object of
		' another type fails at this assignment.
		Target = InTarget
	End Sub

    Private LibTable As New DataTable
	''' <summary>
	''' While True, grdLib_AfterCellUpdate skips validation, so values the code writes itself are
	''' not checked.
	''' </summary>
	Private bInitial As Boolean = True

    Private Sub FrmEditVar_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        InitialTable()
        ' The columns must exist before FinishGrid, which looks up grid columns by name.
        FinishGrid()
		bInitial = True
		InitLibGrid()
		bInitial = False
	End Sub
	Private Sub InitialTable()
		Dim Column As DataColumn
		Dim colcoll As Collection = New Collection

        Column = New DataColumn("Key", GetType(System.Int32))
        colcoll.Add(Column)
		Column = New DataColumn("Index", GetType(System.Int32))
		colcoll.Add(Column)
		Column = New DataColumn("Name", GetType(System.String))
		colcoll.Add(Column)
		Column = New DataColumn("Initial Value", GetType(System.String))
		colcoll.Add(Column)
		Column = New DataColumn("Spec", GetType(System.String))
		colcoll.Add(Column)

        CreateTableColumns(LibTable, colcoll)
        SetPrimaryKey("Key", LibTable)
    End Sub
    Private Sub FinishGrid()
        Dim SpecList As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
        SpecList.ValueListItems.Add("Free")
        SpecList.ValueListItems.Add("Fixed")

        With grdLib
            .DataSource = LibTable
            .DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            .DisplayLayout.Bands(0).Columns("Key").Hidden = True
            .DisplayLayout.Bands(0).Columns("Index").Header.Caption = String.Empty
            .DisplayLayout.Bands(0).Columns("Index").Width = 40
            .DisplayLayout.Bands(0).Columns("Index").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            .DisplayLayout.Bands(0).Columns("Index").CellAppearance.BackColor = System.Drawing.SystemColors.Control
            .DisplayLayout.Bands(0).Columns("Index").CellAppearance.ForeColor = System.Drawing.SystemColors.ControlText
            .DisplayLayout.Bands(0).Columns("Name").Width = 130
            .DisplayLayout.Bands(0).Columns("Initial Value").Width = 80
            .DisplayLayout.Bands(0).Columns("Spec").Width = 60
            .DisplayLayout.Bands(0).Columns("Spec").ValueList = SpecList
            .DisplayLayout.Bands(0).Columns("Spec").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            .DisplayLayout.Bands(0).Columns("Spec").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnMouseEnter
        End With
    End Sub
    Private Sub InitLibGrid()
        Dim idx As Integer
        Dim row As DataRow
        ' The collection is 1-based, and Index keeps that position, so the third variable shows
        ' Index 3; an empty collection gives no rows.
        For idx = 1 To Target.Count
            row = LibTable.NewRow()
            row.Item("Index") = idx
            row.Item("Name") = Target.Item(idx).Name
            row.Item("Initial Value") = Target.Item(idx).Value
            row.Item("Spec") = Target.Item(idx).Spec
            LibTable.Rows.Add(row)
        Next
    End Sub
	Private Sub CommandOK2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandOK2.Click
		Dim i As Short
        For i = 1 To Target.Count
            ' Cells 2, 3 and 4 are Name, Initial Value and Spec in the column order set by
            ' InitialTable, and grid row i-1 is taken as item i.
            Target.Item(i).Name = grdLib.Rows(i - 1).Cells(2).Text
            ' Val reads only the leading number, so "12abc" gives 12 and text with no leading
            ' number gives 0.
            Target.Item(i).Value = Val(grdLib.Rows(i - 1).Cells(3).Text)
            Target.Item(i).Spec = grdLib.Rows(i - 1).Cells(4).Text
        Next
		Me.Close()
    End Sub
	Private Sub CommandCancel2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandCancel2.Click
		' Closes without writing back, so Target is left as it was.
		Me.Close()
	End Sub

	Private Sub CommandHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandHelp.Click
		Call ShowHtmlHelp(Me.Tag)
	End Sub
	Private Sub grdLib_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdLib.KeyDown
		ControlKeyDownEventOfGrid(grdLib, e)
	End Sub
    Private Sub grdLib_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdLib.AfterCellUpdate
        If bInitial = True Then
            Exit Sub
        End If
		Dim sValue As String
		Dim RowIndex As Integer

        ' Spaces are removed before validation, so " 2 .5" is checked as "2.5".
        sValue = e.Cell.Text.Replace(" ", "")
		RowIndex = e.Cell.Row.Index + 1
		' Spec is not checked here, because its drop-down list allows only Free or Fixed.
		If e.Cell.Column.Index = 2 Then
			If CheckValidationCol2(sValue, RowIndex, grdLib) = False Then
                ' bInitial is raised so that putting the original value back does not run
                ' validation again.
                bInitial = True
                e.Cell.Value = e.Cell.OriginalValue
                bInitial = False
			End If
		ElseIf e.Cell.Column.Index = 3 Then
            If CheckValidationCol3(sValue, RowIndex, grdLib) = False Then
                bInitial = True
                e.Cell.Value = e.Cell.OriginalValue
                bInitial = False
            End If

        End If
    End Sub

End Class
