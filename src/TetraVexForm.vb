' Hosts a TetraVex game: the shuffled pieces from a TetraVexModel are shown as tiles in
' hulppaneel, and the player drags them onto the empty cells of puzzelpaneel, both laid side by
' side in inhoudspaneel. A drag begins in TetraVexVak_MouseMove. The target cell accepts or
' refuses it in TetraVexVakje_DragEnter by asking the model whether the piece fits its neighbours,
' and TetraVexVakje_DragDrop copies the four values onto the target and records the placement in
' the model. After each successful move, source and target swap roles by exchanging handlers, and
' a one-second timer counts the play time shown when the model reports the puzzle solved.
Option Explicit On
Option Strict On
Public Class TetraVexForm
    Private WithEvents hulppaneel As New PuzzelPaneel
    Private WithEvents puzzelpaneel As New PuzzelPaneel
    Private WithEvents inhoudspaneel As New InhoudsPaneel
    Private _model As New TetraVexModel
    ''' <summary>
    ''' Elapsed play time in seconds, raised by each timer tick and set back to zero by the reset
    ''' menu item.
    ''' </summary>
    Private _seconden As Integer = 0

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        Me.UpdateStyles()
        ' The panels are filled before inhoudspaneel is added to the form, and the timer starts
        ' here, so play time counts from the moment the form is constructed.
        initInhoudsPaneel()
        Me.AutoSize = True
        Me.Text = "TetraVex"
        Me.BackColor = Color.White
        Me.Timer.Interval = 1000
        Me.Timer.Start()
        Me.Controls.Add(inhoudspaneel)
    End Sub

    Private Sub initInhoudsPaneel()
        initHulpPaneel()
        initPuzzelPaneel()
        inhoudspaneel.Controls.Add(puzzelpaneel, 0, 0)
        inhoudspaneel.Controls.Add(hulppaneel, 1, 0)
    End Sub

    ''' <summary>
    ''' Each model piece (i, j) becomes a tile at column j, row i, so the panel mirrors the shuffled
    ''' order. These tiles only start drags; a hulppaneel tile becomes a drop target only after its
    ''' piece has been dragged away.
    ''' </summary>
    Private Sub initHulpPaneel()
        '3x3 hulppaneel opbouwen
        For i = 0 To 2
            For j = 0 To 2
                Dim tetravexvak As New TetraVexVakControl(_model.PuzzelVak(i, j).Links, _model.PuzzelVak(i, j).Boven, _model.PuzzelVak(i, j).Rechts, _model.PuzzelVak(i, j).Onder)
                AddHandler tetravexvak.MouseMove, AddressOf TetraVexVak_MouseMove
                AddHandler tetravexvak.QueryContinueDrag, AddressOf TetraVexVakje_QueryContinueDrag
                hulppaneel.Controls.Add(tetravexvak, j, i)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Board cells start as tiles built without piece values and only act as drop targets; a cell
    ''' gets the MouseMove handler once a piece lands on it.
    ''' </summary>
    Private Sub initPuzzelPaneel()
        '3x3 puzzelpaneel opbouwen
        For i = 0 To 2
            For j = 0 To 2
                Dim tetravexvak As New TetraVexVakControl
                AddHandler tetravexvak.DragEnter, AddressOf TetraVexVakje_DragEnter
                AddHandler tetravexvak.DragDrop, AddressOf TetraVexVakje_DragDrop
                AddHandler tetravexvak.QueryContinueDrag, AddressOf TetraVexVakje_QueryContinueDrag
                puzzelpaneel.Controls.Add(tetravexvak, j, i)
            Next
        Next
    End Sub


    Private Sub TetraVexForm_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' The content is two square panels side by side, so it is kept twice as wide as high and
        ' centred. Example: client 600×400 gives zijde 300 and bounds (0, 50, 600, 300).
        Dim zijde = Math.Min(ClientSize.Width \ 2, ClientSize.Height)
        inhoudspaneel.SetBounds((ClientSize.Width - 2 * zijde) \ 2, (ClientSize.Height - zijde) \ 2, zijde * 2, zijde)
    End Sub

    ''' <summary>
    ''' Cancels the drag as soon as the cursor leaves the form's bounds, so nothing is dropped
    ''' outside the game; DoDragDrop then returns an effect other than All and the source keeps its
    ''' piece.
    ''' </summary>
    Private Sub TetraVexVakje_QueryContinueDrag(sender As Object, e As QueryContinueDragEventArgs)
        If Not (MousePosition.X > Me.Bounds.Left AndAlso MousePosition.X < Me.Bounds.Right AndAlso MousePosition.Y > Me.Bounds.Top AndAlso MousePosition.Y < Me.Bounds.Bottom) Then
            e.Action = DragAction.Cancel
        End If
    End Sub

    ''' <summary>
    ''' Layout stays suspended for the whole interactive resize and is resumed in ResizeEnd in
    ''' reverse order, so the panels are not laid out again for every intermediate size.
    ''' </summary>
    Private Sub TetraVexForm_ResizeBegin(sender As Object, e As EventArgs) Handles Me.ResizeBegin
        puzzelpaneel.SuspendLayout()
        hulppaneel.SuspendLayout()
        inhoudspaneel.SuspendLayout()
        Me.SuspendLayout()
    End Sub

    Private Sub TetraVexForm_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        Me.ResumeLayout()
        inhoudspaneel.ResumeLayout()
        hulppaneel.ResumeLayout()
        puzzelpaneel.ResumeLayout()
    End Sub

    ''' <summary>
    ''' A drag starts only when the left button is held and the pointer has moved past the tile's
    ''' own edge. If the tile is on the board, its model cell is cleared first, so the neighbour
    ''' checks made during the drag don't see the piece that is being moved.
    ''' </summary>
    Private Sub TetraVexVak_MouseMove(sender As Object, e As MouseEventArgs)
        Dim tetravexvak = CType(sender, TetraVexVakControl)
        'Drag & Drop initiering
        If e.Button = MouseButtons.Left AndAlso (e.X < 0 OrElse e.X > tetravexvak.Width OrElse e.Y < 0 OrElse e.Y > tetravexvak.Height) Then
            If puzzelpaneel.Contains(tetravexvak) Then
                _model.wijzigGebruikersOplossing(puzzelpaneel.GetCellPosition(tetravexvak).Row, puzzelpaneel.GetCellPosition(tetravexvak).Column, Nothing)
            End If

            ' The tile's ToString result is the drag payload, which the drop handlers split on
            ' spaces into left, top, right and bottom values. DoDragDrop blocks until the drop
            ' ends, so TetraVexVakje_DragDrop has already run on the target by the time it
            ' returns.
            Dim de As DragDropEffects = tetravexvak.DoDragDrop(tetravexvak.ToString, DragDropEffects.All)

            'Wat wordt er van de dragDropEfffects opgegeven in DoDragDrop
            'Als de actuele String Formaat overeenkomt met wat de event handler verwacht
            'Dan wordt bij het einde van de uitvoering van DoDragDrop 
            'DragDropEffects.All opgegeven
            If de = DragDropEffects.All Then
                'Bron op veilig zetten
                tetravexvak.Enabled = False
                ' The emptied source stops starting drags and begins accepting drops, so a piece
                ' can later be moved back into it.
                RemoveHandler tetravexvak.MouseMove, AddressOf TetraVexVak_MouseMove
                AddHandler tetravexvak.DragEnter, AddressOf TetraVexVakje_DragEnter
                AddHandler tetravexvak.DragDrop, AddressOf TetraVexVakje_DragDrop
                tetravexvak.AllowDrop = True
                Me.Refresh()
                If _model.isPuzzelOpgelost() Then
                    Timer.Stop()
                    ' Example: after 125 seconds the message shows 02:05, from 125 \ 60 = 2 and
                    ' 125 Mod 60 = 5.
                    Dim result = MessageBox.Show("Proficiat, Je hebt de puzzel opgelost in " & Format(_seconden \ 60, "00") & ":" & Format(_seconden Mod 60, "00") & vbNewLine & "Play again?", "Proficiat", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                    If result = Windows.Forms.DialogResult.Yes Then
                        ' Yes restarts through the reset menu handler, which also restarts the
                        ' timer; No disposes the form.
                        ResetToolStripMenuItem.PerformClick()
                    Else
                        Me.Dispose()
                    End If

                End If
            ElseIf puzzelpaneel.Contains(tetravexvak) Then

                ' The drag was refused or cancelled, so the tile keeps its piece, and its values
                ' are written back into the model cell that was cleared before the drag.
                Dim waarden = tetravexvak.ToString.Split(New Char() {" "c})
                _model.wijzigGebruikersOplossing(puzzelpaneel.GetCellPosition(tetravexvak).Row, puzzelpaneel.GetCellPosition(tetravexvak).Column, New TetraVexVak(Convert.ToInt32(waarden(0)), Convert.ToInt32(waarden(1)), Convert.ToInt32(waarden(2)), Convert.ToInt32(waarden(3))))

            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs on the target tile while the source's DoDragDrop is still in progress. A board cell
    ''' records the piece in the model at its own row and column; a hulppaneel cell only takes the
    ''' values.
    ''' </summary>
    Private Sub TetraVexVakje_DragDrop(sender As Object, e As DragEventArgs)
        Dim tetravexvak = CType(sender, TetraVexVakControl)
        Dim value = e.Data.GetData(DataFormats.StringFormat, True).ToString
        Dim waarden = value.Split(New Char() {" "c})
        Dim plaatsrij As Integer
        Dim plaatskolom As Integer
        If puzzelpaneel.Contains(tetravexvak) Then
            plaatsrij = puzzelpaneel.GetCellPosition(tetravexvak).Row
            plaatskolom = puzzelpaneel.GetCellPosition(tetravexvak).Column
            _model.wijzigGebruikersOplossing(plaatsrij, plaatskolom, New TetraVexVak(Convert.ToInt32(waarden(0)), Convert.ToInt32(waarden(1)), Convert.ToInt32(waarden(2)), Convert.ToInt32(waarden(3))))
        Else
            plaatsrij = hulppaneel.GetCellPosition(tetravexvak).Row
            plaatskolom = hulppaneel.GetCellPosition(tetravexvak).Column
            tetravexvak = CType(hulppaneel.GetControlFromPosition(plaatskolom, plaatsrij), TetraVexVakControl)
        End If
        ' The target shows the dropped piece, becomes draggable and stops accepting drops, which
        ' mirrors what the source does once DoDragDrop returns All.
        tetravexvak.Cijfers = New Integer() {Convert.ToInt32(waarden(0)), Convert.ToInt32(waarden(1)), Convert.ToInt32(waarden(2)), Convert.ToInt32(waarden(3))}
        tetravexvak.Enabled = True
        AddHandler tetravexvak.MouseMove, AddressOf TetraVexVak_MouseMove
        RemoveHandler tetravexvak.DragEnter, AddressOf TetraVexVakje_DragEnter
        RemoveHandler tetravexvak.DragDrop, AddressOf TetraVexVakje_DragDrop
    End Sub

    Private Sub TetraVexVakje_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs)
        Dim tetravexvak = CType(sender, TetraVexVakControl)
        If e.Data IsNot Nothing Then

            Dim value = e.Data.GetData(DataFormats.StringFormat, True).ToString
            Dim waarden = value.Split(New Char() {" "c})
            Dim plaatskolom As Integer
            Dim plaatsrij As Integer
            ' A board cell accepts the drag only when the piece matches every filled neighbour in
            ' the model. For example, if the cell above holds bottom value 4, a piece with top
            ' value 4 is accepted and one with top value 6 is refused. hulppaneel cells accept any
            ' drag offered with All.
            If puzzelpaneel.Contains(tetravexvak) Then
                plaatsrij = puzzelpaneel.GetCellPosition(tetravexvak).Row
                plaatskolom = puzzelpaneel.GetCellPosition(tetravexvak).Column
                If e.AllowedEffect = DragDropEffects.All AndAlso _model.kanPuzzelStukGeplaatstWorden(plaatsrij, plaatskolom, New TetraVexVak(Convert.ToInt32(waarden(0)), Convert.ToInt32(waarden(1)), Convert.ToInt32(waarden(2)), Convert.ToInt32(waarden(3)))) Then
                    e.Effect = DragDropEffects.All
                Else
                    e.Effect = DragDropEffects.None
                End If

            ElseIf e.AllowedEffect = DragDropEffects.All Then
                e.Effect = DragDropEffects.All
            End If
        End If
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Generates a new puzzle in the model and puts both panels back into their starting state.
    ''' </summary>
    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        Me._seconden = 0
        _model.reset()
        'TetraVexvakjes hulppaneel en puzzelpaneel resetten
        For i = 0 To 2
            For j = 0 To 2
                Dim tetravexvak = CType(hulppaneel.GetControlFromPosition(j, i), TetraVexVakControl)
                tetravexvak.Cijfers = New Integer() {_model.PuzzelVak(i, j).Links, _model.PuzzelVak(i, j).Boven, _model.PuzzelVak(i, j).Rechts, _model.PuzzelVak(i, j).Onder}
                tetravexvak.Enabled = True
                tetravexvak.AllowDrop = False
                ' Removing before adding leaves each tile with exactly one MouseMove handler,
                ' whatever state it was in; removing a handler that isn't attached does nothing.
                RemoveHandler tetravexvak.MouseMove, AddressOf TetraVexVak_MouseMove
                RemoveHandler tetravexvak.DragEnter, AddressOf TetraVexVakje_DragEnter
                RemoveHandler tetravexvak.DragDrop, AddressOf TetraVexVakje_DragDrop
                AddHandler tetravexvak.MouseMove, AddressOf TetraVexVak_MouseMove
            Next
        Next
        For i = 0 To 2
            For j = 0 To 2
                ' Board cells go back to disabled drop targets that carry only the DragEnter and
                ' DragDrop handlers, again once each.
                Dim tetravexvak = CType(puzzelpaneel.GetControlFromPosition(j, i), TetraVexVakControl)
                tetravexvak.Enabled = False
                RemoveHandler tetravexvak.MouseMove, AddressOf TetraVexVak_MouseMove
                RemoveHandler tetravexvak.DragEnter, AddressOf TetraVexVakje_DragEnter
                RemoveHandler tetravexvak.DragDrop, AddressOf TetraVexVakje_DragDrop
                AddHandler tetravexvak.DragEnter, AddressOf TetraVexVakje_DragEnter
                AddHandler tetravexvak.DragDrop, AddressOf TetraVexVakje_DragDrop
            Next
        Next
        Me.Refresh()
        Timer.Start()
    End Sub

    ''' <summary>
    ''' With the 1000 ms interval, each tick adds one second of play time.
    ''' </summary>
    Private Sub Timer_Tick(sender As Object, e As EventArgs) Handles Timer.Tick
        _seconden += 1
    End Sub
End Class
