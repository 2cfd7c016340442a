Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Helpers for driving the forms: pumping messages, private members, closing message dialogs.</summary>
Public Module Ui
    ''' <summary>Pumps messages for the given time.</summary>
    Public Sub Pump(ByVal milliseconds As Integer)
        Dim until As Date = Date.Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop While Date.Now < until
    End Sub

    Public Function Field(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    Public Sub SetField(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(target, value)
    End Sub

    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    ''' <summary>
    ''' Runs an action that opens modal dialogs; each dialog of the given type that opens is passed to
    ''' onDialog (while it is shown) and then closed. Returns the texts of the labels of the dialogs seen.
    ''' </summary>
    Public Function WithDialogs(Of T As Form)(ByVal action As Action, Optional ByVal onDialog As Action(Of T) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If TypeOf f Is T AndAlso f.Visible AndAlso Not f.IsDisposed Then
                        seen.Add(String.Join(" ", f.Controls.OfType(Of Label)().Select(Function(l) l.Text)))
                        If onDialog IsNot Nothing Then onDialog(CType(f, T))
                        f.Close()
                    End If
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return seen
    End Function

    Public Sub SetLink(ByVal up As Boolean)
        For Each dev As String In {"v0", "v1"}
            Using p As Process = Process.Start(New ProcessStartInfo("ip", "link set " & dev & If(up, " up", " down")) With {.UseShellExecute = False})
                p.WaitForExit()
                Assert.Equal(0, p.ExitCode)
            End Using
        Next
        Threading.Thread.Sleep(300)
    End Sub
End Module
