Imports System.Reflection

''' <summary>What a driven program's script uses: find controls, click, type, answer message boxes.</summary>
Public Class Ui
    Friend Shared Script As Action(Of Form)
    Private Shared ReadOnly Seen As New HashSet(Of Form)
    Private Shared ReadOnly Answers As New Queue(Of DialogResult)

    Public Shared Sub Log(text As String)
        Console.Out.WriteLine(text.Replace(vbCrLf, " ").Replace(vbLf, " "))
        Console.Out.Flush()
    End Sub

    ''' <summary>The script for a run whose windows the test only closes.</summary>
    Public Shared Sub CloseWindow(f As Form)
        f.Close()
    End Sub

    ''' <summary>The next message box is answered with this button (otherwise OK / Yes).</summary>
    Public Shared Sub Answer(result As DialogResult)
        Answers.Enqueue(result)
    End Sub

    Friend Shared Sub Tick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible OrElse Seen.Contains(f) Then Continue For
            Seen.Add(f)
            If f.GetType().Name = "MessageBoxForm" Then
                Dim text = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                Log("MSG " & f.Text & ": " & text)
                Dim wanted = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.None)
                Dim buttons = All(f).OfType(Of Button)().ToList()
                Dim b = buttons.FirstOrDefault(Function(x) wanted <> DialogResult.None AndAlso x.DialogResult = wanted)
                If b Is Nothing Then b = buttons.FirstOrDefault(Function(x) x.DialogResult = DialogResult.OK OrElse x.DialogResult = DialogResult.Yes)
                If b Is Nothing Then b = buttons.First()
                b.PerformClick()
            Else
                Log("FORM " & f.GetType().Name & ": " & f.Text)
                ' Run outside the tick: Mono's timer doesn't tick again until its handler returns,
                ' and the script's own message boxes must still be answered.
                Dim form = f
                f.BeginInvoke(New MethodInvoker(Sub()
                                                    Try
                                                        Script(form)
                                                    Catch ex As Exception
                                                        Log("SCRIPT FAILED " & If(ex.InnerException, ex).ToString())
                                                        form.Close()
                                                    End Try
                                                End Sub))
            End If
        Next
    End Sub

    Public Shared Iterator Function All(c As Control) As IEnumerable(Of Control)
        For Each child As Control In c.Controls
            Yield child
            For Each x In All(child)
                Yield x
            Next
        Next
    End Function

    ''' <summary>A control or component of the form by its field name.</summary>
    Public Shared Function Field(f As Object, name As String) As Object
        Dim t = f.GetType()
        Do While t IsNot Nothing
            Dim fi = t.GetField("_" & name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance)
            If fi Is Nothing Then fi = t.GetField(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static)
            If fi IsNot Nothing Then Return fi.GetValue(f)
            t = t.BaseType
        Loop
        Throw New ArgumentException("no field " & name)
    End Function

    Public Shared Sub Click(f As Form, name As String)
        Dim c = Field(f, name)
        If TypeOf c Is ToolStripItem Then CType(c, ToolStripItem).PerformClick() Else CType(c, Button).PerformClick()
    End Sub

    Public Shared Sub SetText(f As Form, name As String, text As String)
        CType(Field(f, name), Control).Text = text
    End Sub

    ''' <summary>Calls a method of the form (an event handler, say) by name.</summary>
    Public Shared Function Invoke(f As Object, name As String, ParamArray args As Object()) As Object
        Dim m = f.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static)
        Return m.Invoke(f, args)
    End Function
End Class
