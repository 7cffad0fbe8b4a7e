Option Strict On
Public Class frmBlank

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        'cancel
        Me.Hide()
    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Stays 0 if neither option is checked.
        Dim method As Byte

        ' Hide rather than Close keeps the form and its entered values for the next showing.
        Me.Hide()
        Try
            'specify row and col blanks, and initial value to use
            Try
                RowBlanks = Convert.ToInt16(num1.Value)
                ColBlanks = Convert.ToInt16(num2.Value)
                BlankNode = Convert.ToSingle(num3.Value)
            Catch
                ' Any conversion failure, such as a value outside Int16 range, falls back to one
                ' row, one column and value 0.
                RowBlanks = 1
                ColBlanks = 1
                BlankNode = 0
            End Try

            Mainform.sbrMain.Text = "Blanking edge nodes..."

            'first need to ensure that grid is an array
            If Not CheckGrid() Then Exit Sub
            'specify whether to use measured as center, or to use active cells around
            If opt1.Checked Then
                'use measured at edges
                method = 1
            ElseIf opt2.Checked Then
                'use active cells at edge
                method = 2
            End If
            'call routine
            GridBlank(method)

        Catch
            MsgBox("Error blanking grid", MsgBoxStyle.OkOnly)
        Finally
            ' Runs on success or error so the status bar never keeps the progress text.
            Mainform.sbrMain.Text = ""
        End Try

    End Sub

    Private Sub frmBlank_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged

    End Sub
End Class
