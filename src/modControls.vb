' Shared Windows Forms helpers that fill combo boxes from an OLE DB query or a DataTable, look up
' and select entries, and give a combo box type-ahead completion. They also bold, select, sort,
' copy and clone ListView rows, and save and restore form positions through the VB settings store.
' Combo helpers work with ComboBoxItem, whose ToString gives the display text and whose Value
' holds the ID that SelectComboItemByValue matches. Sorting goes through ListViewItemComparer, and
' the resize helpers depend on IsListViewItemInsideVisibleListView. Most methods catch their own
' errors and either print them, pass module name, method name, message and Erl() to
' WriteToErrorLog, or just return False.
Option Explicit On
Option Infer Off

Module modControls
    Public gbShowHistoryForAllUsers As Boolean = False
    ''' <summary>
    ''' Passed to WriteToErrorLog as the source name so logged errors can be traced to this module.
    ''' </summary>
    Private msModuleName As String = "modControls"

    Public Sub ShowOrHidePassword(ByVal MyTextBox As TextBox)
        Try
            ' Nothing here is the default Char (Chr(0)), which a TextBox treats as no masking, so
            ' the call toggles between plain text and "*" masking.
            If MyTextBox.PasswordChar = Nothing Then
                MyTextBox.PasswordChar = "*"
            Else
                MyTextBox.PasswordChar = Nothing
            End If
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs SELECT id, text FROM table and loads each row as a ComboBoxItem, skipping rows whose
    ''' text column is null. The connection must already be open. Field names are wrapped in
    ''' brackets but the table name is used as given. Returns False on any exception.
    ''' </summary>
    Public Function PopulateComboBox(ByRef MyComboBox As ComboBox, ByVal db As OleDb.OleDbConnection, ByVal sTable As String, ByVal sIDField As String, ByVal sTextField As String) As Boolean
        Try
            Dim sSql As String = ""
            sSql &= "SELECT     [" & sIDField & "], [" & sTextField & "] "
            sSql &= "FROM       " & sTable & " "
            sSql &= "WHERE       [" & sTextField & "] is not null "

            Dim cmd As New OleDb.OleDbCommand(sSql, db)
            Dim rdr As OleDb.OleDbDataReader = cmd.ExecuteReader()
            ' Items are cleared only after ExecuteReader succeeds, so a failing query leaves the
            ' existing list untouched.
            MyComboBox.Items.Clear()
            If rdr.HasRows Then
                Do While rdr.Read
                    MyComboBox.Items.Add(New ComboBoxItem(rdr.Item(sIDField).ToString, rdr.Item(sTextField).ToString))
                Loop
            End If
            rdr.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Late-bound through Object, so any control exposing Items.Clear and Items.Add can be filled.
    ''' A missing column throws, returns False and leaves the rows added so far. DBNull values
    ''' become empty strings through ToString.
    ''' </summary>
    Public Function PopulateComboBoxFromDataTable(ByRef MyComboBox As Object, ByVal dt As DataTable, ByVal sIDField As String, ByVal sTextField As String) As Boolean
        Try
            MyComboBox.Items.Clear()

            If dt.Rows.Count > 0 Then
                For Each dr As DataRow In dt.Rows
                    MyComboBox.Items.Add(New ComboBoxItem(dr.Item(sIDField).ToString, dr.Item(sTextField).ToString))
                Next
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Late-bound, so the argument needs Checked and BackColor members. A missing member is caught
    ''' and printed rather than raised.
    ''' </summary>
    Public Sub CheckBoxToGreen(ByVal MyCheckBox As Object)
        Try
            If MyCheckBox.Checked = True Then
                MyCheckBox.BackColor = System.Drawing.Color.LightGreen
            Else
                MyCheckBox.BackColor = System.Drawing.SystemColors.Control
            End If
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Pairs a hidden ID (Value) with display text. The constructor takes the value first and the
    ''' text second.
    ''' </summary>
    Public Class ComboBoxItem
        Private mText As String
        Private mValue As String
        Public Sub New(ByVal pValue As String, ByVal pText As String)
            mText = pText
            mValue = pValue
        End Sub
        Public ReadOnly Property Text() As String
            Get
                Return mText
            End Get
        End Property
        Public ReadOnly Property Value() As String
            Get
                Return mValue
            End Get
        End Property
        ''' <summary>
        ''' A ComboBox shows an item's ToString, so the list displays Text while Value stays
        ''' available for lookups.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return mText
        End Function
    End Class

    ''' <summary>
    ''' Resets every row to the list's regular font and then bolds only the first selected row. With
    ''' no selection nothing changes.
    ''' </summary>
    Public Sub ListViewBoldMyRow(ByRef MyListView As ListView)
        If MyListView.SelectedItems.Count > 0 Then
            Dim objCurrItem As ListViewItem = MyListView.SelectedItems(0)
            For i As Integer = 0 To MyListView.Items.Count - 1
                Dim x As ListViewItem = MyListView.Items(i)
                x.Font = New Font(MyListView.Font, FontStyle.Regular)
            Next

            objCurrItem.Font = New Font(MyListView.Font, FontStyle.Bold)
        End If
    End Sub

    Public Sub ListViewBoldMyColumn(ByRef MyListView As ListView, ByVal iColumn As Integer)
        Try
            For Each x As ListViewItem In MyListView.Items
                ' Without turning this off, the row's own style overrides subitem fonts and the
                ' bold would not show. An iColumn beyond a row's subitems throws after earlier
                ' rows were already changed, and the error is logged.
                x.UseItemStyleForSubItems = False
                x.SubItems(iColumn).Font = New Font(MyListView.Font, FontStyle.Bold)
            Next
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ListViewBoldMyColumn", ex.Message, Erl())
        End Try
    End Sub

    ''' <summary>
    ''' Case-insensitive match on each item's Text, read late-bound. Items without a Text member,
    ''' such as plain strings, throw, and the catch reports False.
    ''' </summary>
    Public Function ComboEntryExists(ByVal MyComboBox As ComboBox, ByVal sText As String) As Boolean
        Try
            For i As Integer = 0 To MyComboBox.Items.Count - 1
                If MyComboBox.Items(i).Text.ToString.ToUpper = sText.ToUpper Then Return True
            Next
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Selects the first item whose late-bound Value equals sValue ignoring case. Setting
    ''' SelectedIndex raises the combo's selection events. Returns False when nothing matches or an
    ''' error is swallowed.
    ''' </summary>
    Public Function SelectComboItemByValue(ByVal MyComboBox As Object, ByVal sValue As String) As Boolean
        SelectComboItemByValue = False
        Try
            For i As Integer = 0 To CInt(MyComboBox.Items.Count) - 1
                Dim x As Object = MyComboBox.Items(i)
                If x.Value.ToString.ToUpper = sValue.ToUpper Then
                    MyComboBox.SelectedIndex = i
                    Return True
                End If
            Next
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Pumps the message queue with DoEvents until the stopwatch passes WaitInSeconds*1000 ms, so 2
    ''' waits about 2000 ms while the UI stays responsive. Zero or negative values return at once.
    ''' </summary>
    Public Sub Wait(ByVal WaitInSeconds As Integer)
        Try
            Dim oStopWatch As New Stopwatch()
            oStopWatch.Start()
            While oStopWatch.ElapsedMilliseconds < (WaitInSeconds * 1000)
                Application.DoEvents()
            End While
            oStopWatch.Stop()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Type-ahead completion driven by a key event. Any runtime error jumps to the errors label and
    ''' ends the sub silently.
    ''' </summary>
    Public Sub AutoCompleteCombo(ByVal MyCombobox As ComboBox, ByVal KeyCode As KeyEventArgs, Optional ByVal SendTabOnCR As Boolean = False)
        On Error GoTo errors

        Dim BSel, i As Integer

        ' Backspace has already removed a character, so the typed prefix is one shorter than the
        ' caret position.
        If KeyCode.KeyCode = Keys.Back Then
            BSel = MyCombobox.SelectionStart - 1
        Else
            BSel = MyCombobox.SelectionStart
        End If

        ' With no typed prefix, or on arrow keys, completion is skipped. The exception is Enter
        ' with SendTabOnCR, which sends a Tab to move focus and then carries on to the matching
        ' below.
        If BSel < 1 Or KeyCode.KeyCode = Keys.Left Or KeyCode.KeyCode = Keys.Right Then
            If KeyCode.KeyCode = Keys.Enter And SendTabOnCR = True Then
                SendKeys.Send("{TAB}")
                Wait(0)
            Else
                Exit Sub
            End If
        End If

        ' The typed prefix is kept in Tag and compared against each item's text. After Backspace
        ' it is stored but no completion runs, so the user can delete freely.
        MyCombobox.Tag = Left(MyCombobox.Text, BSel)
        If KeyCode.KeyCode = Keys.Back Then Exit Sub

        With MyCombobox
            For i = 0 To .Items.Count - 1
                ' Example: the user types "ab", so BSel is 2 and Tag is "ab". The first item whose
                ' first two characters match case-insensitively, say "Abbey", replaces the text.
                ' The caret goes back to 2 and the selection covers the rest of the text, so the
                ' untyped part "bey" appears highlighted.
                If UCase(Left(MyCombobox.Items(i).text, BSel)) = UCase(.Tag) Then
                    MyCombobox.Text = MyCombobox.Items(i).text

                    If KeyCode.KeyCode = Keys.Enter Then
                        MyCombobox.SelectedIndex = i
                        If SendTabOnCR = True Then
                            SendKeys.Send("{TAB}")
                            Wait(0)
                        End If
                    End If
                    If BSel = 0 Then MyCombobox.SelectionStart = 1 Else MyCombobox.SelectionStart = BSel
                    MyCombobox.SelectionLength = Len(.Text)
                    ' Pushing i past the last index ends the For loop after the first match.
                    i = .Items.Count
                End If
            Next
        End With

        Exit Sub
errors:

    End Sub

    ''' <summary>
    ''' Clears the selection, then selects and scrolls to the first row with any column equal to
    ''' sText, ignoring case.
    ''' </summary>
    Public Sub ReselectListViewItem(ByRef MyListView As ListView, ByVal sText As String, ByVal iColumn As Integer)
        Try
            SelectUnselectListViewItems(MyListView, False)

            For Each lvItem As ListViewItem In MyListView.Items
                For Each x As ListViewItem.ListViewSubItem In lvItem.SubItems
                    If x.Text.ToUpper = sText.ToUpper Then
                        lvItem.Selected = True
                        lvItem.EnsureVisible()
                        Exit Sub
                    End If
                Next
            Next
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each call flips the current order unless ForceAscending is set, so clicking the same column
    ''' header twice sorts it one way and then back.
    ''' </summary>
    Public Sub SortMyListViewByColumn(ByVal MyListView As ListView, ByVal SortColumn As Integer, Optional ByVal ForceAscending As Boolean = False)
        Try
            If ForceAscending Then
                MyListView.Sorting = SortOrder.Ascending
            Else
                If MyListView.Sorting = SortOrder.Ascending Then
                    MyListView.Sorting = SortOrder.Descending
                Else
                    MyListView.Sorting = SortOrder.Ascending
                End If
            End If
            ' The comparer must be replaced each time because it captures both the column and the
            ' direction at construction.
            MyListView.ListViewItemSorter = New ListViewItemComparer(SortColumn, MyListView.Sorting)
            MyListView.Sort()
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Sub

    Public Sub SortMyListViewForceDesc(ByVal MyListView As ListView, ByVal SortColumn As Integer)
        Try
            ' Passing through None makes the next assignment change the value even when the list
            ' was already Descending.
            MyListView.Sorting = SortOrder.None
            MyListView.Sorting = SortOrder.Descending
            MyListView.ListViewItemSorter = New ListViewItemComparer(SortColumn, MyListView.Sorting)
            MyListView.Sort()
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Compares two ListViewItems by the text of one subitem with String.Compare, which is
    ''' culture-aware and case-sensitive. Numbers therefore sort as text, so "10" comes before "9".
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer

        Private col As Integer
        Private order As SortOrder
        Public Sub New()
            col = 0
            order = SortOrder.Ascending
        End Sub
        Public Sub New(ByVal column As Integer, ByVal order As SortOrder)
            col = column
            Me.order = order
        End Sub
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
                        Implements System.Collections.IComparer.Compare
            Dim returnVal As Integer = -1
            returnVal = [String].Compare(CType(x, ListViewItem).SubItems(col).Text, CType(y, ListViewItem).SubItems(col).Text)
            ' Descending order is produced by negating the ascending result.
            If order = SortOrder.Descending Then returnVal *= -1
            Return returnVal
        End Function
    End Class

    ''' <summary>
    ''' Builds tab-separated text of the column headers, an underline row, and only the selected
    ''' rows, each line ending in CRLF. The text is placed on the clipboard, and the method returns
    ''' True only if every step succeeded.
    ''' </summary>
    Public Function CopyListViewToClipBoard(ByRef MyList As ListView) As Boolean
        CopyListViewToClipBoard = False
        Dim sAll As String = ""
        Try
            Dim icols As Integer = MyList.Columns.Count
            Dim i As Integer = 0
            For i = 0 To icols - 1
                sAll &= MyList.Columns(i).Text & vbTab
            Next
            sAll &= vbCrLf

            For i = 0 To icols - 1
                ' Underlines each header with "=" of the same length, so "Name" gives "====".
                sAll &= Space(MyList.Columns(i).Text.Length).Replace(" ", "=") & vbTab
            Next
            sAll &= vbCrLf

            For Each lvItem As ListViewItem In MyList.Items
                If lvItem.Selected Then
                    For i = 0 To icols - 1
                        ' A row with fewer subitems than there are columns throws here. The error
                        ' is logged and the clipboard is left unchanged.
                        sAll &= lvItem.SubItems(i).Text & vbTab
                    Next
                    sAll &= vbCrLf
                End If
            Next
            Clipboard.SetText(sAll)
            CopyListViewToClipBoard = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "CopyListViewToClipBoard", ex.Message, Erl())
        End Try
    End Function

    ''' <summary>
    ''' Draws img onto a new bitmap of the same size with its alpha scaled by opacityvalue. The
    ''' caller owns the returned bitmap. On failure the bitmap is still returned, blank.
    ''' </summary>
    Public Function ChangeOpacity(ByVal img As Image, ByVal opacityvalue As Single) As Bitmap
        Dim bmP As New Bitmap(img.Width, img.Height)
        Try
            Dim oGraphics As Graphics = Graphics.FromImage(bmP)

            Dim colormatrix As New Imaging.ColorMatrix()
            ' The default ColorMatrix is identity, and Matrix33 scales alpha, so 0.5 halves every
            ' pixel's opacity while leaving colour unchanged.
            colormatrix.Matrix33 = opacityvalue

            Dim imgAttribute As New Imaging.ImageAttributes()
            imgAttribute.SetColorMatrix(colormatrix, Imaging.ColorMatrixFlag.[Default], Imaging.ColorAdjustType.Bitmap)
            oGraphics.DrawImage(img, New Rectangle(0, 0, bmP.Width, bmP.Height), 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, imgAttribute)
            oGraphics.Dispose()
            imgAttribute.Dispose()
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ChangeOpacity", ex.Message, Erl())
        End Try
        Return bmP
    End Function

    ''' <summary>
    ''' Same colouring as CheckBoxToGreen, but errors go to the error log instead of the debug
    ''' output.
    ''' </summary>
    Public Sub CheckToGreenOnCheck(ByRef oCheckBox As Object)
        Try
            If oCheckBox.Checked Then
                oCheckBox.BackColor = System.Drawing.Color.LightGreen
            Else
                oCheckBox.BackColor = System.Drawing.SystemColors.Control
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "CheckToGreenOnCheck", ex.Message, Erl())
        End Try
    End Sub

    Public Sub TabToGreenOnChange(ByRef oObject As TabControl)
        Try
            For Each MyTab As TabPage In oObject.TabPages
            Next
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "TabToGreenOnChange", ex.Message, Erl())
        End Try
    End Sub

    ''' <summary>
    ''' No error handling, so a target without a Checked member raises to the caller.
    ''' </summary>
    Public Sub ToggleCheckBox(ByRef MyCheckBox As Object)
        If MyCheckBox.Checked Then
            MyCheckBox.Checked = False
        Else
            MyCheckBox.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the selection, then selects and scrolls to the first row whose IdColumnNumber subitem
    ''' equals sID exactly (case-sensitive). Returns False when no row matches.
    ''' </summary>
    Public Function SelectItemInListViewByID(ByRef MyList As ListView, ByVal sID As String, Optional ByVal IdColumnNumber As Integer = 0) As Boolean
        SelectItemInListViewByID = False
        Try
            SelectUnselectListViewItems(MyList, False)
            For Each xItem As ListViewItem In MyList.Items
                If sID = xItem.SubItems(IdColumnNumber).Text Then
                    xItem.Selected = True
                    xItem.EnsureVisible()
                    SelectItemInListViewByID = True
                    GoTo Done
                End If
            Next
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SelectItemInListViewByID", ex.Message, Erl())
        End Try
