Public Class OpenURL

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Only this exact text blocks closing, so an empty box or any other text still closes the
        ' dialog.
        If TextBox1.Text = "http://www." Then
            MsgBox("Please type in a valid address!", MsgBoxStyle.Information, "Open URL Error")
        Else
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
