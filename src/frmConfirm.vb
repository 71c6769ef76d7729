''' <summary>
''' Shown after Finish: the module name, each template GenerateTemplate wrote, and each one that
''' failed with the text that was not written, so the user can add it by hand.
''' </summary>
Friend Class frmConfirm

    Public Sub SetObj(ByVal Name As String, ByVal TemplateSucceed As Collection, ByVal TemplateFail As Collection, ByVal TemplateFailText As Collection)
        Dim i As Short
        Dim s As String

        lblModule.Text = "Reactions model: " & Name

        s = "Templates generated:" & vbCrLf
        For i = 1 To TemplateSucceed.Count
            s = s & "   " & TemplateSucceed.Item(i) & vbCrLf
        Next i
        ' The failed lists are filled in step, so item i of the texts belongs to failed template i.
        If TemplateFail.Count > 0 Then
            s = s & vbCrLf & "Templates not generated (add this text by hand):" & vbCrLf
            For i = 1 To TemplateFail.Count
                s = s & "   " & TemplateFail.Item(i) & vbCrLf & TemplateFailText.Item(i) & vbCrLf
            Next i
        End If
        TxtList.Text = s
    End Sub

    Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click
        Me.Close()
    End Sub
End Class
