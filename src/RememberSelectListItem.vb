' Remembers which rows of a ListView are selected and checked, keyed by each row's Text, so they
' can be marked again after the list is reloaded. The constructor takes the snapshot at once, so
' an instance should be created before the refresh. ReSetSelectedRows and ReSetCheckRows should be
' called after the new items are in place. Restoring only sets rows to selected or checked and
' never clears any, and every row whose text matches a saved entry is marked, duplicates included.
Imports System.Windows.Forms

''' <summary>
''' This class takes a ListView object and saves the text of the rows that are selected
''' or checked to memory when things like a listview item on the ui is
''' clicked and then re-selects them after the list view has been refreshed
''' </summary>
Public Class RememberSelectListItem
    Private ReadOnly msModuleName As String = "RememberSelectListItem"
    Private moMyList As ListView
    ''' <summary>
    ''' Stays Nothing when no row was selected, otherwise holds one text per selected row in list
    ''' order; oChecked works the same way for checked rows.
    ''' </summary>
    Private oSelected() As Object = Nothing
    Private oChecked() As Object = Nothing
    ''' <summary>
    ''' Takes the ListView whose selected and checked rows are to be remembered
    ''' </summary>
    ''' <param name="MyListView"></param>
    Public Sub New(ByRef MyListView As ListView)
        Try
            moMyList = MyListView
            ' This is the only place the snapshot is taken, so later changes to the list are not
            ' captured.
            Call SaveSelectedRow()
        Catch ex As Exception
            Call WriteToErrorLog(msModuleName, "New", ex.Message, Erl())
        End Try
    End Sub

    Private Sub SaveSelectedRow()
        Dim LoopCount As Integer
        Try
            ' Only the selection pass is skipped when nothing is selected; the checked pass below
            ' always scans every item.
            If moMyList.SelectedItems.Count > 0 Then
                For Each LI As Windows.Forms.ListViewItem In moMyList.Items
                    If LI.Selected Then
                        If oSelected Is Nothing OrElse oSelected.Length = 0 Then
                            LoopCount = 0
                        Else
                            LoopCount = oSelected.Length
                        End If
                        ' Grows the array by one slot per match; for example, with two saved
                        ' texts, Length is 2, ReDim Preserve oSelected(2) makes three slots, and
                        ' the new text goes into index 2.
                        ReDim Preserve oSelected(LoopCount)
                        oSelected(LoopCount) = LI.Text
                    End If
                Next
            End If
            For Each LI As Windows.Forms.ListViewItem In moMyList.Items
                If LI.Checked Then
                    If oChecked Is Nothing OrElse oChecked.Length = 0 Then
                        LoopCount = 0
                    Else
                        LoopCount = oChecked.Length
                    End If
                    ReDim Preserve oChecked(LoopCount)
                    oChecked(LoopCount) = LI.Text
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Compares every current item against every saved text, so the work grows as items times saved
    ''' rows.
    ''' </summary>
    Public Sub ReSetSelectedRows()
        Try
            If Not oSelected Is Nothing Then
                If oSelected.Length > 0 Then
                    If moMyList.Items.Count > 0 Then
                        For Each LI As System.Windows.Forms.ListViewItem In moMyList.Items
                            For Each Value As Object In oSelected
                                If LI.Text = Value.ToString Then
                                    LI.Selected = True
                                End If
                            Next
                        Next
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Mirrors ReSetSelectedRows but restores check marks from oChecked.
    ''' </summary>
    Public Sub ReSetCheckRows()
        Try
            If Not oChecked Is Nothing Then
                If oChecked.Length > 0 Then
                    If moMyList.Items.Count > 0 Then
                        For Each LI As System.Windows.Forms.ListViewItem In moMyList.Items
                            For Each Value As Object In oChecked
                                If LI.Text = Value.ToString Then
                                    LI.Checked = True
                                End If
                            Next
                        Next
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
