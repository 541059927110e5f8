Partial Class Form1

    ''' <summary>
    ''' Mono's DataGridView raises no RowHeaderMouseClick, so there a click on a row header is
    ''' handed on to dtgNFS_RowHeaderMouseClick from the grid's MouseClick.
    ''' </summary>
    Private Sub dtgNFS_MouseClick(sender As Object, e As MouseEventArgs) Handles dtgNFS.MouseClick
        Dim hit = dtgNFS.HitTest(e.X, e.Y)
        If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso hit.Type = DataGridViewHitTestType.RowHeader Then
            dtgNFS_RowHeaderMouseClick(sender, New DataGridViewCellMouseEventArgs(hit.ColumnIndex, hit.RowIndex, e.X, e.Y, e))
        End If
    End Sub

End Class
