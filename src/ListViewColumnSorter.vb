' Sorts ListView rows for a sort on one column. Rows are first grouped by the Sort value of the
' ListItemData in each row's Tag, with lower values first. Only rows in the same group are then
' compared by the text of the chosen subitem. ColumnType decides whether that text is read as a
' thousands-separated integer, a current-culture date, or case-insensitive text, and OrderOfSort
' keeps, flips or zeroes the result. The caller sets the public fields before the ListView sorts.
Imports App.Globals
Imports System.Collections
Imports System.Collections.Generic
Imports System.Windows.Forms


Public Class ListViewColumnSorter
        Implements IComparer
        ''' <summary>
        ''' Index into SubItems, which must exist on every row or the lookup throws.
        ''' </summary>
        Public ColumnToSort As Integer = 0
        ''' <summary>
        ''' Holds a ColumnTypes value; any other value falls through to plain text comparison.
        ''' </summary>
        Public ColumnType As Integer
        Public OrderOfSort As SortOrder = SortOrder.None
        Private ObjectCompare As CaseInsensitiveComparer

        Public Enum ColumnTypes As Integer
            Text = 0
            Size = 1
            DateTime = 2
        End Enum


        Public Sub New()
            ObjectCompare = New CaseInsensitiveComparer()
        End Sub


        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim l1 As ListViewItem = CType(x, ListViewItem)
            Dim l2 As ListViewItem = CType(y, ListViewItem)

            Dim ti1 As ListItemData = CType(l1.Tag, ListItemData)
            Dim ti2 As ListItemData = CType(l2.Tag, ListItemData)

            Dim f1 As String = l1.SubItems(ColumnToSort).Text
            Dim f2 As String = l2.SubItems(ColumnToSort).Text
            Dim compareResult As Integer

            If ti1.Sort = ti2.Sort Then
                If ColumnType = ColumnTypes.Size Then 'compare numbers
                    Dim int1 As Integer
                    Dim int2 As Integer
                    ' A failed parse leaves the number at 0, so an empty or non-numeric cell sorts
                    ' like a size of 0.
                    Integer.TryParse(f1, Globalization.NumberStyles.AllowThousands, Globalization.CultureInfo.CurrentCulture, int1)
                    Integer.TryParse(f2, Globalization.NumberStyles.AllowThousands, Globalization.CultureInfo.CurrentCulture, int2)
                    compareResult = ObjectCompare.Compare(int1, int2)
                ElseIf ColumnType = ColumnTypes.DateTime Then 'compare dates
                    Dim date1 As DateTime
                    Dim date2 As DateTime
                    ' A failed parse leaves DateTime.MinValue, so an unreadable date sorts as the
                    ' earliest.
                    DateTime.TryParse(f1, Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.None, date1)
                    DateTime.TryParse(f2, Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.None, date2)
                    compareResult = ObjectCompare.Compare(date1, date2)
                Else
                    compareResult = ObjectCompare.Compare(f1, f2)
                End If

                If OrderOfSort = SortOrder.Ascending Then
                    Return compareResult
                ElseIf OrderOfSort = SortOrder.Descending Then
                    Return (-compareResult)
                Else
                    ' With SortOrder.None every pair inside a group compares equal.
                    Return 0
                End If
            Else   ' order folders first, then the files
                ' Group order ignores OrderOfSort: a row with Sort 1 comes before one with Sort 2
                ' whether ascending or descending.
                If ti1.Sort < ti2.Sort Then
                    compareResult = -1
                Else
                    compareResult = 1
                End If
            End If

            Return compareResult
        End Function
    End Class
