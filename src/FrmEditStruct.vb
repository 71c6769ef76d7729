''' <summary>
''' Lets the user edit the names and initial values of the items in a VarColl passed in through
''' SetDataRef. On load it builds an in-memory DataTable with Key, Index, Name and Initial Value
''' columns, binds it to grdLib and adds one row per collection item. Each edited cell is checked by
''' a WizardUtil validator and reverted if rejected, while bInitial switches that check off during
''' loading and reverts. OK copies the grid text back into the collection by position, and Cancel
''' closes without writing anything. SetDataRef must run before the form loads, because Load reads
''' Target.
''' </summary>
Friend Class FrmEditStruct

    Inherits System.Windows.Forms.Form

    Public Sub SetDataRef(ByVal InTarget As Object)
        ' CType throws InvalidCastException when the object is not a VarColl.
        Target = CType(InTarget, KINPROCLib.VarColl)
    End Sub

    Dim Target As KINPROCLib.VarColl

    ''' <summary>
    ''' Holds one row per collection item in collection order, so grid row i-1 matches item i.
    ''' </summary>
    Dim LibTable As DataTable = New DataTable

    'save initial table in the grid
    Dim bInitial As Boolean = True



    '******************************
    'FORM EVENT

    Private Sub FrmEditStruct_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' The schema must exist before FinishGrid binds the grid and looks up its columns by name;
        ' the fill runs with bInitial set so AfterCellUpdate returns early.
        InitialTable()
        FinishGrid()
        bInitial = True
        InitLibGrid()
        bInitial = False
    End Sub

    Private Sub InitialTable()

        Dim colColl As Collection = New Collection

        Dim colKEY As DataColumn = New DataColumn("Key", GetType(Integer))
        colColl.Add(colKEY)

        Dim colIdx As DataColumn = New DataColumn("Index", GetType(Integer))
        colColl.Add(colIdx)

        Dim colName As DataColumn = New DataColumn("Name", GetType(String))
        colColl.Add(colName)

        Dim colInitialValue As DataColumn = New DataColumn("Initial Value", GetType(String))
        colColl.Add(colInitialValue)

        WizardUtil.CreateTableColumns(Me.LibTable, colColl)

        WizardUtil.SetPrimaryKey("Key", Me.LibTable)

    End Sub


    Private Sub FinishGrid()
        With grdLib
            .DataSource = LibTable
            .DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False

            .DisplayLayout.Bands(0).Columns("Key").Hidden = True

            .DisplayLayout.Bands(0).Columns("Index").Header.Caption = String.Empty
            .DisplayLayout.Bands(0).Columns("Index").Width = 40
            ' 2/8/06 Make "Index" cell uneditable.
            .DisplayLayout.Bands(0).Columns("Index").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            .DisplayLayout.Bands(0).Columns("Index").CellAppearance.BackColor = System.Drawing.SystemColors.Control
            .DisplayLayout.Bands(0).Columns("Index").CellAppearance.ForeColor = System.Drawing.SystemColors.ControlText

            .DisplayLayout.Bands(0).Columns("Name").Width = 130

            .DisplayLayout.Bands(0).Columns("Initial Value").Width = 80


        End With

    End Sub

    Private Sub InitLibGrid()
        'initialise the spreadsheet control. This initialises the table  to contain the meaningful data for
        'this control. The Values are shown in the currently selected units

        Dim I As Integer
        Dim row As DataRow

        ' The collection is 1-based; three items give rows with Index 1, 2 and 3.
        For I = 1 To Target.Count
            row = LibTable.NewRow
            row("Index") = I
            row("Name") = Target.Item(I).Name
            row("Initial Value") = Target.Item(I).Value
            LibTable.Rows.Add(row)
        Next I
    End Sub

    Private Sub CommandOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandOK.Click

        Dim i As Short

        With grdLib
            For i = 1 To Target.Count
                ' Cells 2 and 3 are Name and Initial Value by position, after the Key and Index
                ' columns.
                Target.Item(i).Name = .Rows(i - 1).Cells(2).Text
                ' Val reads the leading number, so "12.5 kg" gives 12.5 and non-numeric text gives
                ' 0.
                Target.Item(i).Value = Val(.Rows(i - 1).Cells(3).Text)
            Next i
        End With
        Me.Close()
    End Sub


    Private Sub CommandCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandCancel.Click

        Me.Close()
    End Sub


    Private Sub CommandHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandHelp.Click
        ' The form's Tag is converted to the help topic number, so a non-numeric Tag makes CInt
        ' throw.
        WizardUtil.ShowHtmlHelp(CInt(Me.Tag))
    End Sub

    'cr207471
    Private Sub grdLib_KeyDown(sender As Object, e As KeyEventArgs) Handles grdLib.KeyDown
        WizardUtil.ControlKeyDownEventOfGrid(grdLib, e)
    End Sub

    Private Sub grdLib_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdLib.AfterCellUpdate
        'Code is added to validate data entered on the grid as per CR 207471
        If bInitial Then Return
        Dim sValue As String
        Dim RowIndex As Integer

        ' Spaces are stripped before validation, and RowIndex is 1-based to match the Index
        ' column, so grid row 0 is checked as row 1.
        sValue = e.Cell.Text.Replace(" ", "")

        RowIndex = e.Cell.Row.Index + 1

        If e.Cell.Column.Index = 2 Then  'Name
            If WizardUtil.CheckValidationCol2(sValue, RowIndex, Me.grdLib) = False Then

                'Reset Original Value
                bInitial = True
                ' Writing Value raises AfterCellUpdate again; bInitial makes that nested call
                ' return without re-validating the restored value.
                e.Cell.Value = e.Cell.OriginalValue
                bInitial = False

            End If
        ElseIf e.Cell.Column.Index = 3 Then  'Value
            If WizardUtil.CheckValidationCol3(sValue, RowIndex, Me.grdLib) = False Then

                'Reset Original Value
                bInitial = True
                ' The same guard applies when a rejected initial value is restored.
                e.Cell.Value = e.Cell.OriginalValue
                bInitial = False

            End If
        End If

    End Sub
    
End Class
