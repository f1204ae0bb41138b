' Raises the events on the form's own controls as Windows Forms does on a drop.
Public Class TetraVexFormTests
    ''' <summary>
    ''' Reads a non-public instance member of the form by name, trying a property first and then a
    ''' field, so designer controls and private state are both reachable.
    ''' </summary>
    Private Shared Function Lid(form As TetraVexForm, naam As String) As Object
        Dim vlaggen = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim eigenschap = GetType(TetraVexForm).GetProperty(naam, vlaggen)
        If eigenschap IsNot Nothing Then Return eigenschap.GetValue(form)
        Return GetType(TetraVexForm).GetField(naam, vlaggen).GetValue(form)
    End Function

    Private Shared Function Vak(form As TetraVexForm, paneel As String, rij As Integer, kolom As Integer) As TetraVexVakControl
        ' GetControlFromPosition takes the column before the row, the reverse of this helper's
        ' parameter order.
        Return CType(Lid(form, paneel), TableLayoutPanel).GetControlFromPosition(kolom, rij)
    End Function

    Private Shared Function Slepen(vak As TetraVexVakControl, gebeurtenis As String, tekst As String) As DragEventArgs
        ' Wraps the piece text in a DataObject with every effect allowed and Effect starting at
        ' None, so a handler that leaves Effect alone reads back as None.
        Dim e As New DragEventArgs(New DataObject(tekst), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
        ' Calls the protected Control handler, such as OnDragEnter or OnDragDrop, directly on the
        ' cell; the same args come back so the test can read the Effect the handler set.
        GetType(Control).GetMethod(gebeurtenis, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(vak, New Object() {e})
        Return e
    End Function

    Private Shared Function LadeTekst(form As TetraVexForm) As String()
        ' Reads the nine tray cells row by row: k = 5 gives row 1, column 2.
        Return Enumerable.Range(0, 9).Select(Function(k) Vak(form, "hulppaneel", k \ 3, k Mod 3).ToString).ToArray()
    End Function

    ' The tray cells show the model's tray pieces and the board is empty.
    Private Shared Sub ToontNieuwePuzzel(form As TetraVexForm)
        Dim model As TetraVexModel = Lid(form, "_model")
        For i = 0 To 2
            For j = 0 To 2
                Dim stuk = model(i, j)
                ' A cell's text is its four edge numbers in left, top, right, bottom order.
                Assert.Equal($"{stuk.Links} {stuk.Boven} {stuk.Rechts} {stuk.Onder}", Vak(form, "hulppaneel", i, j).ToString)
                Assert.True(Vak(form, "hulppaneel", i, j).Enabled)
                Assert.False(Vak(form, "puzzelpaneel", i, j).Enabled)
            Next
        Next
    End Sub

    <Fact>
    Public Sub StukSlepenNaarHetBord()
        Using form As New TetraVexForm
            ToontNieuwePuzzel(form)
            Dim stuk = Vak(form, "hulppaneel", 0, 0).ToString
            Dim doel = Vak(form, "puzzelpaneel", 0, 0)
            Assert.Equal(DragDropEffects.All, Slepen(doel, "OnDragEnter", stuk).Effect)
            Slepen(doel, "OnDragDrop", stuk)
            Assert.True(doel.Enabled)
            Assert.Equal(stuk, doel.ToString)
            ' A piece whose left edge differs from the right edge of the placed piece is refused.
            Dim rechts = CInt(stuk.Split(" "c)(2))
            ' The left edge is one more than the placed right edge, wrapping 9 to 0, and the other
            ' edges equal it; a right edge of 7 gives "8 7 7 7".
            Dim fout = $"{(rechts + 1) Mod 10} {rechts} {rechts} {rechts}"
            Assert.Equal(DragDropEffects.None, Slepen(Vak(form, "puzzelpaneel", 0, 1), "OnDragEnter", fout).Effect)
        End Using
    End Sub

    <Fact>
    Public Sub ResetMenuGeeftEenNieuwePuzzel()
        Using form As New TetraVexForm
            Dim oud = LadeTekst(form)
            ' A filled board cell makes the reset also have to clear the board.
            Slepen(Vak(form, "puzzelpaneel", 1, 1), "OnDragDrop", oud(0))
            CType(Lid(form, "ResetToolStripMenuItem"), ToolStripMenuItem).PerformClick()
            ToontNieuwePuzzel(form)
            Assert.NotEqual(oud, LadeTekst(form))
        End Using
    End Sub

    <Fact>
    Public Sub GroterVensterHoudtDeBordenVierkantEnGecentreerd()
        Using form As New TetraVexForm
            form.Show()
            form.Size = New Drawing.Size(1100, 500)
            ' DoEvents lets the resize layout run before the bounds are read.
            Application.DoEvents()
            Dim inhoud = CType(Lid(form, "inhoudspaneel"), Control).Bounds
            Dim klant = form.ClientSize
            ' A client area of 1000 by 400 expects an 800 by 400 panel at x 100.
            Assert.Equal(New Drawing.Rectangle((klant.Width - 2 * klant.Height) \ 2, 0, 2 * klant.Height, klant.Height), inhoud)
        End Using
    End Sub
End Class
