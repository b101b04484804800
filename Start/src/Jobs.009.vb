Partial Public Module Jobs

    <Job("J009.1", "A grid with the Windows XP Blue style applied", NeedsDatabase:=False)> _
    Public Sub J009_1(ByVal args() As String)
        ' Both style jobs share ShowStyledGrid and differ only in the theme object passed.
        ShowStyledGrid(New Xceed.Grid.UIStyle.WindowsXP.Blue.WindowsXPBlue())
    End Sub

    <Job("J014.1", "A grid with the Windows XP Silver style applied", NeedsDatabase:=False)> _
    Public Sub J014_1(ByVal args() As String)
        ShowStyledGrid(New Xceed.Grid.UIStyle.WindowsXP.Silver.WindowsXPSilver())
    End Sub

    ''' <summary>Shows a grid of the style's own parts and colours, with the style applied.</summary>
    Private Sub ShowStyledGrid(ByVal theme As Xceed.Grid.UIStyle.WindowsXP.WindowsXPTheme)
        Dim frm As New Form
        Dim grid As New Xceed.Grid.GridControl
        frm.Text = theme.ThemeName
        grid.Dock = DockStyle.Fill
        frm.Controls.Add(grid)
        grid.Columns.Add(New Xceed.Grid.Column("Part", GetType(String)))
        grid.Columns.Add(New Xceed.Grid.Column("BackColor", GetType(String)))
        grid.Columns.Add(New Xceed.Grid.Column("ForeColor", GetType(String)))
        ' Three parts of the theme are listed. Each colour becomes text through
        ' ColorTranslator.ToHtml, which yields a colour name for known colours and #RRGGBB
        ' otherwise.
        For Each part As KeyValuePair(Of String, Xceed.Grid.VisualGridElementStyle) In New Dictionary(Of String, Xceed.Grid.VisualGridElementStyle) From {{"Grid", theme.Grid}, {"ColumnManagerRow", theme.ColumnManagerRow}, {"FixedFooter", theme.FixedFooter}}
            ' AddNew leaves the row in edit mode until EndEdit commits it.
            Dim row As Xceed.Grid.DataRow = grid.DataRows.AddNew()
            row.Cells("Part").Value = part.Key
            row.Cells("BackColor").Value = Drawing.ColorTranslator.ToHtml(part.Value.BackColor)
            row.Cells("ForeColor").Value = Drawing.ColorTranslator.ToHtml(part.Value.ForeColor)
            row.EndEdit()
        Next
        ' The printed colours were read from the theme itself before the stylesheet is applied to
        ' the grid.
        grid.ApplyStyleSheet(theme)
        frm.ShowDialog()
    End Sub

End Module
