''' <summary>
''' Copies data between a WinForms ListView and an XML file through a DataSet. XMLToListView loads
''' the first table of a file into the list, one item per row with the other columns as subitems.
''' ListViewToXML writes at most 50 items back, one column per list header, with the schema
''' embedded. Each returns True only if at least one cell value was copied, and logs errors and
''' returns False on failure.
''' </summary>
Module modXML
    Private msModuleName As String = "modXML"
    Public Function XMLToListView(ByVal MyList As ListView, ByVal XmlFile As String, Optional bShowReported As Boolean = True) As Boolean
        '----------------------------------------------------------------------------
        'Purpose: Populate list view from an XML File.
        'Inputs:  -
        'Outputs: -
        'Note:    -
        '----------------------------------------------------------------------------
        Dim bReturn As Boolean = False
        ' Disposed in the Finally block, whatever the outcome.
        Dim ds As New DataSet

        Try
            'Load the XML file into our DataSet object
            MyList.Items.Clear()
            ' Only Tables(0) is used afterwards; a file that yields no table makes Tables(0)
            ' throw, which is logged and returns False.
            ds.ReadXml(XmlFile)
            Dim lvi As ListViewItem
            ' Short counters cap indexes at 32767; a larger count overflows in CShort and is
            ' caught below.
            Dim lCount As Short
            Dim lCount3 As Short
            Dim lCols As Integer
            lCols = 0
            If ds.Tables(0).Rows.Count > 0 Then
                ' How many more columns the list has than the file; 12 list columns and 10 file
                ' columns give 2, and the padding loop then adds lCols + 1 = 3 empty subitems.
                lCols = MyList.Columns.Count - ds.Tables(0).Rows(0).ItemArray.Length
                MyList.Items.Clear()
                For lCount = 0 To CShort(ds.Tables(0).Rows.Count - 1)
                    ' With bShowReported False, only rows whose field at index 11 is the text 0
                    ' are shown, and those get no padding subitems.
                    If bShowReported = True Then
                        lvi = New ListViewItem
                        lvi.Text = ds.Tables(0).Rows(lCount)(0).ToString
                        For lCount3 = 1 To CShort(ds.Tables(0).Columns.Count - 1)
                            lvi.SubItems.Add(ds.Tables(0).Rows(lCount)(lCount3).ToString)
                            bReturn = True
                        Next
                        MyList.Items.Add(lvi)
                        For lCount4 As Integer = 0 To lCols
                            lvi.SubItems.Add("")
                        Next
                    Else
                        If ds.Tables(0).Rows(lCount)(11).ToString = "0" Then
                            lvi = New ListViewItem
                            lvi.Text = ds.Tables(0).Rows(lCount)(0).ToString
                            For lCount3 = 1 To CShort(ds.Tables(0).Columns.Count - 1)
                                lvi.SubItems.Add(ds.Tables(0).Rows(lCount)(lCount3).ToString)
                                bReturn = True
                            Next
                            MyList.Items.Add(lvi)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "XMLToListView", ex.Message, Erl)
            bReturn = False
        Finally
            ds.Dispose()
            ds = Nothing
        End Try
        Return bReturn
    End Function
    Public Function ListViewToXML(ByVal MyList As ListView, ByVal XmlFile As String, ByVal sTableName As String) As Boolean
        '----------------------------------------------------------------------------
        'Purpose: Save the ListView to an XML file.
        'Inputs:  -
        'Outputs: -
        'Note:    -
        '11/06/2010    Limit to maximum 50 items.
        '----------------------------------------------------------------------------
        Dim bReturn As Boolean = False
        Dim ds As New DataSet

        Try
            'Create the table
            Dim dt As DataTable = ds.Tables.Add(sTableName)

            ' Index of the last item to save, capped at 49, so only the first 50 items are
            ' considered; an empty list gives -1 and the loop does nothing.
            Dim lItems As Integer = MyList.Items.Count - 1
            If lItems > 49 Then
                lItems = 49
            End If

            'add header to list items
            Dim lHeader As Integer

            For lHeader = 0 To MyList.Columns.Count - 1
                ' Header texts become column names, so two headers with the same text make
                ' Columns.Add throw, which is logged.
                dt.Columns.Add(MyList.Columns(lHeader).Text)
            Next

            'loop through the listview items
            Dim lCount As Integer
            Dim dr As DataRow
            ' Items whose text is -1 are skipped but still count toward the 50-item limit.
            For lCount = 0 To lItems
                'Skip item if marked, ex: -1 for removal
                If MyList.Items(lCount).Text = "-1" Then
                    GoTo SkipRows
                End If

                ' VB array bounds are inclusive, so this has one slot more than there are columns;
                ' the copy loop below stops before the last slot.
                Dim aValues(MyList.Columns.Count) As String
                'load listviewitems into array

                With MyList.Items(lCount)
                    Dim lCount2 As Integer
                    For lCount2 = 0 To MyList.Columns.Count - 1
                        ' Each item must have a subitem for every column, or this index throws.
                        aValues(lCount2) = .SubItems(lCount2).Text
                    Next
                End With

                'write listview item to dataset
                dr = dt.NewRow()
                With dr
                    Dim aCount As Integer
                    For aCount = aValues.GetLowerBound(0) To aValues.GetUpperBound(0) - 1
                        .Item(aCount) = aValues(aCount)
                        bReturn = True
                    Next
                End With

                dt.Rows.Add(dr)

SkipRows:
            Next
            ' WriteSchema embeds the column names and types so XMLToListView can read them back;
            ' the file is written even when every item was skipped.
            ds.WriteXml(XmlFile, XmlWriteMode.WriteSchema)


        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ListViewToXML", ex.Message, Erl)
            bReturn = False
        Finally
            ds.Dispose()
            ds = Nothing
        End Try
        Return bReturn
    End Function

End Module
