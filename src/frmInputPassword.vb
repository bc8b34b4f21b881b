''' <summary>
''' Modal dialog that asks the current Windows user for a password and hands it back through the
''' ByRef argument. The function's result says whether the user accepted it. mbOK is cleared on each
''' call and set only when Enter or the button is used with non-empty text, so closing the dialog
''' any other way returns False.
''' </summary>
Public Class frmInputPassword

    Private ReadOnly msModuleName As String = "frmInputPassword"
    Private mbOK As Boolean = False

    Private Sub frmInputPassword_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Public Function LoadTheForm(ByRef sPassword As String, ByRef CallingForm As System.Windows.Forms.Form) As Boolean
        Dim bRet As Boolean = False
        Try
            ' Resetting here lets the same form instance be reused without a previous acceptance
            ' leaking into this call.
            mbOK = False
            lblName.Text = "Password for " & My.User.Name
            Me.ShowDialog(CallingForm)
            ' Read after ShowDialog returns whatever way the dialog closed, so callers must check
            ' the returned flag before trusting sPassword.
            sPassword = txtPassword.Text
            bRet = mbOK
        Catch ex As Exception
            Call WriteToErrorLog(msModuleName, "LoadTheForm", ex.Message, Erl())
        End Try
        Return bRet
    End Function

    Private Sub cmdEnter_Click(sender As Object, e As EventArgs) Handles cmdEnter.Click
        Try
            If txtPassword.Text <> "" Then
                mbOK = True
                Me.Close()
            Else
                MsgBox("Invalid Password")
            End If
        Catch ex As Exception
            Call WriteToErrorLog(msModuleName, "cmdEnter_Click", ex.Message, Erl())
        End Try
    End Sub

    Private Sub txtPassword_TextChanged(sender As Object, e As EventArgs) Handles txtPassword.TextChanged

    End Sub

    Private Sub txtPassword_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPassword.KeyUp
        Try
            If e.KeyCode = Keys.Enter Then
                ' The Enter key reuses the button's logic; passing Nothing works because the
                ' handler never reads its arguments.
                Call cmdEnter_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            Call WriteToErrorLog(msModuleName, "txtPassword_KeyUp", ex.Message, Erl())
        End Try
    End Sub
End Class
