' Shared wizard helpers: Win32 declarations for writing INI entries and calling WinHelp, lookups
' of numbered string resources, and code that fills control captions from those resources.
' GetResString joins resources named str plus a number, following a trailing underscore onto the
' next number. The LoadResStrings overloads walk a form's group boxes and panels and apply
' GetResString to labels and buttons whose Tag holds such a number. ReplaceTopicTokens substitutes
' topic placeholders in text, and AddToAddInCommandBar adds a captioned, bitmap-faced button to a
' host's Add-Ins command bar.
Imports System.Runtime.InteropServices
Module modWizard
    Public Const WIZARD_NAME As String = "WizardTemplate"
    ' Constants required for ShowHelp
    Public Const HELP_QUIT As Integer = 2
    Public Const HELP_CONTENTS As Integer = 3
    Public Const HELP_CONTEXT As Integer = 1
    ''' <summary>
    ''' HELP_CONTENTS and HELP_INDEX share the value 3, so both request the same WinHelp command.
    ''' </summary>
    Public Const HELP_INDEX As Integer = 3

    Public Const APP_CATEGORY = "Wizards"
    Public Const CONFIRM_KEY = "ConfirmScreen"
    Public Const DONTSHOW_CONFIRM = "DontShow"

    ' Win32.api function calls needed for Confirmation Screen option
    Public Declare Function WritePrivateProfileString Lib "Kernel32" Alias "WritePrivateProfileStringA" (ByVal AppName As String, ByVal KeyName As String, ByVal keydefault As String, ByVal FileName As String) As Integer
    ''' <summary>
    ''' WinHelpA takes a window handle, a help file path, a command such as the HELP_ constants
    ''' above, and data specific to that command.
    ''' </summary>
    Public Declare Function WinHelp Lib "user32" Alias "WinHelpA" (ByVal hwnd As Integer, ByVal lpHelpFile As String, ByVal wCommand As Integer, ByVal dwData As Integer) As Integer

    Public Sub AddToINI()
    End Sub

    ''' <summary>
    ''' Starting at resource str&lt;nRes&gt;, concatenates consecutive numbered strings. If str100
    ''' is "Hello _" and str101 is "world", the result is "Hello world".
    ''' </summary>
    Public Function GetResString(ByVal nRes As Short) As String
        Dim sBuffer As String
        Dim sKey As String
        Do
            sBuffer = My.Resources.ResourceManager.GetString("str" & CStr(nRes))
            ' A trailing underscore marks continuation and is dropped. A missing resource returns
            ' Nothing, which has no trailing underscore, so the loop stops.
            If Right(sBuffer, 1) = "_" Then
                sKey = sKey & Left(sBuffer, Len(sBuffer) - 1)
            Else
                sKey = sKey & sBuffer
            End If
            nRes = nRes + 1
        Loop While Right(sBuffer, 1) = "_"
        GetResString = sKey
    End Function

    ''' <summary>
    ''' Returns the text before the first sSep; appending sSep guarantees a match. GetField("a,b",
    ''' ",") finds position 2 and returns a, while a buffer without a separator is returned whole.
    ''' </summary>
    Public Function GetField(ByVal sBuffer As String, ByVal sSep As String) As String
        Dim iNextpos As Short
        iNextpos = InStr(sBuffer & sSep, sSep)
        GetField = Left(sBuffer, iNextpos - 1)
        sBuffer = Mid(sBuffer, iNextpos + Len(sSep))
    End Function

    Public Sub LoadResStrings(ByVal frm As Form)
        On Error Resume Next
        If IsNumeric(frm.Tag) Then
            ' The form caption takes a single resource string, without GetResString's underscore
            ' continuation.
            frm.Text = My.Resources.ResourceManager.GetString("str" & CStr(CShort(frm.Tag)))
        End If
        Dim ctl As Control
        ' Only group boxes and panels sitting directly on the form are passed on. Labels and
        ' buttons placed directly on the form are not visited here.
        For Each ctl In frm.Controls
            If TypeOf ctl Is System.Windows.Forms.GroupBox Or TypeOf ctl Is System.Windows.Forms.Panel Then
                ' ctl is typed Control, so this call binds to the private overload rather than
                ' back to the Form one.
                LoadResStrings(ctl)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets the Text of labels and buttons with a numeric Tag from GetResString, then recurses into
    ''' nested group boxes and panels.
    ''' </summary>
    Private Sub LoadResStrings(ByVal parent As System.Windows.Forms.Control)
        Dim ctl As Control
        For Each ctl In parent.Controls
            If TypeOf ctl Is Label Then
                If IsNumeric(ctl.Tag) Then
                    ' A pending error in Err makes this control keep its text and clears the
                    ' error. This overload has no handler, so errors raised here reach the Form
                    ' overload's On Error Resume Next.
                    If Err.Number = 0 Then ctl.Text = GetResString(CShort(ctl.Tag)) Else Err.Clear()
                End If
            End If
            If TypeOf ctl Is Button Then
                If IsNumeric(ctl.Tag) Then
                    If Err.Number = 0 Then ctl.Text = GetResString(CShort(ctl.Tag)) Else Err.Clear()
                End If
            End If
            If TypeOf ctl Is NumericUpDown Then
            End If

            If TypeOf ctl Is System.Windows.Forms.GroupBox Or TypeOf ctl Is System.Windows.Forms.Panel Then
                LoadResStrings(ctl)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Replaces every &lt;TOPIC_TEXT&gt; with sReplacement and, when sReplacement2 is non-empty,
    ''' every &lt;TOPIC_TEXT2&gt; with sReplacement2.
    ''' </summary>
    Public Function ReplaceTopicTokens(ByVal sString As String, ByVal sReplacement As String, _
ByVal sReplacement2 As String) As String
        Dim sBuffer As String
        Dim loc As Short
        Dim count As Short

        On Error Resume Next
        ' Process any calls to replace TOPIC_TEXT
        sBuffer = sString
        count = 0
        ' Each substitution restarts the scan at the start, so a replacement text containing the
        ' token itself would be matched again.
        Do
            loc = InStr(sBuffer, "<TOPIC_TEXT>")
            If loc Then
                sBuffer = Left(sBuffer, loc - 1) & sReplacement & Mid(sBuffer, loc + Len("<TOPIC_TEXT>"))
            End If
        Loop Until loc = 0

        ' Process any calls to replace the second (optional) TOPIC_TEXT
        If Len(sReplacement2) > 0 Then
            ' With an empty sReplacement2, <TOPIC_TEXT2> tokens stay in the returned text.
            Do
                loc = InStr(sBuffer, "<TOPIC_TEXT2>")
                If loc Then
                    sBuffer = Left(sBuffer, loc - 1) & sReplacement2 & Mid(sBuffer, loc + Len("<TOPIC_TEXT2>"))
                End If
            Loop Until loc = 0
        End If
        ReplaceTopicTokens = sBuffer
    End Function

    ''' <summary>
    ''' VBInst is late bound and must expose CommandBars. The new button is returned, or Nothing
    ''' when the bar is missing or any step fails.
    ''' </summary>
    Public Function AddToAddInCommandBar(ByVal VBInst As Object, ByVal sCaption As String, _
                                         ByVal oBitmap As System.Drawing.Image) As Object
        Dim Bar As Object
        Dim Button As Object
        Dim ControlPos As Short

        ' This routine adds one Command Bar Button to the Add-Ins command bar.
        On Error GoTo AddCommandBarButtonExit

        Bar = VBInst.CommandBars("Add-Ins")
        If Bar Is Nothing Then
            Exit Function
        End If
        Button = Bar.Controls.Add(1) ' 1 = msoControlButton

        ' The new button sits at index Count, so Count - 1 was the last control before it. It
        ' begins a group when that control begins one and its predecessor does not. ControlPos > 1
        ' keeps ControlPos - 1 a valid index.
        ControlPos = Bar.Controls.Count - 1
        If ControlPos > 1 AndAlso Bar.Controls(ControlPos).BeginGroup AndAlso Not Bar.Controls(ControlPos - 1).BeginGroup Then
            Button.BeginGroup = True
        End If

        ' Add the Caption and the OnAction macro to call
        Button.Caption = sCaption
        Button.OnAction = "hello"

        ' To get a bitmap to the commandbar we use the clipboard.
        My.Computer.Clipboard.SetImage(oBitmap)
        ' PasteFace reads the image from the clipboard, so whatever the clipboard held before is
        ' replaced.
        Button.PasteFace()

        Return Button

' Any error jumps here, and the function returns Nothing.
AddCommandBarButtonExit:
        Exit Function
    End Function

End Module
