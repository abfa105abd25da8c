Imports System.Windows.Forms
Imports Pioneer_Web_1._2
Imports Xunit

Public Class OpenURLTests

    ''' <summary>
    ''' Shows a new dialog modelessly, so button clicks return instead of blocking, then sets the
    ''' text of the first control named TextBox1 found anywhere in its control tree; indexing 0
    ''' throws if no such control exists.
    ''' </summary>
    Private Shared Function Shown(address As String) As OpenURL
        Dim dialog As New OpenURL()
        dialog.Show()
        dialog.Controls.Find("TextBox1", True)(0).Text = address
        Return dialog
    End Function

    ''' <summary>
    ''' PerformClick raises the found button's Click handlers synchronously; the DirectCast throws
    ''' if that control is not a Button.
    ''' </summary>
    Private Shared Sub Click(dialog As OpenURL, name As String)
        DirectCast(dialog.Controls.Find(name, True)(0), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub BrowseWithTypedAddressClosesTheDialog()
        Dim dialog = Shown("http://www.example.org")
        Click(dialog, "OK_Button")
        Assert.True(dialog.IsDisposed)
    End Sub

    <Fact>
    Public Sub BrowseWithThePlaceholderShowsTheNoticeAndStaysOpen()
        Dim dialog = Shown("http://www.")
        Dim notice As String = Nothing
        ' The error notice is expected to block inside the click, so this WinForms timer ticks on
        ' that modal message loop every 200 ms, finds the form titled "Open URL Error", stops
        ' itself, records the title and closes the notice so the click can return.
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each form As Form In Application.OpenForms
                                       If form.Text = "Open URL Error" Then
                                           timer.Stop()
                                           notice = form.Text
                                           form.Close()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Click(dialog, "OK_Button")
        Assert.Equal("Open URL Error", notice)
        ' The placeholder address must leave the dialog open with its text unchanged.
        Assert.True(dialog.Visible)
        Assert.Equal("http://www.", dialog.Controls.Find("TextBox1", True)(0).Text)
        dialog.Close()
    End Sub

    <Fact>
    Public Sub CancelClosesTheDialogWithCancel()
        Dim dialog = Shown("http://www.example.org")
        Click(dialog, "Cancel_Button")
        ' DialogResult is still readable after the click has disposed the form.
        Assert.Equal(DialogResult.Cancel, dialog.DialogResult)
        Assert.True(dialog.IsDisposed)
    End Sub

End Class
