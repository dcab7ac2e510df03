Imports System.Runtime.ExceptionServices

''' <summary>
''' Drives modal windows the way a person would: each step runs on a timer tick inside the window's
''' own message loop, so a step that opens a nested box lets the next step answer it. When the steps
''' are done, or one fails, every window left open is closed.
''' </summary>
Friend Module Modal
    Public ReadOnly MessageBoxes As New List(Of String)

    Public Sub RunModal(show As Action, ParamArray steps As Action())
        Dim done = 0
        Dim failure As ExceptionDispatchInfo = Nothing
        MessageBoxes.Clear()
        Using timer As New Timer With {.Interval = 250}
            AddHandler timer.Tick,
                Sub()
                    If done < steps.Length AndAlso failure Is Nothing Then
                        ' Posted, so that the tick ends and the timer ticks again inside a box the step opens.
                        Dim [step] = steps(done)
                        done += 1
                        Threading.SynchronizationContext.Current.Post(
                            Sub()
                                Try
                                    [step]()
                                Catch ex As Exception
                                    failure = ExceptionDispatchInfo.Capture(ex)
                                End Try
                            End Sub, Nothing)
                    Else
                        For Each form In OpenForms().AsEnumerable().Reverse()
                            form.Close()
                        Next
                    End If
                End Sub
            timer.Start()
            show()
        End Using
        failure?.Throw()
    End Sub

    Public Function OpenForms() As List(Of Form)
        Return Application.OpenForms.Cast(Of Form).ToList()
    End Function

    Public Function Find(Of T As Control)(name As String) As T
        Return OpenForms().SelectMany(Function(f) f.Controls.Find(name, True)).OfType(Of T).First()
    End Function

    ''' <summary>Answers the message box on top, keeping its text (Mono keeps it in msgbox_text).</summary>
    Public Sub AnswerMessageBox(answer As DialogResult)
        Dim box = OpenForms().Last(Function(f) f.GetType().Name = "MessageBoxForm")
        Dim field = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        MessageBoxes.Add(If(field Is Nothing, box.Text, CStr(field.GetValue(box))))
        box.DialogResult = answer
    End Sub

    Public Sub ClickRibbon(caption As String)
        Dim items = OpenForms().SelectMany(Function(f) f.Controls.OfType(Of ToolStrip)).SelectMany(Function(s) s.Items.Cast(Of ToolStripItem))
        Dim item = items.Concat(items.OfType(Of ToolStripDropDownItem).SelectMany(Function(d) d.DropDownItems.Cast(Of ToolStripItem))).First(Function(i) i.Text = caption)
        item.PerformClick()
    End Sub
End Module
