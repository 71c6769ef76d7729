' Validates the models and names a reactions model wizard works with, and fills and drives its
' grids. FindKinClass reads the module's ClsNDModelUnion model text from the simulation, strips
' comments with RemoveComment, and appends the kinetic class names it finds to a caller-supplied
' Collection. ValidModule then requires the module's fixed models plus four models per collected
' class, using the same ModuleID prefixes. ValidateVarName and the CheckValidationCol functions
' vet values typed into an UltraGrid and report each rejection in a message box. The remaining
' helpers add DataTable columns and keys, load Index/Name rows, and handle Enter, Up and Down in a
' grid.
Imports AspenCustomModelerLibrary
Imports KINPROCLib
Partial Module WizardUtil

    ''' <summary>
    ''' Appends to KinClass every name written as RxnClass=="name" after the marker in the module's
    ''' ClsNDModelUnion text, and never clears entries already in KinClass. When no further marker
    ''' is found, the result is KinClass.Count &gt; 0. If the remaining text shrinks to one
    ''' character first, FoundClass is returned as it stands.
    ''' </summary>
    Public Function FindKinClass(ByVal ACMSim As AspenModelerSimulation, ByVal ModuleID As String, ByVal KinClass As Collection) As Boolean
        Dim strModelText As String
        Dim PrevStart As Short
        Dim PrevEnd As Short
        Dim FoundClass As Boolean
        Dim Marker As String
        Dim strKinclsName As String
        FoundClass = True
        ' The model name is built here and is replaced by the model's text only once GetModelText
        ' succeeds.
        strModelText = ModuleID & "ClsNDModelUnion"

        ' Error 127 clears FoundClass, and Resume Next continues after the call. strModelText then
        ' still holds the model name, which contains no marker.
        On Error GoTo ErrHandler
        strModelText = ACMSim.GetModelText(strModelText)
        On Error GoTo 0

        RemoveComment(strModelText)

        ' Removing every space lets the marker match however the source was spaced, so RxnClass ==
        ' becomes RxnClass==. Spaces inside class names are lost as well.
        strModelText = Replace(strModelText, " ", "")

        Do While Len(strModelText) > 1

            Marker = "([1:(RxnClass==" 'strat found kin. class

            ' vbTextCompare makes the marker match regardless of letter case.
            PrevStart = InStr(1, strModelText, Marker, vbTextCompare)

            If PrevStart = 0 Then 'could not find the string
                If KinClass.Count = 0 Then
                    FoundClass = False
                Else
                    FoundClass = True
                End If
                FindKinClass = FoundClass
                Exit Function
            End If

            PrevStart = PrevStart + Len(Marker) 'go to the end of Marker
            Marker = ")]" 'next find end of Kin. Class
            PrevEnd = InStr(PrevStart, strModelText, Marker, vbTextCompare)
            ' Skips the opening quote and drops the closing one. For ([1:(RxnClass=="Foo")] the
            ' 15-character marker puts PrevStart at 16, the opening quote, and ")]" is found at
            ' 21. Mid(text, 17, 21-16-2) gives Foo.
            strKinclsName = Mid(strModelText, PrevStart + 1, PrevEnd - PrevStart - 2)
            ' Keeps the text from the ")]" onward, minus its last character, so the next pass
            ' searches beyond this class and each pass shortens the text.
            strModelText = Mid(strModelText, PrevEnd, Len(strModelText) - PrevEnd)
            KinClass.Add(strKinclsName)

        Loop
        FindKinClass = FoundClass

        Exit Function
