' Pressing Delete on a grid data row removes that row, renumbers column 0 from 1, and recomputes
' TxtTotal as the sum of column 8 over every row below the header row.
Partial Public Class DieselOilExpenses
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        With Msf
            Select Case e.KeyCode
                Case Keys.Delete
                    If .Row < 1 OrElse .Row >= .Rows.Count Then Exit Sub
                    .Rows.Remove(.Row)
                    For j As Integer = 1 To .Rows.Count - 1
                        .Item(j, 0) = j
                    Next j
                    Call Calc()
                Case Else
                    Exit Sub
            End Select
        End With
    End Sub

    Private Sub Calc()
        TxtTotal.Text = ""
        With Msf
            For i As Integer = 1 To .Rows.Count - 1
                ' Val reads the leading number in each cell, so a blank cell adds 0; appending an
                ' empty string first turns a Nothing cell into a string.
                TxtTotal.Text = Val(TxtTotal.Text) + Val(.Item(i, 8) & "")
            Next i
        End With
    End Sub

End Class
