' Collects a name for a new reaction structure, checks it, and adds an "ARTRxnCfg" structure to
' the flowsheet's "Reactions" structure container, creating that container if none exists, then
' opens the structure's Configure form view. The caller must set ACMSim before showing the form,
' because Load hands it to WizardUtil and the OK handler reaches the flowsheet through it. OK is
' enabled only while the text box holds text, and Return in the box runs the same OK handler.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms

Friend Class frmCreateRxnStruct
    Inherits System.Windows.Forms.Form
    Public ACMSim As AspenCustomModelerLibrary.AspenModelerSimulation
    ''' <summary>
    ''' Refilled from the text box on every OK click and read only inside that handler.
    ''' </summary>
    Dim sRxnStructName As String
    Private Sub frmCreateRxnStruct_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' OK stays disabled until TextChanged sees text.
        cmdOK.Enabled = False

        WizardUtil.SetACMSimulation(ACMSim)

    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        Dim oStruct As Object
        Dim item As Object
        Dim bStructCon As Boolean
        Dim bGlobStruct As Boolean
        Dim bSuccess As Boolean
        Dim lCharPos As Short


        bStructCon = False
        bGlobStruct = False
        bSuccess = False
        sRxnStructName = txtname.Text


        Dim sAllowedChars, sFirstChars, strChar As String
        sAllowedChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_"
        sFirstChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        Dim i, j As Short
        ' An empty name does nothing and leaves the form open, because bSuccess stays False.
        If sRxnStructName <> "" Then
            j = Len(sRxnStructName)
            ' Every character must be a letter, digit or underscore, compared after UCase, so case
            ' never matters. For example, "Rxn_1" passes, while "Rxn-1" stops at the hyphen,
            ' clears the box and keeps the form open.
            For i = 1 To j
                strChar = Mid(sRxnStructName, i, 1)
                lCharPos = InStr(1, sAllowedChars, UCase(strChar), CompareMethod.Text)
                If lCharPos = 0 Then
                    MsgBox("Specified name is not valid", MsgBoxStyle.Exclamation, "Create Reaction Structure")
                    txtname.Text = ""
                    Exit Sub
                End If
            Next i
            strChar = Mid(sRxnStructName, 1, 1)

            ' The first-character rule is checked only after every character passed, so "1Rxn"
            ' clears the character loop but is rejected here.
            lCharPos = InStr(1, sFirstChars, UCase(strChar), CompareMethod.Text)
            If lCharPos = 0 Then
                MsgBox("Name should start with an alphabetical character.", MsgBoxStyle.Exclamation, "Create Reaction Structure")
                txtname.Text = ""
                Exit Sub
            End If

            ' Only a container named "Reactions" in any case is searched. A structure there with
            ' the same name in any case is rejected; otherwise the structure is added,
            ' "Reactions.<name>.Configure" is launched and the loop ends.
            For	Each item In ACMSim.Flowsheet.StructureContainers
                If StrComp(CStr(item.Name), "Reactions", CompareMethod.Text) = 0 Then
                    bStructCon = True
                    For	Each oStruct In item.structures
                        If StrComp(CStr(oStruct.Name), sRxnStructName, CompareMethod.Text) = 0 Then
                            bGlobStruct = True
                            Exit For
                        End If
                    Next oStruct

                    If bGlobStruct = False Then
                        item.AddStructure("ARTRxnCfg", sRxnStructName)
                        Dim cLaunchThisView As String
                        cLaunchThisView = "Reactions." & sRxnStructName & ".Configure"

                        ACMSim.Application.ActiveDocument.LaunchFormView(cLaunchThisView)


                        bSuccess = True
                        Exit For
                    Else
                        MsgBox("Reaction global structure with name " & sRxnStructName & " already exists.", MsgBoxStyle.Exclamation, "Create Reaction Structure")
                        txtname.Text = ""
                        Exit Sub
                    End If
                End If
            Next item


            ' No "Reactions" container was found, so one is created, reached through
            ' Flowsheet.Reactions and given the new structure the same way as above.
            If Not bStructCon Then
                bSuccess = True
                ACMSim.Flowsheet.AddStructureContainer("Reactions")
                item = ACMSim.Flowsheet.Reactions


                item.AddStructure("ARTRxnCfg", sRxnStructName)
                Dim cLaunchThisView As String
                cLaunchThisView = "Reactions." & sRxnStructName & ".Configure"
                ACMSim.Application.ActiveDocument.LaunchFormView(cLaunchThisView)


            End If
        End If

        item = Nothing

        ' The form closes only after a structure was added; each rejection leaves it open with the
        ' box cleared for another try.
        If bSuccess Then
            Me.Close()
        End If
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub


    Private Sub txtname_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtname.TextChanged
        If txtname.Text <> "" Then
            cmdOK.Enabled = True
        Else
            cmdOK.Enabled = False
        End If
    End Sub

    Private Sub TxtName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtname.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode


        ' Mono raises no HelpRequested for F1, so the key asks for help here; suppressing the key
        ' keeps Windows from asking a second time.
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            eventArgs.SuppressKeyPress = True
            OnHelpRequested(New HelpEventArgs(MousePosition))
        End If

        ' Return acts as OK only when there is text, matching when the OK button is enabled.
        If KeyCode = System.Windows.Forms.Keys.Return Then
            If txtname.Text <> "" Then
                cmdOK_Click(cmdOK, New System.EventArgs())
            End If

        End If
    End Sub

    ''' <summary>
    ''' Runs for HelpRequested whether Windows raises it or the F1 branch above does, and shows this
    ''' dialog's help topic.
    ''' </summary>
    Private Sub HH_F1Overall(ByVal sender As System.Object, ByVal e As System.Windows.Forms.HelpEventArgs) _
Handles MyBase.HelpRequested
        Call WizardUtil.ShowHtmlHelp(HH_Dialog.HH_FrmCreateRxnStruct)
    End Sub
End Class
