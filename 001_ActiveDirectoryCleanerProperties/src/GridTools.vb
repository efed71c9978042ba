''' <summary>
''' Helpers for the result grid.
''' </summary>
Friend NotInheritable Class GridTools

    ''' <summary>
    ''' Fits every column of the grid to its contents.
    ''' </summary>
    Public Shared Sub Fix(ByVal grid As DataGridView)
        grid.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
    End Sub

End Class