ErrHandler:
        Select Case Err.Number
            Case 127 'Could not find the "Method" string
                FoundClass = False
        End Select
        Resume Next
    End Function
    ''' <summary>
    ''' Finds the first two double-quote characters in Text. The characters between them are
    ''' assigned to Quoted, and what follows the closing quote is assigned to Text.
    ''' </summary>
    Private Function ExtractStr(ByVal Quoted, ByVal Text)
        Dim PrevStart As Short
        Dim PrevEnd As Short
        Dim Marker As String
        Marker = Chr(34)
        PrevStart = InStr(1, Text, Marker, vbTextCompare)
        PrevEnd = InStr(PrevStart + 1, Text, Marker, vbTextCompare)
        ' For Text a"bc"d, PrevStart is 2 and PrevEnd is 5, so Quoted is Mid(Text, 3, 2) = bc and
        ' Text becomes Mid(Text, 6, 1) = d.
        Quoted = Mid(Text, PrevStart + 1, PrevEnd - PrevStart - 1)
        Text = Mid(Text, PrevEnd + 1, Len(Text) - PrevEnd)
    End Function
    Public Sub RemoveComment(ByRef Text)
        Dim Marker As String
        Dim CurrPoint As Short
        Dim Prevpoint As Short

        Marker = "/*"
        CurrPoint = InStr(1, Text, Marker, vbTextCompare)

        While CurrPoint > 0
            Marker = "*/"
            Prevpoint = InStr(CurrPoint + 1, Text, Marker, vbTextCompare) + 2
            ' An unclosed comment runs to the end of the text.
            If Prevpoint = 2 Then Prevpoint = Len(Text) + 1
            Text = Mid(Text, 1, CurrPoint - 1) & Mid(Text, Prevpoint)
            Marker = "/*"
            CurrPoint = InStr(1, Text, Marker, vbTextCompare)
        End While

        Marker = "//"
        CurrPoint = InStr(1, Text, Marker, vbTextCompare)

        While CurrPoint > 0
            Marker = Chr(10)
            Prevpoint = InStr(CurrPoint + 1, Text, Marker, vbTextCompare)
            If Prevpoint = 0 Then Prevpoint = Len(Text) + 1
            ' Deletes from // up to but not including the line feed, so line breaks survive.
            ' Quotes are not tracked, so markers inside string literals are stripped too.
            Text = Mid(Text, 1, CurrPoint - 1) & Mid(Text, Prevpoint)
            Marker = "//"
            CurrPoint = InStr(1, Text, Marker, vbTextCompare)
        End While

    End Sub
    ''' <summary>
    ''' Checks in order: ModuleID is non-empty, the module's eight fixed models exist, and each
    ''' KinClass entry has its ClsNDModel, ClsDistModel, RxnNDModel and RxnRateModel. The first
    ''' failure shows a message box and returns False.
    ''' </summary>
    Public Function ValidModule(ByVal ACMSim As AspenModelerSimulation, ByVal ModuleID As String, ByVal KinClass As Collection) As Boolean
        Dim strMsg As String
        Dim i As Short
        Dim strModelName As String

        ValidModule = True
        If ModuleID = "" Then
            strMsg = "Module ID has to be provided.  Default is " & Chr(34) & "ART" & Chr(34) & "."
            MsgBox(strMsg, MsgBoxStyle.OkOnly, "Reactions model wizard")
            ValidModule = False
            Exit Function
        End If


        strModelName = ModuleID & "ModNDModel"
        If Not CheckModelExist(ACMSim, strModelName) Then
            strMsg = "Kinetic Module " & Chr(34) & ModuleID & Chr(34) & " may not exist yet. (Can not find model " & Chr(34) & strModelName & Chr(34) & ".)" & vbCrLf & "Please enter another ID."
            MsgBox(strMsg, MsgBoxStyle.OkOnly, "Reactions model wizard")
            ValidModule = False
            Exit Function
        End If
        strModelName = ModuleID & "ModDistModel"
        If Not CheckModelExist(ACMSim, strModelName) Then
            strMsg = "Kinetic Module " & Chr(34) & ModuleID & Chr(34) & " may not exist yet. (Can not find model " & Chr(34) & strModelName & Chr(34) & ".)" & vbCrLf & "Please enter another ID."
            MsgBox(strMsg, MsgBoxStyle.OkOnly, "Reactions model wizard")
            ValidModule = False
            Exit Function
        End If
        strModelName = ModuleID & "ClsNDModelUnion"
        If Not CheckModelExist(ACMSim, strModelName) Then
            strMsg = "Kinetic Module " & Chr(34) & ModuleID & Chr(34) & " may not exist yet. (Can not find model " & Chr(34) & strModelName & Chr(34) & ".)" & vbCrLf & "Please enter another ID."
            MsgBox(strMsg, MsgBoxStyle.OkOnly, "Reactions model wizard")
            ValidModule = False
            Exit Function
        End If
        strModelName = ModuleID & "ClsDistModelUnion"
        If Not CheckModelExist(ACMSim, strModelName) Then
            strMsg = "Kinetic Module " & Chr(34) & ModuleID & Chr(34) & " may not exist yet. (Can not find model " & Chr(34) & strModelName & Chr(34) & ".)" & vbCrLf & "Please enter another ID."
            MsgBox(strMsg, MsgBoxStyle.OkOnly, "Reactions model wizard")
            ValidModule = False
            Exit Function
        End If
        strModelName = ModuleID & "RxnNDModelUnion"
        If Not CheckModelExist(ACMSim, strModelName) Then
            strMsg = "Kinetic Module " & Chr(34) & ModuleID & Chr(34) & " may not exist yet. (Can not find model " & Chr(34) & strModelName & Chr(34) & ".)" & vbCrLf & "Please enter another ID."
            MsgBox(strMsg, MsgBoxStyle.OkOnly, "Reactions model wizard")
            ValidModule = False
            Exit Function
        End If
        strModelName = ModuleID & "RxnDistModelUnion"
        If Not CheckModelExist(ACMSim, strModelName) Then
            strMsg = "Kinetic Module " & Chr(34) & ModuleID & Chr(34) & " may not exist yet. (Can not find model " & Chr(34) & strModelName & Chr(34) & ".)" & vbCrLf & "Please enter another ID."
            MsgBox(strMsg, MsgBoxStyle.OkOnly, "Reactions model wizard")
            ValidModule = False
            Exit Function
        End If
        ' StrComp with vbTextCompare matches ART in any case, so an ID typed as art checks
        ' ARTRxnCfgModel rather than artRxnCfgModel. Other IDs are used as typed.
        If StrComp("ART", ModuleID, vbTextCompare) = 0 Then
            strModelName = "ARTRxnCfgModel"
        Else
            strModelName = ModuleID & "RxnCfgModel"
        End If
        If Not CheckModelExist(ACMSim, strModelName) Then
            strMsg = "Kinetic Module " & Chr(34) & ModuleID & Chr(34) & " may not exist yet. (Can not find model " & Chr(34) & strModelName & Chr(34) & ".)" & vbCrLf & "Please enter another ID."
            MsgBox(strMsg, MsgBoxStyle.OkOnly, "Reactions model wizard")
            ValidModule = False
            Exit Function
        End If
        If StrComp("ART", ModuleID, vbTextCompare) = 0 Then
            strModelName = "ARTRxnModel"
        Else
            strModelName = ModuleID & "RxnModel"
        End If
        If Not CheckModelExist(ACMSim, strModelName) Then
            strMsg = "Kinetic Module " & Chr(34) & ModuleID & Chr(34) & " may not exist yet. (Can not find model " & Chr(34) & strModelName & Chr(34) & ".)" & vbCrLf & "Please enter another ID."
            MsgBox(strMsg, MsgBoxStyle.OkOnly, "Reactions model wizard")
            ValidModule = False
            Exit Function
        End If
        ' KinClass entries serve as model-name prefixes, in the form FindKinClass appends them. A
        ' missing per-class model is reported as internal inconsistency rather than a missing
        ' module.
        For i = 1 To KinClass.Count

            strModelName = KinClass.Item(i) & "ClsNDModel"
            If Not CheckModelExist(ACMSim, strModelName) Then
                strMsg = "Kinetic Module " & Chr(34) & ModuleID & Chr(34) & " is internally inconsistent. (Can not find model " & Chr(34) & strModelName & Chr(34) & ".)" & vbCrLf & "Please enter another ID."
                MsgBox(strMsg, MsgBoxStyle.OkOnly, "Reactions model wizard")
                ValidModule = False
                Exit Function
            End If
            strModelName = KinClass.Item(i) & "ClsDistModel"
            If Not CheckModelExist(ACMSim, strModelName) Then
                strMsg = "Kinetic Module " & Chr(34) & ModuleID & Chr(34) & " is internally inconsistent. (Can not find model " & Chr(34) & strModelName & Chr(34) & ".)" & vbCrLf & "Please enter another ID."
                MsgBox(strMsg, MsgBoxStyle.OkOnly, "Reactions model wizard")
                ValidModule = False
                Exit Function
            End If
            strModelName = KinClass.Item(i) & "RxnNDModel"
            If Not CheckModelExist(ACMSim, strModelName) Then
                strMsg = "Kinetic Module " & Chr(34) & ModuleID & Chr(34) & " is internally inconsistent. (Can not find model " & Chr(34) & strModelName & Chr(34) & ".)" & vbCrLf & "Please enter another ID."
                MsgBox(strMsg, MsgBoxStyle.OkOnly, "Reactions model wizard")
                ValidModule = False
                Exit Function
            End If
            strModelName = KinClass.Item(i) & "RxnRateModel"
            If Not CheckModelExist(ACMSim, strModelName) Then
                strMsg = "Kinetic Module " & Chr(34) & ModuleID & Chr(34) & " is internally inconsistent. (Can not find model " & Chr(34) & strModelName & Chr(34) & ".)" & vbCrLf & "Please enter another ID."
                MsgBox(strMsg, MsgBoxStyle.OkOnly, "Reactions model wizard")
                ValidModule = False
                Exit Function
            End If
        Next i
    End Function
    ''' <summary>
    ''' Accepts names without parentheses. A name with them must end in ")" and enclose either
    ''' COMPONENTLIST (any case) or a numeric value between the first "(" and the first ")". A
    ''' rejection shows a message box.
    ''' </summary>
    Public Function ValidateVarName(ByVal Name As String) As Boolean
        Dim LenStr As Short
        Dim FoundOpen As Short
        Dim FoundClose As Short
        Dim RightStr As String
        Dim LeftStr As String

        ValidateVarName = True

        If InStr(Name, ")", vbBinaryCompare) = 0 And InStr(Name, "(", vbBinaryCompare) = 0 Then
            'name is good
            Exit Function
        End If

        LenStr = Len(Name)
        FoundOpen = InStr(Name, "(", vbBinaryCompare)
        FoundClose = InStr(Name, ")", vbBinaryCompare)

        ' Needs the first ")" at least two characters after the first "(", so something lies
        ' between them. A ")" before the "(" also fails here.
        If FoundClose < FoundOpen + 2 Then
            GoTo bad_name
        End If

        If Right(UCase(Name), 1) <> ")" Then
            GoTo bad_name
        End If

        ' For X(3), LenStr is 4 and FoundOpen is 2, so RightStr is 3). LeftStr takes FoundClose -
        ' FoundOpen - 1 = 1 character, giving 3.
        RightStr = Right(Name, LenStr - FoundOpen)

        LeftStr = Left(RightStr, FoundClose - FoundOpen - 1)
        ' Only the first pair is examined, so A(1)(2) passes because it ends in ")" and its first
        ' enclosed text, 1, is numeric.
        If UCase(LeftStr) <> "COMPONENTLIST" And Not IsNumeric(LeftStr) Then
            GoTo bad_name
        End If


        Exit Function
