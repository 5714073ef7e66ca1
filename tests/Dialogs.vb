<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Runs an action on Form1 and answers the dialog boxes that open meanwhile, as a user would: a
' DialogResult answers a message box; a path is typed into a file dialog, which is then accepted.
Friend Module Dialogs
    Function Answer(action As Action, ParamArray answers() As Object) As List(Of String)
        Dim captions As New List(Of String)
        Dim queue As New Queue(Of Object)(answers)
        Dim handled As New HashSet(Of Form), seen As New HashSet(Of Form)
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    Dim box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(o) o.Modal AndAlso Not handled.Contains(o))
                    ' A box is answered on the tick after it is first seen, once it has settled.
                    If box Is Nothing OrElse seen.Add(box) Then Return
                    handled.Add(box)
                    captions.Add(box.Text)
                    Dim reply As Object = If(queue.Count > 0, queue.Dequeue(), DialogResult.OK)
                    If TypeOf reply Is String Then
                        Dim fileName As ComboBox = AllControls(box).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                        fileName.Text = CStr(reply)
                        CType(box.AcceptButton, Button).PerformClick()
                    Else
                        box.DialogResult = CType(reply, DialogResult)
                    End If
                End Sub
            timer.Start()
            action()
        End Using
        Return captions
    End Function

    Private Function AllControls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function
End Module
