' The form tests and these share the game's one Random, which is not thread-safe.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class TetraVexModelTests
    Private Shared Function Oplossing(model As TetraVexModel) As TetraVexVak(,)
        Return GetType(TetraVexModel).GetField("_oplossing", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(model)
    End Function

    ' The pieces as sorted "links boven rechts onder" texts, so that two sets of pieces compare.
    Private Shared Function Stukken(vakken As IEnumerable(Of TetraVexVak)) As String()
        Return vakken.Select(Function(v) $"{v.Links} {v.Boven} {v.Rechts} {v.Onder}").OrderBy(Function(s) s).ToArray()
    End Function

    Private Shared Function Lade(model As TetraVexModel) As TetraVexVak()
        Return Enumerable.Range(0, 9).Select(Function(k) model(k \ 3, k Mod 3)).ToArray()
    End Function

    ' The tray holds the nine pieces of an arrangement in which every touching edge is equal.
    Private Shared Sub IsPassendePuzzel(model As TetraVexModel)
        Dim opl = Oplossing(model)
        For i = 0 To 2
            For j = 0 To 2
                If j < 2 Then Assert.Equal(opl(i, j).Rechts, opl(i, j + 1).Links)
                If i < 2 Then Assert.Equal(opl(i, j).Onder, opl(i + 1, j).Boven)
            Next
        Next
        Assert.Equal(Stukken(opl.Cast(Of TetraVexVak)), Stukken(Lade(model)))
    End Sub

    <Fact>
    Public Sub NieuwePuzzelPastInElkaar()
        IsPassendePuzzel(New TetraVexModel)
    End Sub

    <Fact>
    Public Sub PlaatsenVergelijktAlleenGevuldeBuren()
        Dim model As New TetraVexModel
        model.wijzigGebruikersOplossing(1, 1, New TetraVexVak(1, 2, 3, 4))
        ' Board edges and empty neighbours pass.
        Assert.True(model.kanPuzzelStukGeplaatstWorden(0, 0, New TetraVexVak(9, 9, 9, 9)))
        Assert.True(model.kanPuzzelStukGeplaatstWorden(2, 2, New TetraVexVak(9, 9, 9, 9)))
        ' Next to the piece at (1, 1): right, left, above, below. A refused piece carries the
        ' wanted number on its other edges, so that only the touching edge decides.
        Assert.True(model.kanPuzzelStukGeplaatstWorden(1, 2, New TetraVexVak(3, 9, 9, 9)))
        Assert.False(model.kanPuzzelStukGeplaatstWorden(1, 2, New TetraVexVak(5, 3, 3, 3)))
        Assert.True(model.kanPuzzelStukGeplaatstWorden(1, 0, New TetraVexVak(9, 9, 1, 9)))
        Assert.False(model.kanPuzzelStukGeplaatstWorden(1, 0, New TetraVexVak(1, 1, 5, 1)))
        Assert.True(model.kanPuzzelStukGeplaatstWorden(0, 1, New TetraVexVak(9, 9, 9, 2)))
        Assert.False(model.kanPuzzelStukGeplaatstWorden(0, 1, New TetraVexVak(2, 2, 2, 5)))
        Assert.True(model.kanPuzzelStukGeplaatstWorden(2, 1, New TetraVexVak(9, 4, 9, 9)))
        Assert.False(model.kanPuzzelStukGeplaatstWorden(2, 1, New TetraVexVak(4, 5, 4, 4)))
    End Sub

    <Fact>
    Public Sub OpgelostAlleenMetDeGegenereerdeSchikking()
        Dim model As New TetraVexModel
        Dim opl = Oplossing(model)
        Assert.False(model.isPuzzelOpgelost())
        For k = 0 To 7
            Dim v = opl(k \ 3, k Mod 3)
            model.wijzigGebruikersOplossing(k \ 3, k Mod 3, New TetraVexVak(v.Links, v.Boven, v.Rechts, v.Onder))
        Next
        Assert.False(model.isPuzzelOpgelost())
        Dim laatste = opl(2, 2)
        model.wijzigGebruikersOplossing(2, 2, New TetraVexVak(laatste.Links, laatste.Boven, laatste.Rechts, laatste.Onder))
        Dim midden = opl(1, 1)
        model.wijzigGebruikersOplossing(1, 1, New TetraVexVak(midden.Links, midden.Boven, midden.Rechts, (midden.Onder + 1) Mod 10))
        Assert.False(model.isPuzzelOpgelost())
        model.wijzigGebruikersOplossing(1, 1, New TetraVexVak(midden.Links, midden.Boven, midden.Rechts, midden.Onder))
        Assert.True(model.isPuzzelOpgelost())
    End Sub

    <Fact>
    Public Sub ResetGeeftNieuweStukkenEnEenLeegBord()
        Dim model As New TetraVexModel
        Dim oud = Stukken(Lade(model))
        model.wijzigGebruikersOplossing(1, 1, New TetraVexVak(1, 2, 3, 4))
        model.reset()
        IsPassendePuzzel(model)
        Assert.NotEqual(oud, Stukken(Lade(model)))
        Assert.True(model.kanPuzzelStukGeplaatstWorden(1, 2, New TetraVexVak(5, 5, 5, 5)))
    End Sub
End Class
