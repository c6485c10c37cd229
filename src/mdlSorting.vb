Module mdlSorting
    ''' <summary>
    ''' The sorter of the sortable lists (mdlExtensions.SortByColumn / InitSort / InitSortWithDates):
    ''' the comparer of OrdinaLista, mdlComune.clsListviewSorter, built without arguments.
    ''' </summary>
    Friend Class ListViewColumnSorter
        Inherits clsListviewSorter
        Public Sub New()
            MyBase.New(0, SortOrder.Ascending)
        End Sub
    End Class
End Module
