Public Class InhoudsPaneel
    Inherits TableLayoutPanel
    Public Sub New()
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.UserMouse Or
                    ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        Me.UpdateStyles()
        Me.DoubleBuffered = True
        Me.RowCount = 1
        Me.ColumnCount = 2
        Me.Anchor = AnchorStyles.None
        ' The two 50 % columns split the width evenly, one board per column.
        Me.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50.0))
        Me.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50.0))
        Me.AutoSize = True
        Me.Dock = DockStyle.None
        ' Not docked and without margin, so the bounds that the form sets on resize hold and the
        ' AutoSize form does not grow past them.
        Me.Margin = New Padding(0)
    End Sub
End Class
