' Generates a TetraVex puzzle and tracks the player's placements on a grid of pieces. The
' constructor and reset first build a solution whose touching edges carry equal values, then
' shuffle those same pieces into the order returned by the default property.
' kanPuzzelStukGeplaatstWorden checks a candidate against the placements recorded through
' wijzigGebruikersOplossing, and isPuzzelOpgelost compares those placements with the generated
' solution.
Option Explicit On
Option Strict On
Public Class TetraVexModel
    ''' <summary>
    ''' _oplossing is the generated solution, _gebruikers_oplossing holds the player's placements
    ''' with Nothing for an empty cell, and _puzzelstukjes holds the shuffled pieces.
    ''' </summary>
    Private _oplossing(2, 2) As TetraVexVak
    Private _gebruikers_oplossing(2, 2) As TetraVexVak
    Private _puzzelstukjes(2, 2) As TetraVexVak

    Public Sub New()
        bepaalTetraVexOplossing()
        shufflePuzzelStukjes()
    End Sub

    ''' <summary>
    ''' Each piece starts with four random values. The left value is then copied from the left
    ''' neighbour's right value, and the top value from the upper neighbour's bottom value. Example:
    ''' if (0, 0) has right value 7, then (0, 1) gets left value 7. Outer edges stay random.
    ''' </summary>
    Private Sub bepaalTetraVexOplossing()
        ' eerste rij
        _oplossing(0, 0) = New TetraVexVak
        For j = 1 To 2
            _oplossing(0, j) = New TetraVexVak
            _oplossing(0, j).Links = _oplossing(0, j - 1).Rechts
        Next
        ' overige rijen
        For i = 1 To 2
            For j = 0 To 2
                _oplossing(i, j) = New TetraVexVak
                If (j = 0) Then
                    _oplossing(i, j).Boven = _oplossing(i - 1, j).Onder
                Else
                    _oplossing(i, j).Links = _oplossing(i, j - 1).Rechts
                    _oplossing(i, j).Boven = _oplossing(i - 1, j).Onder
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Fisher-Yates shuffle: step i picks a random index among the first Count - i entries and
    ''' swaps it to position Count - 1 - i, so it can't be picked again. It also stores that piece
    ''' in cell (i \ DIMENSIE, i Mod DIMENSIE), filling the grid row by row. With nine pieces, step
    ''' 0 draws from 0 to 8 and step 8 can only draw 0.
    ''' </summary>
    Private Sub shufflePuzzelStukjes()
        'een list bevolken met de inhoud van _oplossing
        Dim tijdelijk As New List(Of TetraVexVak)
        Dim puzzelOnderdeel As TetraVexVak

        For Each puzzelOnderdeel In _oplossing
            tijdelijk.Add(puzzelOnderdeel)
        Next

        Dim uitwisselIndex As Integer
        Dim stukEenTijdelijk As TetraVexVak

        For i = 0 To 8
            uitwisselIndex = TetraVexConstants.randgen.Next(0, (tijdelijk.Count - i))
            stukEenTijdelijk = tijdelijk(uitwisselIndex)
            tijdelijk(uitwisselIndex) = tijdelijk(tijdelijk.Count - 1 - i)
            tijdelijk(tijdelijk.Count - 1 - i) = stukEenTijdelijk
            _puzzelstukjes(i \ DIMENSIE, i Mod DIMENSIE) = stukEenTijdelijk
        Next
    End Sub

    Default Public ReadOnly Property PuzzelVak(ByVal rij As Integer, ByVal kolom As Integer) As TetraVexVak
        Get
            Return _puzzelstukjes(rij, kolom)
        End Get
    End Property

    ''' <summary>
    ''' A border side or an empty neighbour always passes, while each filled neighbour must have a
    ''' touching value equal to the piece's value on that side.
    ''' </summary>
    Public Function kanPuzzelStukGeplaatstWorden(rij As Integer, kolom As Integer, vak As TetraVexVak) As Boolean
        Return testBoven(rij, kolom, vak) AndAlso testOnder(rij, kolom, vak) AndAlso testLinks(rij, kolom, vak) AndAlso testRechts(rij, kolom, vak)
    End Function

    Private Function testBoven(rij As Integer, kolom As Integer, vak As TetraVexVak) As Boolean
        If (rij > 0) Then
            If _gebruikers_oplossing(rij - 1, kolom) Is Nothing Then Return True
            Return _gebruikers_oplossing(rij - 1, kolom).Onder = vak.Boven
        Else
            Return True
        End If
    End Function

    Private Function testOnder(rij As Integer, kolom As Integer, vak As TetraVexVak) As Boolean
        If (rij < 2) Then
            If _gebruikers_oplossing(rij + 1, kolom) Is Nothing Then Return True
            Return _gebruikers_oplossing(rij + 1, kolom).Boven = vak.Onder
        Else
            Return True
        End If
    End Function

    Private Function testRechts(rij As Integer, kolom As Integer, vak As TetraVexVak) As Boolean
        If (kolom < 2) Then
            If _gebruikers_oplossing(rij, kolom + 1) Is Nothing Then Return True
            Return _gebruikers_oplossing(rij, kolom + 1).Links = vak.Rechts
        Else
            Return True
        End If
    End Function

    Private Function testLinks(rij As Integer, kolom As Integer, vak As TetraVexVak) As Boolean
        If (kolom > 0) Then
            If _gebruikers_oplossing(rij, kolom - 1) Is Nothing Then Return True
            Return _gebruikers_oplossing(rij, kolom - 1).Rechts = vak.Links
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Passing Nothing empties the cell, which the form does when a piece is lifted off the board.
    ''' </summary>
    Public Sub wijzigGebruikersOplossing(rij As Integer, kolom As Integer, vak As TetraVexVak)
        _gebruikers_oplossing(rij, kolom) = vak
    End Sub

    ''' <summary>
    ''' Compares cell by cell with Equals and stops at the first difference. An empty cell compares
    ''' unequal, so the board must be full and match the generated arrangement by value.
    ''' </summary>
    Public Function isPuzzelOpgelost() As Boolean
        Dim gelijk As Boolean
        Dim index = 0
        gelijk = True
        While index < DIMENSIE AndAlso gelijk
            Dim j = 0
            While j < DIMENSIE AndAlso gelijk
                gelijk = _oplossing(index, j).Equals(_gebruikers_oplossing(index, j))
                j = j + 1
            End While
            index = index + 1
        End While
        Return gelijk
    End Function

    ''' <summary>
    ''' All three grids are emptied before a new solution and shuffle are made, so no placement from
    ''' the previous game remains.
    ''' </summary>
    Public Sub reset()
        ' interne oplossing bijwerken
        Array.Clear(_oplossing, 0, _oplossing.Length)

        'gebruikersoplossing resetten
        Array.Clear(_gebruikers_oplossing, 0, _gebruikers_oplossing.Length)

        'puzzelstukjes resetten
        Array.Clear(_puzzelstukjes, 0, _puzzelstukjes.Length)

        'nieuwe puzzel genereren
        bepaalTetraVexOplossing()
        shufflePuzzelStukjes()
    End Sub
End Class
