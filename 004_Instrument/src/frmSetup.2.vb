Imports System.IO.Ports

''' <summary>
''' Setup reads IsOK after ShowDialog; closing any other way leaves it False.
''' </summary>
Public Class frmSetup
    Public IsOK As Boolean = False

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.IsOK = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.IsOK = False
        Me.Close()
    End Sub
End Class
