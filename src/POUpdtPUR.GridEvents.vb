' Handles the grid's click, edit-end, F2 and row-delete events, passing grid state to
' Datagridupdate1, ShowStock and RefrTotal. Every handler except row deletion does nothing unless
' AddMode is at least 1. Datagridupdate1 gets different arguments per event: cell click passes the
' row with False/False, edit end passes the row with False/True, and F2 passes row 0 with
' True/True.
Imports System
Imports MySql.Data.MySqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Math
Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

    Private Sub DataGridView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.Click

        ' A failing line, such as one reached with no current row, is skipped, so ShowStock still
        ' runs.
        On Error Resume Next
        If AddMode >= 1 Then
            locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
            itemcode.text = DataGridView1.CurrentRow.Cells("itemcode").Value
            itemdesc.text = DataGridView1.CurrentRow.Cells("itemdesc").Value

            ShowStock()

        End If

        On Error GoTo 0
    End Sub
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        ' Cancelling stops the grid from handling a bad cell value any further, so no exception
        ' reaches the user.
        e.Cancel = True

    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If AddMode >= 1 Then
            Datagridupdate1(e.RowIndex, False, False)
        End If
    End Sub

    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        If AddMode >= 1 Then
            Datagridupdate1(e.RowIndex, False, True)
        End If
    End Sub

    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        If AddMode >= 1 Then
            Select Case e.KeyCode

                Case Keys.F2
                    Datagridupdate1(0, True, True)

            End Select
        End If
    End Sub

    Private Sub DataGridView1_UserDeletedRow(ByVal sender As Object, ByVal e As DataGridViewRowEventArgs) Handles DataGridView1.UserDeletedRow

        ' This runs whatever AddMode is, so totals are recomputed after every user deletion.
        RefrTotal()


    End Sub


End Class
