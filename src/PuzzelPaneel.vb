''' <summary>
''' A square grid panel of DIMENSIE by DIMENSIE equal cells that fills its parent, paints itself
''' with double buffering and takes no dropped data.
''' </summary>
Public Class PuzzelPaneel
    Inherits TableLayoutPanel
    Public Sub New()
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.UserMouse Or
                    ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        Me.UpdateStyles()

        Me.RowCount = DIMENSIE
        Me.ColumnCount = DIMENSIE
        Me.AutoSize = True
        Me.Dock = DockStyle.Fill

        ' Each of the three column and row styles takes 100 / DIMENSIE percent, 33.33 with
        ' DIMENSIE = 3, so one style per row and column adds up to 100.
        Me.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0 / DIMENSIE))
        Me.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0 / DIMENSIE))
        Me.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0 / DIMENSIE))

        Me.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0 / DIMENSIE))
        Me.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0 / DIMENSIE))
        Me.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0 / DIMENSIE))

        ' A 40-pixel margin on every side keeps the grid apart from its neighbours in the parent
        ' layout.
        Me.Margin = New Padding(40)

        Me.DoubleBuffered = True
        Me.AllowDrop = False
    End Sub
End Class
