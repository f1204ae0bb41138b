''' <summary>
''' Draws a square tile with four edge numbers. Each number colors the triangle that runs from its
''' side to the center, and the number is written in its own foreground color near that side. All
''' drawing happens in the Paint handler of the inner PictureBox doek, which fills the control,
''' because the control's own painting is switched off. Resizing, Enabled and Cijfers repaint the
''' tile by invalidating doek. A tile starts hidden unless it is built with four numbers. Mouse
''' movement over doek is raised as this control's MouseMove.
''' </summary>
Public Class TetraVexVakControl

#Region "vars"
    Private WithEvents doek As New PictureBox()
    Private _cijferlinks As Integer
    Private _cijferboven As Integer
    Private _cijferrechts As Integer
    Private _cijferonder As Integer
    Private _verborgen As Boolean
#End Region

#Region "control"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        BorderStyle = BorderStyle.None
        doek.BorderStyle = BorderStyle.None

        AllowDrop = True
        Dock = DockStyle.Fill
        Margin = New Padding(0)

        ' This overrides the None set a few lines earlier, so doek's single line is the tile's
        ' only visible border.
        doek.BorderStyle = BorderStyle.FixedSingle
        doek.Dock = DockStyle.Fill
        doek.Enabled = False
        ' Drops are accepted by the tile itself and not by doek, even though doek covers the whole
        ' control.
        doek.AllowDrop = False

        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint, True)
        UpdateStyles()

        ' With no numbers given, the tile starts hidden, so doek_Paint draws nothing and only
        ' doek's border shows.
        _verborgen = True

        Controls.Add(doek)

    End Sub

    Public Sub New(ByVal cijferlinks As Integer, ByVal cijferboven As Integer, ByVal cijferrechts As Integer, ByVal cijferonder As Integer)
        Me.New()

        ' Me.New runs first so doek is already built. The tile is then made visible, because this
        ' tile has real numbers.
        _verborgen = False

        _cijferlinks = cijferlinks
        _cijferrechts = cijferrechts
        _cijferboven = cijferboven
        _cijferonder = cijferonder

    End Sub


    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)

        MyBase.OnResize(e)

        ' The triangles and text positions are computed from doek's current size at paint time, so
        ' every resize needs a repaint.
        doek.Invalidate()

    End Sub

    ''' <summary>
    ''' Not calling MyBase.OnPaint also means that Paint handlers attached to this control are never
    ''' raised.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        'NIET ZELF PAINTEN!!!

    End Sub

    ''' <summary>
    ''' Each number is used as an index into TetraVexConstants.TetraVexCijfers, so it must lie
    ''' within that collection's range. Text is placed at 1/6 and 5/6 of the size. For a 120x90
    ''' doek, the right number is centered at x = 120*5\6 = 100 and y = 90\2 = 45, and the top
    ''' number is centered at x = 60 and y = 90\6 = 15.
    ''' </summary>
    Private Sub doek_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles doek.Paint

        If Not _verborgen Then

            Dim _graph As Graphics = e.Graphics

            Dim _stringsize As SizeF

            ' One brush is reused for all eight fills and texts by changing its Color, and both
            ' the brush and the font are disposed at End Using.
            Using _kwast As New SolidBrush(TetraVexConstants.TetraVexCijfers(_cijferboven).Achtergrondkleur), _lettertype As New Font("Arial", 15, FontStyle.Bold)

                _graph.FillPolygon(_kwast, New Point() {New Point(0, 0), New Point(doek.Width \ 2, doek.Height \ 2), New Point(doek.Width, 0)})

                _kwast.Color = TetraVexConstants.TetraVexCijfers(_cijferlinks).Achtergrondkleur

                _graph.FillPolygon(_kwast, New Point() {New Point(0, 0), New Point(doek.Width \ 2, doek.Height \ 2), New Point(0, doek.Height)})

                _kwast.Color = TetraVexConstants.TetraVexCijfers(_cijferonder).Achtergrondkleur

                _graph.FillPolygon(_kwast, New Point() {New Point(0, doek.Height), New Point(doek.Width \ 2, doek.Height \ 2), New Point(doek.Width, doek.Height)})

                _kwast.Color = TetraVexConstants.TetraVexCijfers(_cijferrechts).Achtergrondkleur

                _graph.FillPolygon(_kwast, New Point() {New Point(doek.Width, 0), New Point(doek.Width \ 2, doek.Height \ 2), New Point(doek.Width, doek.Height)})

                _stringsize = _graph.MeasureString(_cijferboven.ToString, _lettertype)
                _kwast.Color = TetraVexConstants.TetraVexCijfers(_cijferboven).Voorgrondkleur
                _graph.DrawString(_cijferboven.ToString, _lettertype, _kwast, doek.Width \ 2 - _stringsize.Width / 2, (doek.Height \ 6) - _stringsize.Height / 2)

                _stringsize = _graph.MeasureString(_cijferlinks.ToString, _lettertype)
                _kwast.Color = TetraVexConstants.TetraVexCijfers(_cijferlinks).Voorgrondkleur
                _graph.DrawString(_cijferlinks.ToString, _lettertype, _kwast, (doek.Width \ 6) - _stringsize.Width / 2, doek.Height \ 2 - _stringsize.Height / 2)

                _stringsize = _graph.MeasureString(_cijferrechts.ToString, _lettertype)
                _kwast.Color = TetraVexConstants.TetraVexCijfers(_cijferrechts).Voorgrondkleur
                _graph.DrawString(_cijferrechts.ToString, _lettertype, _kwast, (doek.Width * 5 \ 6) - _stringsize.Width / 2, doek.Height \ 2 - _stringsize.Height / 2)

                _stringsize = _graph.MeasureString(_cijferonder.ToString, _lettertype)
                _kwast.Color = TetraVexConstants.TetraVexCijfers(_cijferonder).Voorgrondkleur
                _graph.DrawString(_cijferonder.ToString, _lettertype, _kwast, doek.Width \ 2 - _stringsize.Width / 2, (doek.Height * 5 \ 6) - _stringsize.Height / 2)

            End Using

            ' The two diagonals are drawn last, over the fills, so they mark the borders between
            ' the four triangles from corner to corner.
            Using _pen As New Pen(Brushes.DarkSlateGray, 2)
                _graph.DrawLine(_pen, New Point(0, 0), New Point(Me.Width, Me.Height))
                _graph.DrawLine(_pen, New Point(Me.Width, 0), New Point(0, Me.Height))
            End Using

        End If

    End Sub

    ''' <summary>
    ''' This shadows Control.Enabled. It only hides or shows the tile, and through a Control
    ''' reference the base property is used. It repaints doek.
    ''' </summary>
    Public Overloads Property Enabled() As Boolean
        Get
            Return Not Me._verborgen
        End Get
        Set(ByVal value As Boolean)
            Me._verborgen = Not value
            doek.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The order is left, top, right, bottom. Fewer than four elements throws. The change is
    ''' repainted here.
    ''' </summary>
    Public WriteOnly Property Cijfers() As Integer()
        Set(ByVal value As Integer())
            _cijferlinks = value(0)
            _cijferboven = value(1)
            _cijferrechts = value(2)
            _cijferonder = value(3)
            doek.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)

        MyBase.OnMouseMove(e)
    End Sub

    Private Sub doek_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles doek.MouseMove
        ' This calls the base handler directly, so this control's MouseMove is raised with
        ' coordinates relative to doek.
        MyBase.OnMouseMove(e)
    End Sub
#End Region

    Public Overrides Function ToString() As String
        ' The order is left, top, right, bottom, the same as in Cijfers. For example, numbers 1,
        ' 2, 3, 4 give "1 2 3 4".
        Return _cijferlinks & " " & _cijferboven & " " & _cijferrechts & " " & _cijferonder
    End Function

End Class
