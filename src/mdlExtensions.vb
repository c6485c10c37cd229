' Extension helpers: one turns a SQLite data adapter into a filled DataTable, and the rest act on
' WinForms ListViews and controls. ResizeColumns sizes columns, SuspendDrawing and ResumeDrawing
' pause and restore repainting through a Win32 message, and three methods install or drive a
' mdlSorting.ListViewColumnSorter. SortByColumn expects any existing ListViewItemSorter to be that
' sorter type. InitSort and InitSortWithDates replace whatever sorter is set, so calling one of
' them first fixes the starting column and order that later SortByColumn calls reuse or toggle.
Imports System.Runtime.InteropServices
Imports SQLDB = System.Data.SQLite
Imports System.Windows.Forms

Friend Module mdlExtensions
    ''' <summary>
    ''' Win32 message number that switches a window's redraw flag on or off through its wParam.
    ''' </summary>
    Private Const WM_SETREDRAW = 11

    <DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=CharSet.Auto)>
    Private Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, <MarshalAs(UnmanagedType.LPWStr)> ByVal lParam As String) As Integer
    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function FillAndDispose(ByRef da As SQLDB.SQLiteDataAdapter) As DataTable
        Dim dt As New DataTable
        da.Fill(dt)
        da.Dispose()
        Return dt
    End Function

    <Runtime.CompilerServices.Extension>
    Public Sub AddListAndDispose(ByRef lista As ListView, righe As List(Of ListViewItem))
        If Not IsNothing(righe) Then
            lista.Items.AddRange(righe.ToArray)
            righe = Nothing
        End If
    End Sub

    <Runtime.CompilerServices.Extension>
    Public Sub ResizeColumns(ByRef lista As ListView)
        If lista.Columns.Count = 0 Then Exit Sub

        ' Each column ends at the wider of its header width and its content width; e.g. a header
        ' measuring 90 with content measuring 40 is resized back to header size, while content
        ' measuring 120 stays at 120.
        For i As Integer = 0 To lista.Columns.Count - 1
            lista.Columns(i).AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
            Dim headerW As Integer = lista.Columns(i).Width

            lista.Columns(i).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
            Dim contentW As Integer = lista.Columns(i).Width

            If headerW > contentW Then lista.Columns(i).AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
        Next
    End Sub

    <Runtime.CompilerServices.Extension>
    Public Sub SuspendDrawing(parent As Control)
        SendMessage(parent.Handle, WM_SETREDRAW, False, 0)
    End Sub

    <Runtime.CompilerServices.Extension>
    Public Sub ResumeDrawing(parent As Control)
        SendMessage(parent.Handle, WM_SETREDRAW, True, 0)
        ' Refresh forces a repaint so that changes made while drawing was suspended become
        ' visible.
        parent.Refresh()
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub SortByColumn(ByRef listview As ListView, Optional column_number As Integer? = Nothing)
        Dim do_invert As Boolean = True
        Dim lvwColumnSorter As mdlSorting.ListViewColumnSorter = listview.ListViewItemSorter
        ' With no sorter yet, one is installed ascending on the given column (or column 0), and
        ' this first call never inverts the order.
        If lvwColumnSorter Is Nothing Then
            lvwColumnSorter = New mdlSorting.ListViewColumnSorter()
            listview.ListViewItemSorter = lvwColumnSorter
            If column_number Is Nothing Then column_number = 0
            lvwColumnSorter.SortColumn = column_number.Value
            lvwColumnSorter.Order = Windows.Forms.SortOrder.Ascending
            do_invert = False
        Else
            If column_number Is Nothing Then
                column_number = lvwColumnSorter.SortColumn
                do_invert = False
            End If
        End If

        ' An index past the last column stops here without sorting, although a sorter created
        ' above stays installed.
        If column_number >= listview.Columns.Count Then Exit Sub

        Try
            ' Example: with the sorter on column 2 ascending, passing 2 gives descending, passing
            ' 2 again gives ascending, and passing 3 switches to column 3 ascending.
            If column_number.Value = lvwColumnSorter.SortColumn Then
                If do_invert Then
                    If lvwColumnSorter.Order = SortOrder.Ascending Then
                        lvwColumnSorter.Order = SortOrder.Descending
                    Else
                        lvwColumnSorter.Order = SortOrder.Ascending
                    End If
                End If
            Else
                lvwColumnSorter.SortColumn = column_number.Value
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
            listview.Sort()
        Catch ex As Exception
            Console.WriteLine(String.Format("Ex Sorting {0}: {1}", listview.Name, ex.Message))
        End Try
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub InitSort(ByRef listview As ListView, Optional column_number As Integer = 0, Optional sorting As SortOrder = SortOrder.Ascending)
        Dim lvwColumnSorter As New mdlSorting.ListViewColumnSorter()
        lvwColumnSorter.Order = sorting
        lvwColumnSorter.SortColumn = column_number
        listview.ListViewItemSorter = lvwColumnSorter
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub InitSortWithDates(ByRef listview As ListView, column_number As Integer, sorting As SortOrder, ParamArray date_columns() As Integer)
        Dim lvwColumnSorter As New mdlSorting.ListViewColumnSorter()
        lvwColumnSorter.Order = sorting
        lvwColumnSorter.SortColumn = column_number
        ' The given column indexes are appended to the sorter's DateTimeColumns list; passing none
        ' leaves that list as the new sorter creates it.
        lvwColumnSorter.DateTimeColumns.AddRange(date_columns)
        listview.ListViewItemSorter = lvwColumnSorter
    End Sub

End Module
