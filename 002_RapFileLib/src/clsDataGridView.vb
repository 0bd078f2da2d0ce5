' Shows a six-column DataGridView as a read-only, single-row-select list: a one-based row number,
' then five trimmed strings. Init_DataGridView must run first, since turning off the new-row
' placeholder lets Add_DataGridView1 use Rows.Count as the new row's index. Add and
' Chg_DataGridView1 fill the same cells and make column 1 of that row current, swallowing every
' exception.
Option Strict Off
Option Explicit On

Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

Public Class clsDataGridView

    Public Sub Init_DataGridView(ByVal DataGridView1 As DataGridView)

        Dim DataColumn1 As DataGridViewColumn

        DataGridView1.Rows.Clear()
        System.Windows.Forms.Application.DoEvents()

        ' The number column is taken from the columns, so a grid without rows, as on a second call
        ' after AllowUserToAddRows is turned off below, works too.
        DataColumn1 = DataGridView1.Columns(0)
        ' SortOrder ends Ascending whether or not column 0 is already sorted, so the sort is
        ' always ascending on column 0.
        Dim SortOrder As System.ComponentModel.ListSortDirection = System.ComponentModel.ListSortDirection.Ascending

        ' Checks Whether the specified Column is Sorted or not.
        If DataGridView1.SortedColumn IsNot Nothing AndAlso DataGridView1.SortedColumn.Equals(DataColumn1) Then
            SortOrder = System.ComponentModel.ListSortDirection.Ascending
        End If
        DataGridView1.Sort(DataColumn1, SortOrder)

        DataGridView1.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        DataGridView1.MultiSelect = False
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.ReadOnly = True
        ' With the placeholder on, Rows.Count would count it and Add_DataGridView1 would write
        ' into the placeholder instead of the added row.
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.RowHeadersVisible = False

        For Each Column As DataGridViewColumn In DataGridView1.Columns
            Column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        Try
            ' With rows cleared and the placeholder off there is normally no row 0, so this throws
            ' and the second Clear only runs if a row exists.
            DataGridView1.CurrentCell = DataGridView1.Item(1, 0)
            DataGridView1.Rows.Clear()
        Catch ex As Exception
        End Try

    End Sub

    Public Sub Add_DataGridView1(ByVal DataGridView1 As DataGridView, ByVal aForColor As Color, ByVal aData1 As String, ByVal aData2 As String, ByVal aData3 As String, ByVal aData4 As String, ByVal aData5 As String)

        Dim cRowCnt As Integer

        ' Read before Rows.Add, so with 3 rows the new row is index 3 and column 0 shows "4".
        cRowCnt = DataGridView1.Rows.Count()

        Try

            DataGridView1.Rows.Add()

            DataGridView1.Item(0, cRowCnt).Value = CStr(cRowCnt + 1).Trim()
            ' A Nothing argument throws here, leaving the added row with only its number and the
            ' catch hiding it.
            DataGridView1.Item(1, cRowCnt).Value = aData1.Trim()
            DataGridView1.Item(2, cRowCnt).Value = aData2.Trim()
            DataGridView1.Item(3, cRowCnt).Value = aData3.Trim()
            DataGridView1.Item(4, cRowCnt).Value = aData4.Trim()
            DataGridView1.Item(5, cRowCnt).Value = aData5.Trim()

            DataGridView1.Item(0, cRowCnt).Style.SelectionForeColor = aForColor
            DataGridView1.Item(1, cRowCnt).Style.SelectionForeColor = aForColor
            DataGridView1.Item(2, cRowCnt).Style.SelectionForeColor = aForColor
            DataGridView1.Item(3, cRowCnt).Style.SelectionForeColor = aForColor
            DataGridView1.Item(4, cRowCnt).Style.SelectionForeColor = aForColor
            DataGridView1.Item(5, cRowCnt).Style.SelectionForeColor = aForColor

            ' Setting the current cell also scrolls the new row into view.
            DataGridView1.CurrentCell = DataGridView1.Item(1, cRowCnt)

            DataGridView1.Refresh()

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' aRowCnt is a zero-based row index, and column 0 is rewritten as aRowCnt + 1. An
    ''' out-of-range index throws before any cell changes, and the exception is swallowed.
    ''' </summary>
    Public Sub Chg_DataGridView1(ByVal DataGridView1 As DataGridView, ByVal aRowCnt As Integer, ByVal aForColor As Color, ByVal aData1 As String, ByVal aData2 As String, ByVal aData3 As String, ByVal aData4 As String, ByVal aData5 As String)

        Try

            DataGridView1.Item(0, aRowCnt).Value = CStr(aRowCnt + 1).Trim()
            DataGridView1.Item(1, aRowCnt).Value = aData1.Trim()
            DataGridView1.Item(2, aRowCnt).Value = aData2.Trim()
            DataGridView1.Item(3, aRowCnt).Value = aData3.Trim()
            DataGridView1.Item(4, aRowCnt).Value = aData4.Trim()
            DataGridView1.Item(5, aRowCnt).Value = aData5.Trim()

            DataGridView1.Item(0, aRowCnt).Style.SelectionForeColor = aForColor
            DataGridView1.Item(1, aRowCnt).Style.SelectionForeColor = aForColor
            DataGridView1.Item(2, aRowCnt).Style.SelectionForeColor = aForColor
            DataGridView1.Item(3, aRowCnt).Style.SelectionForeColor = aForColor
            DataGridView1.Item(4, aRowCnt).Style.SelectionForeColor = aForColor
            DataGridView1.Item(5, aRowCnt).Style.SelectionForeColor = aForColor

            DataGridView1.CurrentCell = DataGridView1.Item(1, aRowCnt)

            DataGridView1.Refresh()

        Catch ex As Exception
        End Try

    End Sub

End Class
