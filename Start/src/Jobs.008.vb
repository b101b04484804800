''' <summary>
''' 008_LibWFXDemoVB, the passport-scan screen (FormDemo): the in-house guest list and the scanner.
''' The screen works on the program's connection as the start's user; the scanner is the stand-in
''' device of stubs/LibWFX, whose paper is the image file LIBWFX_IMAGE and whose recognized text is
''' the file LIBWFX_DOCUMENT.
''' </summary>
Partial Public Module Jobs

    <Job("J008.1", "Passport scan: J008.1 [image file] [document text file] puts the passport in the scanner stand-in, then FormDemo: pick the guest, Start scans and updates the guest and stores the image")> _
    Public Sub J008_1(ByVal args() As String)
        If args.Length > 0 Then Environment.SetEnvironmentVariable("LIBWFX_IMAGE", IO.Path.GetFullPath(args(0)))
        If args.Length > 1 Then Environment.SetEnvironmentVariable("LIBWFX_DOCUMENT", IO.Path.GetFullPath(args(1)))
        J008_2(args)
    End Sub

    <Job("J008.2", "In-house guests: FormDemo shows all, searches by room, reservation or group code; column widths are remembered")> _
    Public Sub J008_2(ByVal args() As String)
        LibWFXDemo_VB.mMain.SQLOpen = DBWork
        LibWFXDemo_VB.mMain.mObjUserLogin = UserLogin
        LibWFXDemo_VB.mMain.mObjINIApp.ServerName = DBWork.DataSource
        LibWFXDemo_VB.mMain.mObjINIApp.DatabaseName = DBWork.Database
        Dim frm As New LibWFXDemo_VB.FormDemo
        frm.ShowDialog()
    End Sub

End Module
