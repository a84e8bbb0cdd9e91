''' <summary>
''' The lookup window of HelpShow: Enter or a double-click picks the current row, Esc leaves it.
''' </summary>
Public Class HMHelp
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Enter
                Me.DialogResult = DialogResult.OK : Return True
            Case Keys.Escape
                Me.DialogResult = DialogResult.Cancel : Return True
            Case Else
                Return MyBase.ProcessCmdKey(msg, keyData)
        End Select
    End Function

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex >= 0 Then Me.DialogResult = DialogResult.OK
    End Sub
End Class
