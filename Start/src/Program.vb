''' <summary>
''' The program's start: opens the database of its settings, loads the user it works as,
''' then runs one job of the suite by its ID (Start J019.6). No arguments: lists the commands.
''' </summary>
Public Module Program

    Public DBWork As SqlConnection
    Public UserLogin As BNH_SECURYTY05.BSNguoiDung
    Public ConnectionString As String = My.Settings.ConnectionString

    <STAThread()> _
    Public Function Main(ByVal args() As String) As Integer
        Application.EnableVisualStyles()
        Dim mJob As Reflection.MethodInfo = Nothing
        If args.Length > 0 Then mJob = FindJob(args(0))
        If mJob Is Nothing Then
            Console.WriteLine("Start <command> [arguments]")
            For Each m As Reflection.MethodInfo In ListJobs()
                Dim a As JobAttribute = m.GetCustomAttributes(GetType(JobAttribute), False)(0)
                Console.WriteLine("  {0,-8} {1}", a.ID, a.Text)
            Next
            Return If(args.Length = 0, 0, 2)
        End If
        Dim attr As JobAttribute = mJob.GetCustomAttributes(GetType(JobAttribute), False)(0)
        If attr.NeedsDatabase Then
            DBWork = New SqlConnection(ConnectionString)
            DBWork.Open()
            UserLogin = LoadUser(DBWork, My.Settings.UserID)
        End If
        Dim rest(Math.Max(args.Length - 2, -1)) As String
        If args.Length > 1 Then Array.Copy(args, 1, rest, 0, args.Length - 1)
        mJob.Invoke(Nothing, New Object() {rest})
        Return 0
    End Function

    Public Function ListJobs() As List(Of Reflection.MethodInfo)
        Return GetType(Jobs).GetMethods().Where(Function(m) m.IsDefined(GetType(JobAttribute), False)) _
            .OrderBy(Function(m) CType(m.GetCustomAttributes(GetType(JobAttribute), False)(0), JobAttribute).ID).ToList()
    End Function

    Public Function FindJob(ByVal id As String) As Reflection.MethodInfo
        Return ListJobs().FirstOrDefault(Function(m) String.Equals(CType(m.GetCustomAttributes(GetType(JobAttribute), False)(0), JobAttribute).ID, id, StringComparison.OrdinalIgnoreCase))
    End Function

End Module

''' <summary>
''' Marks a command of the start: its job ID and its help text.
''' </summary>
<AttributeUsage(AttributeTargets.Method)> _
Public Class JobAttribute
    Inherits Attribute
    Public ID As String
    Public Text As String
    Public NeedsDatabase As Boolean = True
    Public Sub New(ByVal ID As String, ByVal Text As String)
        Me.ID = ID
        Me.Text = Text
    End Sub
End Class
