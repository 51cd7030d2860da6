''' <summary>
''' A text column for numbers: its editing box takes digits, a minus sign and, where AllowDecimal
''' is set, a decimal point, and ignores other keys.
''' </summary>
Public Class DataGridViewNumericTextBoxColumn
    Inherits DataGridViewTextBoxColumn

    Public Property AllowDecimal As Boolean

    Public Sub New()
        CellTemplate = New DataGridViewNumericTextBoxCell
    End Sub
End Class

Public Class DataGridViewNumericTextBoxCell
    Inherits DataGridViewTextBoxCell

    Public Overrides ReadOnly Property EditType As Type
        Get
            Return GetType(DataGridViewNumericTextBoxEditingControl)
        End Get
    End Property
End Class

Public Class DataGridViewNumericTextBoxEditingControl
    Inherits DataGridViewTextBoxEditingControl

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        Dim column As DataGridViewNumericTextBoxColumn = TryCast(EditingControlDataGridView?.CurrentCell?.OwningColumn, DataGridViewNumericTextBoxColumn)
        Dim allowDecimal As Boolean = column IsNot Nothing AndAlso column.AllowDecimal
        If Not (Char.IsControl(e.KeyChar) Or Char.IsDigit(e.KeyChar) Or e.KeyChar = "-"c Or (e.KeyChar = "."c And allowDecimal)) Then
            e.Handled = True
        End If
        MyBase.OnKeyPress(e)
    End Sub
End Class
