' Working replacement of the commercial grid control (Infragistics.Win, Infragistics.Win.UltraWinGrid),
' which no registry here serves. Built on the Windows Forms DataGridView, with only the members the
' wizard's forms call: a bound DataTable, columns by name, cells with Text, Value and OriginalValue,
' AfterCellUpdate after every committed change, and Enter / Up / Down raised as KeyDown.

Namespace Infragistics.Win

    Public Enum DefaultableBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Class Appearance
        Friend ReadOnly Style As DataGridViewCellStyle

        Public Sub New()
            Me.New(New DataGridViewCellStyle)
        End Sub

        Friend Sub New(ByVal CellStyle As DataGridViewCellStyle)
            Style = CellStyle
        End Sub

        ''' <summary>
        ''' Only stored; no cell shows this image, unlike an Infragistics appearance.
        ''' </summary>
        Public Property Image As Object

        Public Property BackColor As Color
            Get
                Return Style.BackColor
            End Get
            Set(ByVal value As Color)
                Style.BackColor = value
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return Style.ForeColor
            End Get
            Set(ByVal value As Color)
                Style.ForeColor = value
            End Set
        End Property
    End Class

    Public Class ValueList
        Public ReadOnly Property ValueListItems As New List(Of Object)
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinGrid

    Public Enum Activation
        AllowEdit
        ActivateOnly
        NoEdit
        Disabled
    End Enum

    <Flags()> Public Enum AllowMultiCellOperation
        None = 0
        Copy = 1
        Paste = 2
    End Enum

    Public Enum RowSelectorHeaderStyle
        [Default] = 0
        ColumnChooserButton = 4
    End Enum

    Public Enum ColumnStyle
        [Default]
        DropDownList
    End Enum

    Public Enum ButtonDisplayStyle
        Always
        OnMouseEnter
    End Enum

    Public Enum UltraGridAction
        ExitEditMode
        EnterEditMode
        BelowCell
        AboveCell
    End Enum

    Public Delegate Sub CellEventHandler(ByVal sender As Object, ByVal e As CellEventArgs)

    Public Class CellEventArgs
        Inherits EventArgs

        Public Sub New(ByVal EventCell As UltraGridCell)
            Cell = EventCell
        End Sub

        Public ReadOnly Property Cell As UltraGridCell
    End Class

    Public Class UltraGrid
        Inherits DataGridView

        Private ReadOnly OriginalValues As New Dictionary(Of DataGridViewCell, Object)
        Private SettingValue As Boolean

        Public Event AfterCellUpdate As CellEventHandler
        ''' <summary>Raised for Enter, Up and Down, in place of the grid's own moves.</summary>
        Public Shadows Event KeyDown As KeyEventHandler

        Public Sub New()
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            DisplayLayout = New UltraGridLayout(Me)
        End Sub

        Public ReadOnly Property DisplayLayout As UltraGridLayout

        Public Shadows ReadOnly Property Rows As List(Of UltraGridRow)
            Get
                Dim Items As New List(Of UltraGridRow)
                For Each GridRow As DataGridViewRow In MyBase.Rows
                    Items.Add(New UltraGridRow(Me, GridRow))
                Next
                Return Items
            End Get
        End Property

        Public ReadOnly Property ActiveCell As UltraGridCell
            Get
                If CurrentCell Is Nothing Then Return Nothing
                Return New UltraGridCell(Me, CurrentCell)
            End Get
        End Property

        Public Sub PerformAction(ByVal Action As UltraGridAction)
            Select Case Action
                Case UltraGridAction.ExitEditMode
                    EndEdit()
                Case UltraGridAction.EnterEditMode
                    BeginEdit(True)
                Case UltraGridAction.BelowCell, UltraGridAction.AboveCell
                    If CurrentCell Is Nothing Then Return
                    Dim RowIndex As Integer = CurrentCell.RowIndex + If(Action = UltraGridAction.BelowCell, 1, -1)
                    If RowIndex >= 0 AndAlso RowIndex < MyBase.Rows.Count Then
                        CurrentCell = MyBase.Rows(RowIndex).Cells(CurrentCell.ColumnIndex)
                    End If
            End Select
        End Sub

        Friend Function OriginalValue(ByVal GridCell As DataGridViewCell) As Object
            If OriginalValues.ContainsKey(GridCell) Then Return OriginalValues(GridCell)
            Return GridCell.Value
        End Function

        Friend Sub SetValue(ByVal GridCell As DataGridViewCell, ByVal Value As Object)
            OriginalValues(GridCell) = GridCell.Value
            SettingValue = True
            Try
                GridCell.Value = Value
            Finally
                SettingValue = False
            End Try
            RaiseEvent AfterCellUpdate(Me, New CellEventArgs(New UltraGridCell(Me, GridCell)))
        End Sub

        Protected Overrides Sub OnCellBeginEdit(ByVal e As DataGridViewCellCancelEventArgs)
            Dim GridCell As DataGridViewCell = MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex)
            OriginalValues(GridCell) = GridCell.Value
            MyBase.OnCellBeginEdit(e)
        End Sub

        Protected Overrides Sub OnCellValueChanged(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellValueChanged(e)
            If SettingValue OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            RaiseEvent AfterCellUpdate(Me, New CellEventArgs(New UltraGridCell(Me, MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex))))
        End Sub

        ''' <summary>
        ''' Other keys never raise the shadowed KeyDown, and these three are swallowed whatever a
        ''' handler does with Handled, while Infragistics raises KeyDown for every key and still
        ''' acts on it unless Handled is set.
        ''' </summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            If keyData = Keys.Enter OrElse keyData = Keys.Up OrElse keyData = Keys.Down Then
                RaiseEvent KeyDown(Me, New KeyEventArgs(keyData))
                Return True
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function
    End Class

    Public Class UltraGridLayout
        Private ReadOnly Grid As UltraGrid

        Friend Sub New(ByVal OwnerGrid As UltraGrid)
            Grid = OwnerGrid
            Override = New UltraGridOverride(OwnerGrid)
        End Sub

        Public ReadOnly Property Override As UltraGridOverride

        ''' <summary>
        ''' The index is ignored: every band gives the grid's single set of columns, unlike
        ''' Infragistics, where each index names its own band.
        ''' </summary>
        Public ReadOnly Property Bands(ByVal Index As Integer) As UltraGridBand
            Get
                Return New UltraGridBand(Grid)
            End Get
        End Property
    End Class

    Public Class UltraGridOverride
        Private ReadOnly Grid As UltraGrid

        Friend Sub New(ByVal OwnerGrid As UltraGrid)
            Grid = OwnerGrid
        End Sub

        Public Property RowSelectors As DefaultableBoolean
            Get
                ' The getter gives only True or False, never Default, while Infragistics returns
                ' what was set; setting Default shows the row headers here.
                Return If(Grid.RowHeadersVisible, DefaultableBoolean.True, DefaultableBoolean.False)
            End Get
            Set(ByVal value As DefaultableBoolean)
                Grid.RowHeadersVisible = (value <> DefaultableBoolean.False)
            End Set
        End Property

        Public Property AllowMultiCellOperations As AllowMultiCellOperation
            Get
                ' Only the Copy flag acts, and the getter gives only None or Copy; Paste is
                ' dropped, while Infragistics would allow pasting into cells.
                Return If(Grid.ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable, AllowMultiCellOperation.None, AllowMultiCellOperation.Copy)
            End Get
            Set(ByVal value As AllowMultiCellOperation)
                Grid.ClipboardCopyMode = If((value And AllowMultiCellOperation.Copy) <> 0, DataGridViewClipboardCopyMode.EnableWithoutHeaderText, DataGridViewClipboardCopyMode.Disable)
            End Set
        End Property

        ''' <summary>
        ''' Both are only stored and change nothing on screen, unlike Infragistics; the appearance
        ''' also starts as Nothing here, where Infragistics creates one when it is read.
        ''' </summary>
        Public Property RowSelectorHeaderAppearance As Appearance
        Public Property RowSelectorHeaderStyle As RowSelectorHeaderStyle
    End Class

    Public Class UltraGridBand
        Private ReadOnly Grid As UltraGrid

        Friend Sub New(ByVal OwnerGrid As UltraGrid)
            Grid = OwnerGrid
        End Sub

        Public ReadOnly Property Columns(ByVal Name As String) As UltraGridColumn
            Get
                Return New UltraGridColumn(Grid, Grid.Columns(Name))
            End Get
        End Property
    End Class

    Public Class UltraGridColumn
        Private ReadOnly Grid As UltraGrid
        Private GridColumn As DataGridViewColumn

        Friend Sub New(ByVal OwnerGrid As UltraGrid, ByVal Column As DataGridViewColumn)
            Grid = OwnerGrid
            GridColumn = Column
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return GridColumn.Index
            End Get
        End Property

        Public Property Hidden As Boolean
            Get
                Return Not GridColumn.Visible
            End Get
            Set(ByVal value As Boolean)
                GridColumn.Visible = Not value
            End Set
        End Property

        Public ReadOnly Property Header As New ColumnHeader(Me)

        Public Property Width As Integer
            Get
                Return GridColumn.Width
            End Get
            Set(ByVal value As Integer)
                GridColumn.Width = value
            End Set
        End Property

        ''' <summary>NoEdit and Disabled make the column read-only.</summary>
        Public Property CellActivation As Activation
            Get
                ' Reading gives only NoEdit or AllowEdit, so Disabled reads back as NoEdit and
                ' ActivateOnly as AllowEdit; ActivateOnly leaves cells editable and Disabled cells
                ' can still be selected, unlike Infragistics.
                Return If(GridColumn.ReadOnly, Activation.NoEdit, Activation.AllowEdit)
            End Get
            Set(ByVal value As Activation)
                GridColumn.ReadOnly = (value = Activation.NoEdit OrElse value = Activation.Disabled)
            End Set
        End Property

        Public ReadOnly Property CellAppearance As Appearance
            Get
                Return New Appearance(GridColumn.DefaultCellStyle)
            End Get
        End Property

        ''' <summary>Kept with the column; Style DropDownList offers its items.</summary>
        Public Property ValueList As Infragistics.Win.ValueList
            Get
                Return TryCast(GridColumn.Tag, Infragistics.Win.ValueList)
            End Get
            Set(ByVal value As Infragistics.Win.ValueList)
                GridColumn.Tag = value
            End Set
        End Property

        ''' <summary>DropDownList puts a drop-down column of the ValueList's items in this column's place.</summary>
        Public Property Style As ColumnStyle
            Get
                Return If(TypeOf GridColumn Is DataGridViewComboBoxColumn, ColumnStyle.DropDownList, ColumnStyle.Default)
            End Get
            Set(ByVal value As ColumnStyle)
                ' Only a change to DropDownList acts, so setting Default later keeps the
                ' drop-down, unlike Infragistics; the ValueList items are copied once, so items
                ' added or a list assigned afterwards never reach the drop-down.
                If value <> ColumnStyle.DropDownList OrElse TypeOf GridColumn Is DataGridViewComboBoxColumn Then Return
                Dim Combo As New DataGridViewComboBoxColumn With {.Name = GridColumn.Name, .DataPropertyName = GridColumn.DataPropertyName,
                    .HeaderText = GridColumn.HeaderText, .Width = GridColumn.Width, .Tag = GridColumn.Tag}
                If ValueList IsNot Nothing Then Combo.Items.AddRange(ValueList.ValueListItems.ToArray())
                Dim Position As Integer = GridColumn.Index
                Grid.Columns.RemoveAt(Position)
                Grid.Columns.Insert(Position, Combo)
                GridColumn = Combo
            End Set
        End Property

        Public Property ButtonDisplayStyle As ButtonDisplayStyle
            Get
                Dim Combo As DataGridViewComboBoxColumn = TryCast(GridColumn, DataGridViewComboBoxColumn)
                Return If(Combo IsNot Nothing AndAlso Combo.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing, ButtonDisplayStyle.OnMouseEnter, ButtonDisplayStyle.Always)
            End Get
            Set(ByVal value As ButtonDisplayStyle)
                Dim Combo As DataGridViewComboBoxColumn = TryCast(GridColumn, DataGridViewComboBoxColumn)
                If Combo IsNot Nothing Then
                    ' Only a drop-down column takes this, and OnMouseEnter hides the button
                    ' entirely rather than showing it on hover as Infragistics does.
                    Combo.DisplayStyle = If(value = ButtonDisplayStyle.OnMouseEnter, DataGridViewComboBoxDisplayStyle.Nothing, DataGridViewComboBoxDisplayStyle.DropDownButton)
                End If
            End Set
        End Property

        Public Class ColumnHeader
            Private ReadOnly Owner As UltraGridColumn

            Friend Sub New(ByVal Column As UltraGridColumn)
                Owner = Column
            End Sub

            Public Property Caption As String
                Get
                    Return Owner.GridColumn.HeaderText
                End Get
                Set(ByVal value As String)
                    Owner.GridColumn.HeaderText = value
                End Set
            End Property
        End Class
    End Class

    Public Class UltraGridRow
        Private ReadOnly Grid As UltraGrid
        Private ReadOnly GridRow As DataGridViewRow

        Friend Sub New(ByVal OwnerGrid As UltraGrid, ByVal Row As DataGridViewRow)
            Grid = OwnerGrid
            GridRow = Row
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return GridRow.Index
            End Get
        End Property

        Public ReadOnly Property Cells(ByVal Index As Integer) As UltraGridCell
            Get
                Return New UltraGridCell(Grid, GridRow.Cells(Index))
            End Get
        End Property

        Public ReadOnly Property Cells(ByVal ColumnName As String) As UltraGridCell
            Get
                Return New UltraGridCell(Grid, GridRow.Cells(ColumnName))
            End Get
        End Property
    End Class

    Public Class UltraGridCell
        Private ReadOnly Grid As UltraGrid
        Private ReadOnly GridCell As DataGridViewCell

        Friend Sub New(ByVal OwnerGrid As UltraGrid, ByVal Cell As DataGridViewCell)
            Grid = OwnerGrid
            GridCell = Cell
        End Sub

        Public ReadOnly Property Row As UltraGridRow
            Get
                Return New UltraGridRow(Grid, GridCell.OwningRow)
            End Get
        End Property

        Public ReadOnly Property Column As UltraGridColumn
            Get
                Return New UltraGridColumn(Grid, GridCell.OwningColumn)
            End Get
        End Property

        ''' <summary>The text shown, the edited text while the cell is being edited.</summary>
        Public ReadOnly Property Text As String
            Get
                If GridCell.IsInEditMode AndAlso Grid.EditingControl IsNot Nothing Then Return Grid.EditingControl.Text
                If GridCell.Value Is Nothing OrElse IsDBNull(GridCell.Value) Then Return ""
                Return CStr(GridCell.Value)
            End Get
        End Property

        ''' <summary>Setting it raises AfterCellUpdate, with OriginalValue the value before.</summary>
        Public Property Value As Object
            Get
                Return GridCell.Value
            End Get
            Set(ByVal value As Object)
                Grid.SetValue(GridCell, value)
            End Set
        End Property

        Public ReadOnly Property OriginalValue As Object
            Get
                Return Grid.OriginalValue(GridCell)
            End Get
        End Property

        Public ReadOnly Property IsInEditMode As Boolean
            Get
                Return GridCell.IsInEditMode
            End Get
        End Property

        Public Sub Activate()
            Grid.CurrentCell = GridCell
        End Sub
    End Class

End Namespace
