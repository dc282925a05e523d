''' <summary>
''' A dialog that checks a server's name and address before closing with OK, while Cancel closes it
''' with no checks. Focus handlers pre-select each field's contents so typing replaces them. The
''' address passes if it contains a colon, and it gets a trailing slash unless it already ends in
''' one.
''' </summary>
Public Class AddEditServer

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If NameTB.Text = "" Then
            MsgBox("Please enter a name with which to identify this server", MsgBoxStyle.Exclamation, "Error")
            NameTB.Select()
        ElseIf AddressTB.Text.Contains(":") = False Then
            MsgBox("Please enter a valid URL for the server.", MsgBoxStyle.Exclamation, "Error")
            AddressTB.Select()
        Else
            If (AddressTB.Text.Last = "/") = False And (AddressTB.Text.Last = "\") = False Then
                AddressTB.Text += "/"
            End If
            ' Setting DialogResult before Close is what tells a ShowDialog caller that the fields
            ' passed validation.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub PauseNUD_GotFocus(sender As Object, e As System.EventArgs) Handles PauseNUD.GotFocus
        PauseNUD.Select(0, PauseNUD.ToString.Length - 1)
    End Sub
    Private Sub EveryNUD_GotFocus(sender As Object, e As System.EventArgs) Handles EveryNUD.GotFocus
        EveryNUD.Select(0, EveryNUD.ToString.Length - 1)
    End Sub
    Private Sub NameTB_GotFocus(sender As Object, e As System.EventArgs) Handles NameTB.GotFocus
        NameTB.SelectAll()
    End Sub
    Private Sub AddressTB_GotFocus(sender As Object, e As System.EventArgs) Handles AddressTB.GotFocus
        AddressTB.SelectAll()
    End Sub
End Class