Done:
    End Function

    ''' <summary>
    ''' Pair with MouseGo to show and then clear the busy cursor on a form.
    ''' </summary>
    Public Sub MouseWait(ByRef MyForm As Form)
        Try
            MyForm.Cursor = Cursors.WaitCursor
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "MouseWait", ex.Message, Erl())
        End Try
    End Sub

    Public Sub MouseGo(ByRef MyForm As Form)
        Try
            MyForm.Cursor = Cursors.Default
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "MouseGo", ex.Message, Erl())
        End Try
    End Sub

    ''' <summary>
    ''' Sets Selected on each item one at a time. ListView raises its selection events for each item
    ''' that changes.
    ''' </summary>
    Public Sub SelectUnselectListViewItems(ByRef MyListView As ListView, ByVal DoSelect As Boolean)
        Try
            Dim ii As Integer = 0
            For ii = 0 To MyListView.Items.Count - 1
                MyListView.Items(ii).Selected = DoSelect
            Next
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SelectUnselectListViewItems", ex.Message, Erl())
        End Try
    End Sub

    Public Sub CheckUnCheckListViewItems(ByRef MyListView As ListView, ByVal DoCheck As Boolean)
        Try
            Dim ii As Integer = 0
            For ii = 0 To MyListView.Items.Count - 1
                MyListView.Items(ii).Checked = DoCheck
            Next
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "CheckUnCheckListViewItems", ex.Message, Erl())
        End Try
    End Sub

    ''' <summary>
    ''' Reads Top, Left, Width and Height stored under "&lt;FormName&gt;_&lt;Prop&gt;" by
    ''' SaveFormPosition, using the defaults when nothing is stored. Default height is half the
    ''' working area. A value that is not a number fails CInt and makes the method return False. On
    ''' success the ByRef defaults are updated to where the form ended up.
    ''' </summary>
    Public Function LoadFormPosition(ByVal MyForm As Form, Optional bSetSize As Boolean = False, Optional ByRef iDefaultLeft As Integer = 0, Optional ByRef iDefaultTop As Integer = 0) As Boolean
        LoadFormPosition = False
        Try
            Dim iTop As Integer = CInt(GetSetting(My.Application.Info.AssemblyName, "FormPosition", MyForm.Name & "_Top", CStr(iDefaultTop)))
            Dim iLeft As Integer = CInt(GetSetting(My.Application.Info.AssemblyName, "FormPosition", MyForm.Name & "_Left", CStr(iDefaultLeft)))
            Dim iWidth As Integer = CInt(GetSetting(My.Application.Info.AssemblyName, "FormPosition", MyForm.Name & "_Width", CStr(MyForm.Width)))
            Dim iheight As Integer = CInt(GetSetting(My.Application.Info.AssemblyName, "FormPosition", MyForm.Name & "_Height", CStr(My.Computer.Screen.WorkingArea.Height / 2)))
            Try
                Dim bBad As Boolean = False

                ' A stored position counts as bad if it starts off the working area or would run
                ' past its right or bottom edge.
                If iTop < 0 Or iTop > My.Computer.Screen.WorkingArea.Height Then bBad = True
                If iLeft < 0 Or iLeft > My.Computer.Screen.WorkingArea.Width Then bBad = True
                If iWidth + iLeft > My.Computer.Screen.WorkingArea.Width Then bBad = True
                If iheight + iTop > My.Computer.Screen.WorkingArea.Height Then bBad = True

                ' Bad positions are centred. Example on a 1920x1040 work area with stored Left
                ' 1500, Width 600 and Height 520: 2100 > 1920 marks it bad, giving Left
                ' (1920-600)/2 = 660 and Top (1040-520)/2 = 260.
                If bBad Then
                    If iWidth > My.Computer.Screen.WorkingArea.Width Then
                        MyForm.Left = 0
                        iWidth = My.Computer.Screen.WorkingArea.Width
                    End If
                    If iheight > My.Computer.Screen.WorkingArea.Height Then
                        MyForm.Top = 0
                        iheight = My.Computer.Screen.WorkingArea.Height
                    End If
                    Dim itop1 As Integer = CInt((My.Computer.Screen.WorkingArea.Height - iheight) / 2)
                    Dim ileft1 As Integer = CInt((My.Computer.Screen.WorkingArea.Width - iWidth) / 2)
                    MyForm.Top = itop1
                    MyForm.Left = ileft1
                    ' Size is applied only on request, so fixed-size forms keep their designer
                    ' size.
                    If bSetSize Then
                        MyForm.Width = iWidth
                        MyForm.Height = iheight
                    End If
                Else
                    MyForm.Top = iTop
                    MyForm.Left = iLeft
                    If bSetSize Then
                        MyForm.Width = iWidth
                        MyForm.Height = iheight
                    End If
                End If
            Catch ex As Exception
            End Try

            ' The inner catch ignores placement errors so these ByRef values still reflect the
            ' form's actual position.
            iDefaultLeft = MyForm.Left
            iDefaultTop = MyForm.Top
            LoadFormPosition = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadFormPosition", ex.Message, Erl())
        End Try
    End Function

    ''' <summary>
    ''' Writes the four values to the same keys LoadFormPosition reads. A minimized form reports
    ''' negative coordinates, which LoadFormPosition then treats as bad and centres.
    ''' </summary>
    Public Function SaveFormPosition(ByVal MyForm As Form) As Boolean
        SaveFormPosition = False
        Try
            SaveSetting(My.Application.Info.AssemblyName, "FormPosition", MyForm.Name & "_Top", CStr(MyForm.Top))
            SaveSetting(My.Application.Info.AssemblyName, "FormPosition", MyForm.Name & "_Left", CStr(MyForm.Left))
            SaveSetting(My.Application.Info.AssemblyName, "FormPosition", MyForm.Name & "_Width", CStr(MyForm.Width))
            SaveSetting(My.Application.Info.AssemblyName, "FormPosition", MyForm.Name & "_Height", CStr(MyForm.Height))
            SaveFormPosition = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SaveFormPosition", ex.Message, Erl())
        End Try
    End Function

    ''' <summary>
    ''' Grows SplitterDistance in steps of 5 from 10 until the last row intersects the list's client
    ''' area, then adds 20 pixels of margin. Example: first visible at 200 gives 220. If the row
    ''' never shows by 11300, the last distance tried stays.
    ''' </summary>
    Public Sub ResizePanelsWithListview(ByRef MySplitContainer As SplitContainer, ByRef MyListView As ListView)
        Try
            MySplitContainer.SplitterDistance = 1
            If MyListView.Items.Count > 0 Then
                Dim i As Integer = 10
                Do
                    MySplitContainer.SplitterDistance = i
                    If IsListViewItemInsideVisibleListView(MyListView.Items(MyListView.Items.Count - 1)) Then
                        MySplitContainer.SplitterDistance = i + 20
                        Exit Do
                    End If
                    i += 5
                Loop Until i > 11300
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ResizePanelsWithListview", ex.Message, Erl())
        End Try
    End Sub

    Public Sub ResizeFormWithListview(ByRef MyForm As Form, ByRef MyListView As ListView, Optional ByVal iStartingHeight As Integer = 0)
        Try

            If iStartingHeight = 0 Then
            End If

            If MyListView.Items.Count > 0 Then
                ' Same search as ResizePanelsWithListview, applied to form height. It runs from
                ' iStartingHeight up to the working-area height and leaves the last height tried
                ' if the row never becomes visible.
                For i As Integer = iStartingHeight To My.Computer.Screen.WorkingArea.Height Step 5
                    MyForm.Height = i
                    If IsListViewItemInsideVisibleListView(MyListView.Items(MyListView.Items.Count - 1)) Then
                        MyForm.Height = i + 20
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ResizeFormWithListview", ex.Message, Erl())
        End Try
    End Sub

    Public Function IsListViewItemInsideVisibleListView(ByVal MyListViewItem As ListViewItem) As Boolean
        IsListViewItemInsideVisibleListView = False
        Try
            ' Bounds and ClientRectangle are both in the list's client coordinates, so any overlap
            ' counts, including a partly visible row. An item not in a list throws here, and the
            ' method returns False.
            Return MyListViewItem.Bounds.IntersectsWith(MyListViewItem.ListView.ClientRectangle)
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "IsListViewItemInsideVisibleListView", ex.Message, Erl())
        End Try
    End Function

    ''' <summary>
    ''' Replaces the caller's TargetListView variable with a new ListView that is not on any form,
    ''' copying six column properties and a clone of each item. Items are cloned because one
    ''' ListViewItem cannot belong to two lists. On error the target may be partly filled and the
    ''' method returns False.
    ''' </summary>
    Public Function CloneListView(ByRef SourceListView As ListView, ByRef TargetListView As ListView) As Boolean
        ' clone source listview to target
        CloneListView = False
        Try
            TargetListView = New ListView

            TargetListView.Columns.Clear()

            For iloop As Integer = 0 To SourceListView.Columns.Count - 1
                Dim lvColumn As New ColumnHeader

                lvColumn.DisplayIndex = SourceListView.Columns.Item(iloop).DisplayIndex
                lvColumn.Name = SourceListView.Columns.Item(iloop).Name
                lvColumn.Tag = SourceListView.Columns.Item(iloop).Tag
                lvColumn.Text = SourceListView.Columns.Item(iloop).Text
                lvColumn.TextAlign = SourceListView.Columns.Item(iloop).TextAlign
                lvColumn.Width = SourceListView.Columns.Item(iloop).Width

                TargetListView.Columns.Add(lvColumn)
            Next

            For Each x As ListViewItem In SourceListView.Items
                TargetListView.Items.Add(x.Clone)
            Next
            Return True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "CloneListView", ex.Message, Erl())
        End Try
    End Function
End Module