bad_name:
        MsgBox("Invalid use of  ( or ) in variable name", MsgBoxStyle.OkOnly, "Reactions model wizard")
        ValidateVarName = False
    End Function
    ''' <summary>
    ''' Enter commits an edit in progress on the active cell. Down and Up move one cell and open it
    ''' for editing. Other keys pass through untouched.
    ''' </summary>
    Public Sub ControlKeyDownEventOfGrid(ByVal grd As Infragistics.Win.UltraWinGrid.UltraGrid, ByVal e As System.Windows.Forms.KeyEventArgs)
        With grd
            If (e.KeyCode = Keys.Enter) Then
                If Not .ActiveCell Is Nothing Then
                    If .ActiveCell.IsInEditMode = True Then
                        .PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
                    End If
                End If
            ElseIf (e.KeyCode = Keys.Down) Then
                .PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell)
                .PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
            ElseIf (e.KeyCode = Keys.Up) Then
                .PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell)
                .PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Adds to Table a column for each DataColumn in columns whose name Table lacks. Only the name
    ''' is carried over, and Columns.Add(String) gives the new column the String type.
    ''' </summary>
    Public Sub CreateTableColumns(ByVal Table As System.Data.DataTable, ByVal columns As Collection)
        For Each col As System.Data.DataColumn In columns
            If Not Table.Columns.Contains(col.ColumnName) Then
                Table.Columns.Add(col.ColumnName)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Makes keyName the single-column primary key and sets it to auto-increment. Nothing changes
    ''' when Table has no column of that name.
    ''' </summary>
    Public Sub SetPrimaryKey(ByVal keyName As String, ByVal Table As System.Data.DataTable)
        Dim column(1) As System.Data.DataColumn
        Dim col As System.Data.DataColumn = Table.Columns.Item(keyName)
        If (Not col Is Nothing) Then
            column(0) = col
            Table.PrimaryKey = column
            col.AutoIncrement = True
        End If
    End Sub
