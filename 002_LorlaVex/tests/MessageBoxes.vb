''' <summary>
''' Answers the message boxes that open while it lives, and records each one's title and text.
''' A box with Yes and No buttons gets the answer given; any other box gets OK.
''' </summary>
Friend NotInheritable Class MessageBoxes
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly answer As DialogResult
    Private ReadOnly answered As New HashSet(Of Form)
    Private WithEvents Poll As New Timer With {.Interval = 50}

    Public Sub New(ByVal answer As DialogResult)
        Me.answer = answer
        Poll.Start()
    End Sub

    Private Sub Poll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Poll.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso answered.Add(f)).ToList()
            ' Mono draws the message itself and keeps it in the box's field msgbox_text.
            Texts.Add(box.Text & ": " & CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
            box.DialogResult = If(box.Controls.Cast(Of Control)().Any(Function(c) c.Text.Replace("&", "") = "Yes"), answer, DialogResult.OK)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Poll.Dispose()
    End Sub
End Class
