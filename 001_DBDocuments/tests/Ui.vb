Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a test on a thread of its own with the program's main window, its default instance, shown
''' as the program shows it, and closes it afterwards.
''' </summary>
Module Ui

    Sub OnMainForm(ByVal body As Action(Of MainForm))
        Dim failure As Exception = Nothing
        Dim thread As New Thread(
            Sub()
                Try
                    Dim form As MainForm = Global.DBDocuments.My.MyProject.Forms.MainForm
                    form.Show()
                    WaitFor(Function() form.frmlogo Is Nothing)
                    body(form)
                    For Each open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                        If open IsNot form Then open.Close()
                    Next
                    form.Changed = False
                    form.Close()
                Catch ex As Exception
                    failure = ex
                End Try
            End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        thread.Join()
        If failure IsNot Nothing Then Throw New Exception(failure.ToString(), failure)
    End Sub

    Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While Not condition()
            Assert.True(watch.ElapsedMilliseconds < 15000, "timed out")
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' A private part of the form, as the user reaches it on the screen.
    ''' </summary>
    Function Part(Of T)(ByVal form As MainForm, ByVal name As String) As T
        Return CType(GetType(MainForm).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), T)
    End Function

    Sub Raise(ByVal form As MainForm, ByVal handler As String, ByVal e As EventArgs)
        GetType(MainForm).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Public).Invoke(form, New Object() {form, e})
    End Sub

    ''' <summary>
    ''' Answers the next modal form whose type name holds name (a message box, a dialog) with result;
    ''' the list gets the texts it showed.
    ''' </summary>
    Function Answer(ByVal name As String, ByVal result As DialogResult) As List(Of String)
        Dim answered As New List(Of String)
        Dim timer As New Windows.Forms.Timer()
        timer.Interval = 50
        AddHandler timer.Tick,
            Sub()
                For Each open As Form In Application.OpenForms
                    If open.Modal AndAlso open.GetType().Name.Contains(name) Then
                        timer.Stop()
                        answered.AddRange(open.Controls.Cast(Of Control)().Select(Function(c) c.Text))
                        open.DialogResult = result
                        Return
                    End If
                Next
            End Sub
        timer.Start()
        Return answered
    End Function

    Function OpenForm(Of T As Form)() As T
        WaitFor(Function() Application.OpenForms.OfType(Of T)().Any())
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

End Module
