Public Class frmSetup

    ''' <summary>
    ''' Set only by OK; Setup reads it after the dialog closes.
    ''' </summary>
    Public IsOK As Boolean
    Private Sub ok_Click(sender As Object, e As EventArgs) Handles ok.Click
        IsOK = True
        Me.Close()

    End Sub

    Private Sub cancel_Click(sender As Object, e As EventArgs) Handles cancel.Click
        Me.Close()

    End Sub


End Class
