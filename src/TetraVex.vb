''' <summary>
''' Pairs each tile digit with the background and text colours used to show it, and holds the shared
''' constants: the grid size, the ten digit entries and one shared random generator.
''' </summary>
Public Class TetraVexCijfer
    Private _cijfer As Integer
    Private _achtergrondkleur As Color
    Private _voorgrondkleur As Color

    Public Sub New(ByVal cijfer As Integer, ByVal achtergrondkleur As Color, ByVal voorgrondkleur As Color)
        _cijfer = cijfer
        _achtergrondkleur = achtergrondkleur
        _voorgrondkleur = voorgrondkleur
    End Sub

    Public ReadOnly Property Voorgrondkleur As Color
        Get
            Return _voorgrondkleur
        End Get
    End Property

    Public ReadOnly Property Achtergrondkleur As Color
        Get
            Return _achtergrondkleur
        End Get
    End Property
End Class

Module TetraVexConstants
    ''' <summary>
    ''' Side length of the square puzzle grid; PuzzelPaneel takes its row and column counts and cell
    ''' percentages from it.
    ''' </summary>
    Public Const DIMENSIE As Int32 = 3
    ''' <summary>
    ''' Entry i holds digit i, so a digit from 0 to 9 can index this array directly; the text is
    ''' white on dark backgrounds and black on light ones.
    ''' </summary>
    Public TetraVexCijfers() As TetraVexCijfer = {New TetraVexCijfer(0, Color.Black, Color.White),
                                                  New TetraVexCijfer(1, Color.SaddleBrown, Color.White),
                                                  New TetraVexCijfer(2, Color.Red, Color.White),
                                                  New TetraVexCijfer(3, Color.Orange, Color.White),
                                                  New TetraVexCijfer(4, Color.Yellow, Color.Black),
                                                  New TetraVexCijfer(5, Color.GreenYellow, Color.Black),
                                                  New TetraVexCijfer(6, Color.Blue, Color.White),
                                                  New TetraVexCijfer(7, Color.Purple, Color.White),
                                                  New TetraVexCijfer(8, Color.Gray, Color.Black),
                                                  New TetraVexCijfer(9, Color.White, Color.Black)}

    ''' <summary>
    ''' A single Random instance, created once when the module is first used and kept as shared
    ''' state.
    ''' </summary>
    Public randgen As Random = New Random()
End Module
