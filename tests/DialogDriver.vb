Imports System.Reflection

''' <summary>
''' Drives modal dialogs from a timer as a user would: each tick first answers an open message box
''' (keeping its text), otherwise runs the next step of the script. Past the deadline every open form
''' is closed, so a stuck dialog ends the test instead of hanging it.
''' </summary>
Friend Class DialogDriver
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly Steps As New Queue(Of Action)
    Private ReadOnly Deadline As Date = Now.AddSeconds(60)
    Private Ticker As Timer
    Private Stopped As Boolean

    Public Sub New(ParamArray Script As Action())
        For Each ScriptStep As Action In Script
            Steps.Enqueue(ScriptStep)
        Next
        Arm()
    End Sub

    ' Mono runs no tick of a timer while its own tick is running, so each tick arms a new timer
    ' before it acts: a step that opens a modal dialog still gets ticks inside it.
    Private Sub Arm()
        Ticker = New Timer With {.Interval = 40}
        AddHandler Ticker.Tick, AddressOf Ticker_Tick
        Ticker.Start()
    End Sub

    Public Shared Function Find(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().LastOrDefault()
    End Function

    ''' <summary>Types a value into a grid cell the way a user edits it.</summary>
    Public Shared Sub TypeInto(ByVal Grid As DataGridView, ByVal Row As Integer, ByVal Column As String, ByVal Text As String)
        Grid.CurrentCell = Grid.Rows(Row).Cells(Column)
        Grid.BeginEdit(True)
        If TypeOf Grid.EditingControl Is ComboBox Then
            DirectCast(Grid.EditingControl, ComboBox).SelectedItem = Text
        Else
            Grid.EditingControl.Text = Text
        End If
        Grid.EndEdit()
    End Sub

    ''' <summary>Raises a key press on a control as Windows Forms does for a key typed into it.</summary>
    Public Shared Sub Press(ByVal Target As Control, ByVal Key As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {New KeyEventArgs(Key)})
    End Sub

    ''' <summary>Whether a control takes a character typed into it.</summary>
    Public Shared Function Takes(ByVal Target As Control, ByVal Typed As Char) As Boolean
        Dim e As New KeyPressEventArgs(Typed)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {e})
        Return Not e.Handled
    End Function

    ''' <summary>What the stand-in simulation prints while Action runs.</summary>
    Public Shared Function Printed(ByVal Action As Action) As String
        Dim Before As TextWriter = Console.Out
        Dim Capture As New StringWriter
        Console.SetOut(Capture)
        Try
            Action()
        Finally
            Console.SetOut(Before)
        End Try
        Return Capture.ToString()
    End Function

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs)
        DirectCast(sender, Timer).Stop()
        If Stopped Then Return
        Arm()
        Dim Open As Form() = Application.OpenForms.Cast(Of Form)().ToArray()
        Dim Box As Form = Open.FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible)
        If Now > Deadline Then
            Messages.Add("timed out")
            For Each OpenForm As Form In Open
                OpenForm.Close()
            Next
        ElseIf Box IsNot Nothing Then
            Messages.Add(CStr(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box)))
            Box.DialogResult = DialogResult.OK
        ElseIf Steps.Count > 0 Then
            Steps.Dequeue()()
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Stopped = True
        Ticker.Stop()
    End Sub
End Class
