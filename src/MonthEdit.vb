''' <summary>
''' Shows a period data table in a grid sized for one row and replaces the grid's arrow-key
''' navigation. KeyDown swallows arrow keys so the grid doesn't move by itself, and KeyUp moves the
''' current cell along row 0. Left and right are limited to columns 2 to 7, up and down do nothing,
''' and redraw is suspended while the cell changes.
''' </summary>
Public Class MonthEdit
    Public tblEdit As New DataSet2.MTUBPeriodDataDataTable
    Private Sub MonthEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Dir returns the name only when the file exists, so help is attached only if it is there.
        If Dir(HELPFILE) = HELPFILE Then
            HelpProvider1.HelpNamespace = HELPFILE
        End If
        ' Binding the table fires DataSourceChanged, which resizes the grid.
        MyDataGridView1.DataSource = tblEdit
    End Sub
    Private Sub MyDataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles MyDataGridView1.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then
            e.Handled = True
        End If
    End Sub
    Private Sub MyDataGridView1_KeyUp(sender As Object, e As KeyEventArgs) Handles MyDataGridView1.KeyUp
        Dim notHandled As Boolean
        Dim col As Integer = MyDataGridView1.CurrentCell.ColumnIndex
        Utilities.SuspendDrawing(MyDataGridView1)
        Select Case e.KeyCode
            Case Keys.Down
            Case Keys.Up
            Case Keys.Left
                ' Left stops at column 2: from column 3 it moves to 2, and from 2 it stays put.
                If col > 2 Then
                    MyDataGridView1.CurrentCell = MyDataGridView1(col - 1, 0)
                End If
            Case Keys.Right
                If col < 7 Then
                    MyDataGridView1.CurrentCell = MyDataGridView1(col + 1, 0)
                End If
            Case Else
                ' signal key event was not handled
                notHandled = True
        End Select
        If Not notHandled Then
            ' prevent key event from being fired twice
            e.SuppressKeyPress = True
        End If
        ' Keeps row 0 scrolled into view after each key.
        MyDataGridView1.FirstDisplayedScrollingRowIndex = 0
        Utilities.ResumeDrawing(MyDataGridView1)
    End Sub

    Private Sub MyDataGridView1_DataSourceChanged(sender As Object, e As EventArgs) Handles MyDataGridView1.DataSourceChanged
        ' Header height plus one template row leaves room for exactly one data row.
        MyDataGridView1.Height = MyDataGridView1.ColumnHeadersHeight + MyDataGridView1.RowTemplate.Height
    End Sub
End Class
