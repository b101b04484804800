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

    ''' <summary>
    ''' The visible controls of f that stick out of its client area or overlap another one (by
    ''' name), so a test can see that every field of a dialog can be seen and typed in.
    ''' </summary>
    Public Function Overlapping(ByVal f As Form) As List(Of String)
        Dim c As List(Of Control) = f.Controls.Cast(Of Control)().Where(Function(x) x.Visible).ToList()
        Return c.Where(Function(a) Not f.ClientRectangle.Contains(a.Bounds) OrElse c.Any(Function(b) b IsNot a AndAlso a.Bounds.IntersectsWith(b.Bounds))).Select(Function(a) a.Name).ToList()
    End Function

End Module
