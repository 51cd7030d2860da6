''' <summary>
''' A text column for numbers: its editing box takes digits, a minus sign and, where AllowDecimal
''' is set, a decimal point, and ignores other keys.
''' </summary>
Public Class DataGridViewNumericTextBoxColumn
    Inherits DataGridViewTextBoxColumn

    Public Property AllowDecimal As Boolean

    Public Sub New()
        ' Every cell in this column is created from this template, so each one gets the key filter
        ' below.
        CellTemplate = New DataGridViewNumericTextBoxCell
    End Sub
End Class

Public Class DataGridViewNumericTextBoxCell
    Inherits DataGridViewTextBoxCell

    Private mEditor As Control

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        mEditor = DataGridView.EditingControl
        ' The grid reuses one editing box, so the handler is added each time editing starts and
        ' removed in DetachEditingControl; without that removal every key would run the filter
        ' several times.
        AddHandler mEditor.KeyPress, AddressOf Editor_KeyPress
    End Sub

    Public Overrides Sub DetachEditingControl()
        If mEditor IsNot Nothing Then RemoveHandler mEditor.KeyPress, AddressOf Editor_KeyPress
        mEditor = Nothing
        MyBase.DetachEditingControl()
    End Sub

    Private Sub Editor_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' AllowDecimal is read on each key press, so a change takes effect on the next key.
        Dim allowDecimal As Boolean = DirectCast(OwningColumn, DataGridViewNumericTextBoxColumn).AllowDecimal
        ' The check looks at one key at a time. Control keys such as Backspace always pass, and it
        ' does not limit how many minus signs or points appear, or where they appear.
        If Not (Char.IsControl(e.KeyChar) Or Char.IsDigit(e.KeyChar) Or e.KeyChar = "-"c Or (e.KeyChar = "."c And allowDecimal)) Then
            e.Handled = True
        End If
    End Sub
End Class
