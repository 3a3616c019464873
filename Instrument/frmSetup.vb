''' <summary>
''' Dialog form whose public IsOK flag records whether it was closed through OK.
''' </summary>
Public Class frmSetup
    ''' <summary>
    ''' Stays False on Cancel or any close other than OK.
    ''' </summary>
    Public IsOK As Boolean = False

    Private Sub frmSetup_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        IsOK = True
        Me.Close()
    End Sub

End Class
