' Shows Form1 as the program does, in a fresh working folder, and answers its message boxes in turn.
Public Class FormJob
    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    Public ReadOnly Asked As New List(Of String)
    ReadOnly Answers As Queue(Of DialogResult)
    WithEvents Clock As New Timer With {.Interval = 50}

    Sub New(ParamArray answers() As DialogResult)
        Me.Answers = New Queue(Of DialogResult)(answers)
        IO.Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
    End Sub

    Function Show() As Form1
        Dim form As New Form1
        Clock.Start()
        form.Show()
        Return form
    End Function

    Private Sub Clock_Tick(sender As Object, e As EventArgs) Handles Clock.Tick
        For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.DialogResult = DialogResult.None).ToList()
            Asked.Add(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
            box.DialogResult = Answers.Dequeue()
        Next
    End Sub
End Class
