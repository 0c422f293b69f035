''' <summary>
''' Shows a DataTable in a grid for editing. The Table setter binds the grid to the caller's own
''' table, so grid edits go into that same object. Both buttons only close the form, and neither one
''' restores the table.
''' </summary>
Public Class frmEditDatatable

    Private mTable As DataTable

    Public Property Table() As DataTable
        Get
            Return Me.mTable
        End Get
        Set(ByVal value As DataTable)
            Me.mTable = value
            dataGrid.DataSource = mTable
        End Set
    End Property


    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.Close()
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        Me.Close()
    End Sub

    Private Sub frmEditDatatable_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' anpassung der Gridgroesse
        For Each g As DataGridViewColumn In dataGrid.Columns
            ' Splits the grid width minus 65 evenly across the columns. For example, a width of
            ' 465 with 4 columns gives (465 - 65) / 4 = 100 each. With no columns the loop body
            ' never runs, so the division is never reached.
            g.Width = CInt((dataGrid.Width - 65) / dataGrid.Columns.Count)
        Next
    End Sub

    Private Sub dataGrid_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dataGrid.DataError
        ' Handling this event shows the exception text in a message box instead of the grid's
        ' default error dialog.
        MessageBox.Show(e.Exception.Message)
    End Sub
End Class
