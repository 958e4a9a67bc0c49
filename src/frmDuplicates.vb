''' <summary>
''' Shows the rows that share one timestamp and lets the user pick the one to keep. Selective_Delete
''' sets MyView before each ShowDialog on the same instance and reads MYID afterwards.
''' </summary>
Public Class frmDuplicates
    Public MyView As DataView
    Public MYID As Integer

    Private Sub frmDuplicates_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Visible Then dgvDuplicates.DataSource = MyView
    End Sub

    ''' <summary>
    ''' However the dialog is closed, the row kept is the selected one: the first unless the user
    ''' picked another.
    ''' </summary>
    Private Sub frmDuplicates_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MYID = dgvDuplicates.CurrentRow.Cells("ID").Value
    End Sub
End Class
