''' <summary>
''' Mirrors a ListView's layout into a DataTable. The constructor keeps the given list view, then
''' builds a table named after it with one column per column header, keyed by the header's Name. The
''' list view must be stored before SetDataTable runs, because that method reads it. SetTimer
''' creates a one-second Windows Forms timer whose Tick reaches moTimer_Tick through WithEvents.
''' Each step logs failures under this module's name instead of throwing them.
''' </summary>
Public Class ListViewPopulator_class



#Region "Variables"
    Private msModuleName As String = "ListViewPopulator_class"
    Private moListView As ListView
    Private moDataTable As System.Data.DataTable
    Private WithEvents moTimer As Timer
#End Region

#Region "Methods"

    Private Sub SetDataTable()
        Try
            moDataTable.TableName = moListView.Name
            For Each loColumnHeader As ColumnHeader In moListView.Columns
                moDataTable.Columns.Add(loColumnHeader.Name)
            Next loColumnHeader
        Catch ex As Exception
            modErrorHandling.WriteToErrorLog(msModuleName, "SetDataTable", ex.Message, Erl)
        End Try
    End Sub

    Private Sub SetTimer()

        Try
            moTimer = New System.Windows.Forms.Timer
            moTimer.Interval = 1000
            moTimer.Enabled = True

        Catch ex As Exception
            modErrorHandling.WriteToErrorLog(msModuleName, "SetTimer", ex.Message, Erl)
        End Try

    End Sub

#End Region
    Public Sub New(ByRef MyListView As ListView)

        Try
            'Initialising
            moListView = MyListView
            moDataTable = New Data.DataTable
            SetDataTable()
        Catch ex As Exception
            modErrorHandling.WriteToErrorLog(msModuleName, "New", ex.Message, Erl)
        End Try


    End Sub
    Private Sub moTimer_Tick(sender As Object, e As EventArgs) Handles moTimer.Tick
    End Sub
End Class
