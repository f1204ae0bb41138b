''' <summary>
''' A puzzle piece with four edge values: left, top, right and bottom. The parameterless constructor
''' draws each value from 0 to 9, and the model then overwrites edges through the settable
''' properties so that neighbours match. The other constructor rebuilds a piece from values parsed
''' during a drag.
''' </summary>
Public Class TetraVexVak
    Private _links As Integer
    Private _boven As Integer
    Private _rechts As Integer
    Private _onder As Integer

    Public Sub New()
        _links = TetraVexConstants.randgen.Next(0, 10)
        _boven = TetraVexConstants.randgen.Next(0, 10)
        _rechts = TetraVexConstants.randgen.Next(0, 10)
        _onder = TetraVexConstants.randgen.Next(0, 10)
    End Sub

    Public Sub New(ByVal links As Integer, ByVal boven As Integer, ByVal rechts As Integer, ByVal onder As Integer)
        _links = links
        _boven = boven
        _rechts = rechts
        _onder = onder
    End Sub

    ''' <summary>
    ''' Equality is by the four values rather than by identity, which isPuzzelOpgelost relies on
    ''' when comparing pieces; Nothing gives False.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Dim vak As TetraVexVak = CType(obj, TetraVexVak)
        Return vak IsNot Nothing AndAlso Links = vak.Links AndAlso Boven = vak.Boven AndAlso Rechts = vak.Rechts AndAlso Onder = vak.Onder
    End Function

    Public Property Links() As Integer
        Get
            Return _links
        End Get
        Set(ByVal value As Integer)
            _links = value
        End Set
    End Property

    Public Property Boven() As Integer
        Get
            Return _boven
        End Get
        Set(ByVal value As Integer)
            _boven = value
        End Set
    End Property

    Public Property Rechts() As Integer
        Get
            Return _rechts
        End Get
        Set(ByVal value As Integer)
            _rechts = value
        End Set
    End Property

    Public Property Onder() As Integer
        Get
            Return _onder
        End Get
        Set(ByVal value As Integer)
            _onder = value
        End Set
    End Property
End Class
