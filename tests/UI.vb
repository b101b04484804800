''' <summary>
''' Drives dialogs as a user would: the action runs on the UI thread as soon as a form of the
''' given type is open and visible (also while the code under test waits in ShowDialog).
''' </summary>
Public Module UI

    Public Sub WhenShown(Of TForm As Form)(ByVal action As Action(Of TForm))
        Dim t As New Timer()
        t.Interval = 50
        AddHandler t.Tick, Sub()
                               Dim f As TForm = Application.OpenForms.OfType(Of TForm)().FirstOrDefault(Function(x) x.Visible)
                               If f Is Nothing Then Return
                               t.Stop()
                               t.Dispose()
                               action(f)
                           End Sub
        t.Start()
    End Sub

End Module
