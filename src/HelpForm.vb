''' <summary>
''' The lookup window that HelpShow opens: it lists the rows, narrows them to those holding the
''' typed text, and gives back the picked row's code.
''' </summary>
Friend Class HelpForm
    Inherits Form

    Friend WithEvents txtFind As New TextBox With {.Dock = DockStyle.Top}
    Friend WithEvents grdList As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
        .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
    Friend WithEvents cmdOK As New Button With {.Text = "&OK"}
    Friend WithEvents cmdCancel As New Button With {.Text = "&Cancel", .DialogResult = DialogResult.Cancel}
    ''' <summary>
    ''' SelectedCode stays "" unless OK is pressed while a row is current.
    ''' </summary>
    Friend SelectedCode As String = ""
    Private ReadOnly mList As DataTable
    Private ReadOnly mCodeColumn As String
    Private ReadOnly mStartAt As String

    Public Sub New(ByVal list As DataTable, ByVal codeColumn As String, ByVal startAt As String)
        ' The start code is trimmed, and an empty result means no starting row is chosen.
        mList = list : mCodeColumn = codeColumn : mStartAt = Trim(startAt)
        Text = "Lookup"
        Size = New Size(560, 420)
        StartPosition = FormStartPosition.CenterParent
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 34}
        buttons.Controls.AddRange({cmdCancel, cmdOK})
        ' The grid is added first so its Fill docking takes only the space left by the text box at
        ' the top and the buttons at the bottom.
        Controls.AddRange({grdList, txtFind, buttons})
        AcceptButton = cmdOK
        CancelButton = cmdCancel
        ' The grid is bound to DefaultView, so the RowFilter set in txtFind_TextChanged narrows
        ' the grid directly.
        grdList.DataSource = mList.DefaultView
    End Sub

    Private Sub HelpForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ActiveControl = txtFind
        ' The list starts at the first code at or after the one already typed.
        If mStartAt = "" Then Exit Sub
        For i As Integer = 0 To grdList.Rows.Count - 1
            ' The comparison is ordinal and ignores case. With codes A10, B20 and C30 and a start
            ' of "b", B20 becomes current; if no code qualifies, the current cell is left
            ' unchanged.
            If String.Compare(Convert.ToString(grdList.Rows(i).Cells(mCodeColumn).Value), mStartAt, StringComparison.OrdinalIgnoreCase) >= 0 Then
                grdList.CurrentCell = grdList.Rows(i).Cells(mCodeColumn)
                Exit For
            End If
        Next
    End Sub

    Private Sub txtFind_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtFind.TextChanged
        Dim find As String = ""
        For Each ch As Char In txtFind.Text
            ' The characters [ ] * and % are special in a LIKE filter, so each is wrapped in
            ' brackets to be matched literally: "50%" becomes "50[%]".
            If "[]*%".IndexOf(ch) >= 0 Then
                find &= "[" & ch & "]"
            ElseIf ch = "'"c Then
                find &= "''"
            Else
                find &= ch
            End If
        Next
        Dim filter As New List(Of String)
        For Each col As DataColumn In mList.Columns
            ' Each column is converted to text, so numbers can match as well, and a row is kept
            ' when any of its columns contains the typed text.
            filter.Add("Convert([" & col.ColumnName & "], 'System.String') like '%" & find & "%'")
        Next
        mList.DefaultView.RowFilter = String.Join(" or ", filter)
    End Sub

    Private Sub grdList_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grdList.CellDoubleClick
        ' Double-click and Enter both go through cmdOK, so the choice of row is made in one place.
        cmdOK.PerformClick()
    End Sub

    Private Sub grdList_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles grdList.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Marking the key handled keeps the grid from moving to the next row, so the row under
            ' the cursor is the one picked.
            e.Handled = True
            cmdOK.PerformClick()
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        ' With no current row, for example when the filter leaves nothing, OK does nothing and the
        ' dialog stays open.
        If grdList.CurrentRow Is Nothing Then Exit Sub
        SelectedCode = Convert.ToString(grdList.CurrentRow.Cells(mCodeColumn).Value)
        DialogResult = DialogResult.OK
    End Sub
End Class
