''' <summary>
''' Lets the user pick a set of names from either the machine's Windows services or its running
''' processes, shown as a checkable list. LoadTheForm fills the list, checks the names already in
''' the caller's array, shows the form modally, and copies the checked names back into that array
''' only if Select was pressed. A find box moves the selection to the next row whose name or display
''' column contains the typed text. Checked rows are counted and tinted green, but only after Timer1
''' has ticked following activation, so the checking done during loading triggers no recount.
''' </summary>
Public Class frmServiceSelection
    Private msModuleName As String = "frmServiceSelection"
    ''' <summary>
    ''' Set to True only by cmdSelect. LoadTheForm reads it after ShowDialog returns, so closing the
    ''' form any other way leaves the caller's array unchanged.
    ''' </summary>
    Private mOk As Boolean = False
    ''' <summary>
    ''' Stays False during loading so that ListView1_ItemChecked does not recount for every item
    ''' that SelectionToList checks. Timer1_Tick turns it on.
    ''' </summary>
    Private mbOkToCount As Boolean = False

    Private Sub SetList()
        Try
            With ListView1
                .View = View.Details
                .CheckBoxes = True
                .MultiSelect = False
                .FullRowSelect = True
                .HideSelection = False

                .Columns.Clear()
                .Columns.Add("Name", 200)
                ' These two zero-width columns hold hidden subitems ("Y" or blank, then blank).
                ' That keeps the Display text at subitem index 3, which FindService searches.
                .Columns.Add("Value", 0)
                .Columns.Add("", 0)
                .Columns.Add("Display", 300) 'the service display column
            End With
        Catch myError As Exception
            WriteToErrorLog(msModuleName, "SetList", myError.Message, Erl)
        End Try
    End Sub

    Private Sub frmServiceSelection_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' The array is both input and output. It returns True only when the user confirmed with
    ''' Select. A failed list load skips the dialog and returns False.
    ''' </summary>
    Public Function LoadTheForm(ByRef sSelectedServices() As String, Optional ByVal CallingForm As Form = Nothing, Optional sSelectedService As String = "", Optional ByVal bShowServices As Boolean = True) As Boolean
        LoadTheForm = False
        Try
            mbOkToCount = False
            mOk = False
            Call SetList()
            If bShowServices Then
                Me.Text = "Service Selection"
            Else
                Me.Text = "Process Selection"
            End If
            If LoadListOfServices(bShowServices) = True Then
                Call HighlightSelected()
                If ListView1.Items.Count > 0 Then
                    Call SelectUnselectListViewItems(ListView1, False)
                End If
                Call SelectionToList(sSelectedServices)

                ' ShowDialog blocks until the form closes, so mOk holds the final choice when the
                ' next line runs.
                ShowDialog(CallingForm)
                If mOk Then
                    Call ListToSelection(sSelectedServices)
                    Return True
                End If
            End If
        Catch myError As Exception
            WriteToErrorLog(msModuleName, "LoadTheForm", myError.Message, Erl)
        End Try
    End Function


    ''' <summary>
    ''' A name that is blank after trimming leaves the current selection untouched. Otherwise the
    ''' first row whose text matches exactly, including case, is selected and scrolled into view.
    ''' </summary>
    Private Sub SelectSourceName(sName As String)
        Try
            If sName.Trim <> "" Then
                SelectUnselectListViewItems(ListView1, False)
                For Each ListItem As ListViewItem In ListView1.Items
                    If ListItem.Text = sName Then
                        ListItem.Selected = True
                        ListItem.EnsureVisible()
                        Exit For
                    End If
                Next
            End If
        Catch myError As Exception
            WriteToErrorLog(msModuleName, "SelectSourceName", myError.Message, Erl)
        End Try
    End Sub
    ''' <summary>
    ''' All rows are unchecked first, so the result reflects only the given array. Nothing and empty
    ''' entries are skipped. Matching trims the entry and ignores case, so " spooler " checks a row
    ''' named "Spooler", and every row with that name is checked.
    ''' </summary>
    Private Sub SelectionToList(ByRef sSelection() As String)
        Try
            Call CheckUnCheckListViewItems(ListView1, False)
            For Each sService As String In sSelection
                If sService Is Nothing Then
                ElseIf sService <> "" Then
                    For Each ListItem As ListViewItem In ListView1.Items
                        If ListItem.Text.ToUpper = sService.Trim.ToUpper Then
                            ListItem.Checked = True
                        End If
                    Next
                End If
            Next
        Catch myError As Exception
            WriteToErrorLog(msModuleName, "SelectionToList", myError.Message, Erl)
        End Try
    End Sub
    ''' <summary>
    ''' Index 0 of the rebuilt array is left empty and names start at index 1. Two checked rows give
    ''' a three-element array; none gives a single empty element. The function's own return value is
    ''' always "".
    ''' </summary>
    Private Function ListToSelection(ByRef MySelectedServices() As String) As String
        ListToSelection = ""
        Try
            ReDim MySelectedServices(0)
            Dim i As Integer = 0
            For Each ListItem As ListViewItem In ListView1.Items
                If ListItem.Checked = True Then 'this is a selected
                    i = i + 1
                    ReDim Preserve MySelectedServices(i)
                    MySelectedServices(i) = ListItem.Text
                End If
            Next
        Catch myError As Exception
            WriteToErrorLog(msModuleName, "ListToSelection", myError.Message, Erl)
        End Try
    End Function
    ''' <summary>
    ''' Service rows carry "Y" in column 1 and the display name in column 3. Process rows carry the
    ''' process Id in column 3 and are passed to SortMyListViewByColumn on column 0. Returns True
    ''' only if filling completed without an exception.
    ''' </summary>
    Private Function LoadListOfServices(ByVal LoadServicesAsOpposedToProcesses As Boolean) As Boolean
        LoadListOfServices = False
        Try
            ListView1.Items.Clear()
            ListView1.Sorting = SortOrder.None
            If LoadServicesAsOpposedToProcesses Then
                Dim myServices() As System.ServiceProcess.ServiceController = System.ServiceProcess.ServiceController.GetServices
                For i As Integer = 0 To myServices.Length - 1
                    Dim myListItem As ListViewItem = ListView1.Items.Add(myServices(i).ServiceName)
                    myListItem.SubItems.Add("Y")
                    myListItem.SubItems.Add("")
                    myListItem.SubItems.Add(myServices(i).DisplayName)
                Next
            Else 'get processes
                Dim myProcesses() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcesses
                For Each myProcess As System.Diagnostics.Process In myProcesses
                    Dim myListItem As ListViewItem = ListView1.Items.Add(myProcess.ProcessName)
                    myListItem.SubItems.Add("")
                    myListItem.SubItems.Add("")
                    myListItem.SubItems.Add(CStr(myProcess.Id))
                    ' Each Process is disposed once its name and Id are copied into the row, which
                    ' releases the handle GetProcesses opened for it.
                    myProcess.Dispose()
                Next
                Call SortMyListViewByColumn(ListView1, 0, True)
            End If
            Return True
        Catch myError As Exception
            WriteToErrorLog(msModuleName, "LoadListOfServices", myError.Message, Erl)
        End Try
    End Function
    Private Sub cmdClearSelection_Click(sender As Object, e As EventArgs) Handles cmdClearSelection.Click
        Call CheckUnCheckListViewItems(ListView1, False)
    End Sub
    Private Sub cmdSelect_Click(sender As Object, e As EventArgs) Handles cmdSelect.Click
        Try
            mOk = True
            Me.Close()
        Catch myError As Exception
            WriteToErrorLog(msModuleName, "cmdSelect_Click", myError.Message, Erl)
        End Try
    End Sub
    Private Sub txtFind_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFind.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Marks the Enter key as consumed so the text box does not process it further.
                e.SuppressKeyPress = True
                e.Handled = True
                Call FindService()
                If ListView1.SelectedItems.Count > 0 Then
                End If
            End If
        Catch myError As Exception
            WriteToErrorLog(msModuleName, "txtFind_KeyDown", myError.Message, Erl)
        End Try
    End Sub

    ''' <summary>
    ''' The search starts just after the first selected row, so pressing Enter again moves on to the
    ''' next match. It compares, ignoring case, against the name and subitem 3, for example "SQL"
    ''' matches a service display name or, for processes, part of a process Id.
    ''' </summary>
    Private Sub FindService()
        Try
            Dim iStartLine As Integer = 0
            If ListView1.SelectedItems.Count > 0 Then
                iStartLine = ListView1.SelectedItems(0).Index + 1
            End If
            Dim sCriteria As String = txtFind.Text.Trim.ToUpper
            If sCriteria <> "" Then
                For i As Integer = iStartLine To ListView1.Items.Count - 1
                    If ListView1.Items(i).Text.ToUpper.Contains(sCriteria) Or ListView1.Items(i).SubItems(3).Text.ToUpper.Contains(sCriteria) Then
                        ListView1.Items(i).Selected = True
                        ListView1.Items(i).EnsureVisible()
                        Exit Sub
                    End If
                Next
            End If
            ' Reached when no row matches to the end of the list, or when the find text is blank.
            ' Choosing Yes clears the selection so that the recursive call starts from row 0. Each
            ' later miss asks again.
            If MsgBox("String not found to the end of the list. Do you want to search from the top?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Call SelectUnselectListViewItems(ListView1, False)
                Call FindService()
            End If
        Catch myError As Exception
            WriteToErrorLog(msModuleName, "FindService", myError.Message, Erl)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the selected row yellow and every other row white, then draws the item text over the
    ''' fill.
    ''' </summary>
    Private Sub ListView1_DrawItem(ByVal sender As Object, ByVal e As DrawListViewItemEventArgs) Handles ListView1.DrawItem
        'Draw the items
        If e.Item.Selected = True Then
            e.Graphics.FillRectangle(Brushes.Yellow, e.Bounds)
            e.DrawText(TextFormatFlags.TextBoxControl)
        Else
            e.Graphics.FillRectangle(Brushes.White, e.Bounds)
            e.DrawText(TextFormatFlags.TextBoxControl)
        End If
    End Sub
    Private Sub ListView1_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles ListView1.ItemChecked
        Try
            ' When this runs, the checked rows are counted, the label is updated and the green
            ' tint is refreshed.
            If mbOkToCount Then
                Dim iCount As Integer = 0
                For Each ListItem As ListViewItem In ListView1.Items
                    If ListItem.Checked = True Then 'this is a selected
                        iCount += 1
                    End If
                Next
                lblSelected.Text = "Selected: " & iCount
                Call HighlightSelected()
            End If
        Catch myError As Exception
        End Try
    End Sub
    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' This is one-shot: it disables itself, enables counting, then forces an immediate recount.
    ''' Nothing is passed for sender and e because the handler does not read them.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        mbOkToCount = True
        Call ListView1_ItemChecked(Nothing, Nothing)
    End Sub

    Private Sub frmServiceSelection_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        ' Every activation restarts the timer, so the count and tint are refreshed again each time
        ' the form regains focus.
        Timer1.Enabled = True
    End Sub
    Private Sub txtFind_TextChanged(sender As Object, e As EventArgs) Handles txtFind.TextChanged

    End Sub
    Private Sub frmServiceSelection_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    End Sub
    ''' <summary>
    ''' Gives checked rows a light green background and resets every other row to the system window
    ''' colour, so unchecking clears the tint.
    ''' </summary>
    Private Sub HighlightSelected()
        Try
            For Each itm As ListViewItem In ListView1.Items
                If itm.Checked = True Then
                    itm.BackColor = Color.LightGreen
                Else
                    itm.BackColor = SystemColors.Window
                End If
            Next
        Catch myError As Exception
            WriteToErrorLog(msModuleName, "HighlightSelected", myError.Message, Erl)
        End Try
    End Sub

End Class