#Region "Grid Initialization"
    ''' <summary>
    ''' Appends one row per kinetic class, with a 1-based Index matching its collection position and
    ''' the class Name. dt needs Index and Name columns, and existing rows stay.
    ''' </summary>
    Public Sub InitNameGrid(ByVal IKinCls As KINPROCLib.KinClsColl, ByVal dt As System.Data.DataTable)
        Dim i As Integer
        Dim dRow As System.Data.DataRow
        For i = 1 To IKinCls.Count()
            dRow = dt.NewRow()
            dRow.Item("Index") = i
            dRow.Item("Name") = IKinCls.Item(i).Name
            dt.Rows.Add(dRow)
        Next
    End Sub
    ''' <summary>
    ''' Target is late bound: it needs a Count and a default property indexed from 1, whose items
    ''' become the Name values.
    ''' </summary>
    Public Sub InitLibGrid(ByVal Target As Object, ByVal dt As DataTable)
        Dim i As Integer
        Dim dRow As System.Data.DataRow
        For i = 1 To Target.Count
            dRow = dt.NewRow()
            dRow.Item("Index") = i
            dRow.Item("Name") = Target(i)
            dt.Rows.Add(dRow)
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Validates a name typed into row NumRow: it must be non-empty, at most 27 characters, free of
    ''' a disallowed leading character, pass ValidateVarName, and be unique in the grid. Each
    ''' failure shows its own message box.
    ''' </summary>
    Public Function CheckValidationCol2(ByVal strValue As String, ByVal NumRow As Integer, ByVal grd As Infragistics.Win.UltraWinGrid.UltraGrid) As Boolean

        If strValue = "" Then
            MsgBox("Name has to be specified.", MsgBoxStyle.OkOnly, "Reactions model wizard")
            Return False
        End If

        If Len(strValue) > 27 Then
            MsgBox("Name can not be longer than 27 characters.", MsgBoxStyle.OkOnly, "Reactions model wizard")
            Return False
        End If

        ' A first character that IsNumeric accepts, or an underscore, is rejected. Any other
        ' leading character passes this step.
        If Not IsNumeric(strValue.Substring(0, 1)) Then
            If strValue.Substring(0, 1) = "_" Then
                MsgBox("Name should start with an alphabetic character.", MsgBoxStyle.OkOnly, "Reactions model wizard")
                Return False
            End If
        Else
            MsgBox("Name should start with an alphabetic character.", MsgBoxStyle.OkOnly, "Reactions model wizard")
            Return False
        End If

        If Not ValidateVarName(strValue) Then Return False


        Dim i As Integer
        ' NumRow is 1-based while grid rows are 0-based, so NumRow 3 skips Rows(2), the row being
        ' edited. Other rows compare their displayed Name text case-insensitively.
        For i = 0 To grd.Rows.Count - 1
            If strValue = "" Then
                MsgBox("Name has to be specified.", MsgBoxStyle.OkOnly, "Reactions model wizard")
                Return False
            End If
            If i = NumRow - 1 Then Continue For
            If StrComp(grd.Rows(i).Cells("Name").Text, strValue, vbTextCompare) = 0 Then
                MsgBox("Name: " & strValue & " already exists.", MsgBoxStyle.OkOnly, "Reactions model wizard")
                Return False
            End If
        Next i
        Return True
    End Function

    ''' <summary>
    ''' Accepts any string IsNumeric accepts. The row and grid arguments play no part in the check.
    ''' </summary>
    Public Function CheckValidationCol3(ByVal strValue As String, ByVal NumRow As Integer, ByVal grd As Infragistics.Win.UltraWinGrid.UltraGrid) As Boolean
        If Not IsNumeric(strValue) Then
            MsgBox("Numeric data is required in this field.", MsgBoxStyle.OkOnly, "Reactions model wizard")
            Return False
        End If
        Return True
    End Function


End Module
