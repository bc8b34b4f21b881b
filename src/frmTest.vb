' On load, the form's list view is reset to a details view with nine columns. Button1 reads the
' first two column names, builds an oItems that mirrors the list's columns into a data table, then
' appends a row taken from three text boxes.
Imports System.Windows.Forms

Public Class frmTest
    Private msModuleName As String = "frmTest"

    ''' <summary>
    ''' Clearing items and columns first means a repeat call rebuilds the list rather than adding
    ''' more columns.
    ''' </summary>
    Private Sub SetLists(ByRef MyList As ListView)
        Try

            With MyList
                .Items.Clear()
                .Columns.Clear()
                .View = View.Details
                .FullRowSelect = True
                .Columns.Add("AAAAAA", 50, HorizontalAlignment.Center).Tag = ""
                ' This is the only column given a Name, and it keeps the default width and
                ' alignment.
                Dim col4 As ColumnHeader = New ColumnHeader()
                col4.Name = "bbb"
                col4.Text = "BbB"
                .Columns.Add(col4)
                .Columns.Add("ccc", 50, HorizontalAlignment.Center).Tag = ""
                .Columns.Add("ddd", 50, HorizontalAlignment.Center).Tag = ""
                .Columns.Add("AAAAAA", 50, HorizontalAlignment.Center).Tag = ""
                .Columns.Add("AAAAAA", 50, HorizontalAlignment.Center).Tag = ""
                .Columns.Add("AAAAAA", 50, HorizontalAlignment.Center).Tag = ""
                .Columns.Add("AAAAAA", 50, HorizontalAlignment.Center).Tag = ""
                .Columns.Add("AAAAAA", 50, HorizontalAlignment.Center).Tag = ""
            End With

        Catch ex As Exception
            Call WriteToErrorLog(msModuleName, "SetLists", ex.Message, Erl)
        End Try
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim tt As String
        Dim uu As String
        ' Needs at least two columns, which SetLists provides on Load; with fewer, indexing
        ' throws.
        tt = ListView1.Columns(0).Name
        uu = ListView1.Columns(1).Name

        Dim xx As oItems
        xx = New oItems(ListView1)

        ' li is replaced on each click, so each click adds a separate row; its text and two
        ' subitems fill the first three columns only.
        li = New ListViewItem
        li.Text = TextBox1.Text
        li.SubItems.Add(TextBox2.Text)
        li.SubItems.Add(TextBox3.Text)

        ListView1.Items.Add(li)

    End Sub

    Private WithEvents li As New ListViewItem
    Private Class oItems
        Private msModuleName As String = "oItems"
        Public oTextBoxes As TextBox()
        Private moDataTable As New DataTable
        Private moListView As New ListView
        ''' <summary>
        ''' Columns are numbered from 1: nine list columns give Col1 to Col9.
        ''' </summary>
        Private Sub SetDataTable()
            Try
                moDataTable.TableName = moListView.Name
                Dim i As Integer = 0
                For Each col As ColumnHeader In moListView.Columns
                    i += 1
                    moDataTable.Columns.Add("Col" & i)
                Next
            Catch ex As Exception
                Call WriteToErrorLog(msModuleName, "SetDataTable", ex.Message, Erl)
            End Try
        End Sub
        Sub New(ByRef MyListView As ListView)
            ' Must be assigned before SetDataTable, which reads this list view's columns.
            moListView = MyListView
            SetDataTable()
        End Sub
    End Class

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Refresh()
    End Sub

    Private Sub frmTest_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetLists(ListView1)
    End Sub
End Class
