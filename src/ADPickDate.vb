''' <summary>The date dialog: OK sets sPickDate to the chosen date and SelectPickDate to True.</summary>
Public Class ADPickDate
    Inherits Form

    Friend WithEvents dtPick As New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Location = New Point(12, 12)}
    Friend WithEvents cmdOK As New Button With {.Text = "&OK", .Location = New Point(12, 44)}
    ''' <summary>
    ''' The Cancel button's DialogResult closes the dialog without touching sPickDate or
    ''' SelectPickDate, so both keep whatever they held before.
    ''' </summary>
    Friend WithEvents cmdCancel As New Button With {.Text = "&Cancel", .Location = New Point(96, 44), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "Pick Date"
        ClientSize = New Size(190, 80)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        Controls.AddRange({dtPick, cmdOK, cmdCancel})
        AcceptButton = cmdOK
        CancelButton = cmdCancel
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        ' Taking .Date drops the time of day, so the stored value is midnight of the picked day.
        sPickDate = dtPick.Value.Date
        SelectPickDate = True
        ' Setting DialogResult closes the form when it was shown with ShowDialog.
        DialogResult = DialogResult.OK
    End Sub
End Class
