Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Answers the modal windows (message boxes, dialogs) that the code under test opens, in order,
''' and keeps the text of each message box. A window with no answer queued gets its OK pressed.
''' </summary>
Public NotInheritable Class Dialogs
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly answers As New Queue(Of Action(Of Form))
    Private ReadOnly seen As New HashSet(Of Form)
    Private ReadOnly handled As New HashSet(Of Form)
    Private WithEvents tmr As New Timer With {.Interval = 50, .Enabled = True}

    ''' <summary>Presses the button with this text on the next modal window.</summary>
    Public Function Press(buttonText As String) As Dialogs
        Return Answer(Sub(f) Click(f, buttonText))
    End Function

    ''' <summary>Hands the next modal window to the given action.</summary>
    Public Function Answer(action As Action(Of Form)) As Dialogs
        answers.Enqueue(action)
        Return Me
    End Function

    ''' <summary>Types a path into the next file dialog and presses its Open or Save button.</summary>
    Public Function ChooseFile(dialog As FileDialog, path As String) As Dialogs
        Return Answer(Sub(f)
                          Dim box = GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance)
                          DirectCast(box.GetValue(dialog), ComboBox).Text = path
                          Click(f, If(TypeOf dialog Is SaveFileDialog, "Save", "Open"))
                      End Sub)
    End Function

    Public Shared Sub Click(f As Control, buttonText As String)
        For Each c As Control In f.Controls
            If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = buttonText Then
                DirectCast(c, Button).PerformClick()
                Return
            End If
            If c.HasChildren Then Click(c, buttonText)
        Next
    End Sub

    Private Sub tmr_Tick(sender As Object, e As EventArgs) Handles tmr.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            ' A window is answered on the tick after it is first seen, once it has settled.
            If f.Modal AndAlso f.Visible AndAlso Not seen.Add(f) AndAlso handled.Add(f) Then
                Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                If text IsNot Nothing Then Messages.Add(CStr(text.GetValue(f)))
                ' A file dialog shows the same window each time: forget it once it is hidden.
                Dim forget As EventHandler = Nothing
                forget = Sub(o, ev)
                             If f.Visible Then Return
                             seen.Remove(f)
                             handled.Remove(f)
                             RemoveHandler f.VisibleChanged, forget
                         End Sub
                AddHandler f.VisibleChanged, forget
                Dim action As Action(Of Form) = If(answers.Count > 0, answers.Dequeue(), Sub(w) Click(w, "OK"))
                ' Answered from the message loop, not from this tick, so that a window the answer
                ' opens in turn gets its own tick.
                f.BeginInvoke(action, f)
                Return
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmr.Dispose()
    End Sub
End Class
