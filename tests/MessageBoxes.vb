''' <summary>
''' Runs an action while a 100 ms timer looks through the open forms. Any form with a private
''' msgbox_text field counts as a message box: its text is recorded in order and the box is closed,
''' so the action goes on. The timer is disposed even when the action throws.
''' </summary>
Module MessageBoxes
    ''' <summary>
    ''' Runs action and closes every message box that it shows; returns their texts in order.
    ''' </summary>
    Function Answer(action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    Dim text = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    If text IsNot Nothing Then
                        texts.Add(text.GetValue(box))
                        box.Close()
                    End If
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return texts
    End Function
End Module
