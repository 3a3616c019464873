''' <summary>
''' Dialog form whose IsOK field tells the caller, after closing, whether OK dismissed it.
''' </summary>
Public Class frmSetup
    ''' <summary>
    ''' Stays False unless OK is clicked, so Cancel or any other close reads as cancel.
    ''' </summary>
    Public IsOK As Boolean = False

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        IsOK = True
        Me.Close()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub
End Class
