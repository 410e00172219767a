''' <summary>What the tests share: their data folder, and answers to the modal windows a job opens.</summary>
Module WindowAnswers

    ReadOnly Property DataFolder As String
        Get
            Return gstrAppDataPath & "\Microsoft\Crypto\KnsSurakshit"
        End Get
    End Property

    ''' <summary>An empty data folder, so that no saved setting is left from another test.</summary>
    Sub FreshDataFolder()
        If Directory.Exists(DataFolder) Then Directory.Delete(DataFolder, True)
        Directory.CreateDirectory(DataFolder)
    End Sub

    Function HistoryFile(daysAgo As Integer) As String
        Return gstrHistoryFilePath & "\" & Format(Today.AddDays(-daysAgo), "ddMMyyyy") & ".lic"
    End Function

    ''' <summary>Gives each window that opens on this thread the next answer, in turn, until disposed;
    ''' a window that opens after the last answer is closed, so that no test hangs on it.</summary>
    Function AnswerWindows(ParamArray answers As Action(Of Form)()) As IDisposable
        Dim answered As New List(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim answerCount As Integer = 0
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                Dim window As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso Not answered.Contains(f))
                If window Is Nothing Then Exit Sub
                answered.Add(window)
                answerCount += 1
                If answerCount > answers.Length Then
                    window.Close()
                Else
                    answers(answerCount - 1)(window)
                End If
            End Sub
        timer.Start()
        Return timer
    End Function

    ''' <summary>The text of a message box, which Mono's MessageBox keeps in a field of its own.</summary>
    Function MessageText(box As Form) As String
        Return box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
    End Function

    ''' <summary>Answers a save dialog with the file name, as a person types it and clicks Save.</summary>
    Sub SaveAs(dialog As Form, fileName As String)
        dialog.Controls.OfType(Of ComboBox)().First(Function(box) box.Text = "").Text = fileName
        dialog.Controls.OfType(Of Button)().First(Function(button) button.Text = "Save").PerformClick()
    End Sub

End Module
