<Assembly: CollectionBehavior(DisableTestParallelization:=True)> ' the jobs share the process's working folder

' Shows Form1 as the program does, in a fresh working folder, and answers its message boxes in turn.
Public Class FormJob
    ''' <summary>
    ''' Random name under the temp folder, so each job starts from an empty working folder.
    ''' </summary>
    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    ''' <summary>
    ''' Concatenated rather than combined, so the demo sits in a subfolder c: of Folder.
    ''' </summary>
    Public ReadOnly Demo As String = Folder & "/c:/focus/"
    Public ReadOnly Asked As New List(Of String)
    ReadOnly Answers As Queue(Of DialogResult)
    ''' <summary>
    ''' A Windows Forms timer ticks only while the UI thread pumps messages, as it does inside a
    ''' message box's modal loop, so it answers boxes as they appear.
    ''' </summary>
    WithEvents Clock As New Timer With {.Interval = 50}

    Sub New(ParamArray answers() As DialogResult)
        Me.Answers = New Queue(Of DialogResult)(answers)
        IO.Directory.CreateDirectory(Folder)
        ' Process-wide, hence the assembly attribute that turns off parallel tests.
        Environment.CurrentDirectory = Folder
    End Sub

    Function Show(Optional job As Action(Of Form1) = Nothing) As Form1
        Dim form As New Form1
        Clock.Start()
        form.Show()
        job?.Invoke(form)
        Clock.Stop()
        Return form
    End Function

    Function Pick(brand As String) As Form1
        Return Show(Sub(form) CType(form.Controls("BrandList"), ListBox).SelectedItem = brand)
    End Function

    Function Click(button As String) As Form1
        Return Show(Sub(form) CType(form.Controls(button), Button).PerformClick())
    End Function

    ' Focus.log's lines without the first argument, whose backslash Mono's Process.Start drops; waits for the file a while
    Function FocusLog() As String()
        ' Waits up to 100 × 100 ms, about ten seconds, since Focus runs as its own process; if the
        ' log never appears, ReadAllLines throws.
        For wait = 1 To 100
            If IO.File.Exists(Demo & "Focus.log") Then Exit For
            Threading.Thread.Sleep(100)
        Next
        ' A line "X -b | config: a.txt" becomes "-b | config: a.txt".
        Return IO.File.ReadAllLines(Demo & "Focus.log").Select(Function(line) line.Substring(line.IndexOf(" ") + 1)).ToArray()
    End Function

    Function Files(folder As String) As String()
        Return IO.Directory.GetFiles(Demo & folder).Select(AddressOf IO.Path.GetFileName).OrderBy(Function(name) name).ToArray()
    End Function

    Shared Function Served(name As String) As String
        Return IO.Path.Combine(Environment.GetEnvironmentVariable("FTP_SERVED"), name)
    End Function

    Private Sub Clock_Tick(sender As Object, e As EventArgs) Handles Clock.Tick
        ' Only boxes still at None are unanswered; ToList snapshots them because answering closes
        ' boxes and changes OpenForms.
        For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.DialogResult = DialogResult.None).ToList()
            Asked.Add(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
            ' Cancel once the queued answers run out.
            box.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.Cancel)
        Next
    End Sub
End Class
