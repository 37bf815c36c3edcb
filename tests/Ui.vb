' Test helper: runs code that may show message boxes or modal dialogs, and answers them.
' Mono's MessageBox is a Form in Application.OpenForms: a timer on the UI thread closes it.
Public Module Ui

    ''' <summary>Texts of the message boxes closed by the last Run (caption, then message).</summary>
    Public ReadOnly Messages As New List(Of String)

    ''' <summary>Runs action; every message box it shows is recorded and closed with answer.
    ''' onDialog, when given, is called with any other modal form that opens (to fill and close it).</summary>
    Public Sub Run(action As Action, Optional answer As DialogResult = DialogResult.OK,
                   Optional onDialog As Action(Of Form) = Nothing)
        Messages.Clear()
        Dim seen As New HashSet(Of Form), boxes As New List(Of Form)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick,
            Sub()
                seen.RemoveWhere(Function(s) Not s.Visible)  ' a default-instance dialog may be shown again
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If Not f.Visible OrElse seen.Contains(f) Then Continue For
                    If f.GetType().Name.Contains("MessageBox") Then
                        seen.Add(f)
                        boxes.Add(f)
                        Messages.Add(f.Text & ": " & MessageText(f))
                        f.DialogResult = answer
                        f.Close()
                    ElseIf f.Modal AndAlso onDialog IsNot Nothing Then
                        seen.Add(f)
                        f.BeginInvoke(onDialog, f)  ' after the tick, so message boxes it raises are closed too
                    End If
                Next
            End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
            boxes.ForEach(Sub(b) b.Dispose())  ' now, while their owners stand (a finalizer would lay out a finalized owner)
        End Try
    End Sub

    ''' <summary>Calls a form's handler by name (a Leave check), closing the message boxes it shows.</summary>
    Public Sub Leave(f As Form, handler As String)
        Run(Sub() f.GetType().GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty}))
    End Sub

    ''' <summary>What the host stand-in holds, one "kind coordinates text cColour" line an entity.</summary>
    Public Function Ents() As String()
        Return MDrafWin.Host.Entities.Select(Function(e) e.Kind & " " & String.Join(" ", If(e.P, {}).Select(Function(d) Math.Round(d, 3) + 0.0)) & " " & e.Text & " c" & e.Color).ToArray()
    End Function

    Private Function MessageText(f As Form) As String
        Dim fi = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If fi IsNot Nothing Then Return CStr(fi.GetValue(f))
        Return String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text))
    End Function

End Module
