''' <summary>Runs the windows under test on the test's own thread, as the start does.</summary>
Module Ui
    ''' <summary>Pumps the message loop until done() holds or ms have passed; returns done().</summary>
    Function Pump(ByVal done As Func(Of Boolean), Optional ByVal ms As Integer = 15000) As Boolean
        Dim clock = Diagnostics.Stopwatch.StartNew()
        While Not done() AndAlso clock.ElapsedMilliseconds < ms
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
        Return done()
    End Function

    Sub Wait(ByVal ms As Integer)
        Pump(Function() False, ms)
    End Sub

    ''' <summary>
    ''' Answers the next file dialog that opens: types path into its file name box and presses its
    ''' OK button, or presses Cancel when path is Nothing. It answers on a tick after the one that
    ''' first saw the dialog shown, so the dialog is up and closes through its own loop.
    ''' </summary>
    Sub AnswerFileDialog(ByVal path As String)
        Dim watch As New Timer With {.Interval = 50}
        Dim seen As Form = Nothing
        AddHandler watch.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If f.Modal AndAlso f.Visible Then
                        If seen IsNot f Then seen = f : Return
                        watch.Dispose()
                        Dim all = Controls(f).ToList()
                        If path IsNot Nothing Then all.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                        f.AcceptButton.PerformClick()
                        If path Is Nothing Then f.CancelButton.PerformClick()
                        Return
                    End If
                Next
            End Sub
        watch.Start()
    End Sub

    Function Controls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Controls(c)))
    End Function
End Module
