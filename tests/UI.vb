''' <summary>
''' Drives dialogs as a user would: the action runs on the UI thread as soon as a form of the
''' given type is open and visible (also while the code under test waits in ShowDialog). A form
''' that has not come within 20 seconds is no longer waited for.
''' </summary>
Public Module UI

    Public Sub WhenShown(Of TForm As Form)(ByVal action As Action(Of TForm))
        Dim t As New Timer()
        Dim till As Date = Date.Now.AddSeconds(20)
        t.Interval = 50
        AddHandler t.Tick, Sub()
                               Dim f As TForm = Application.OpenForms.OfType(Of TForm)().FirstOrDefault(Function(x) x.Visible)
                               If f Is Nothing AndAlso Date.Now < till Then Return
                               t.Stop()
                               t.Dispose()
                               If f IsNot Nothing Then action(f)
                           End Sub
        t.Start()
    End Sub

End Module
