''' <summary>
''' Holds one tile server's settings: a name, an address that must contain a colon, and two integers
''' for pause and interval that must not be negative. Each setter rejects a bad value by throwing a
''' plain Exception. TileServerClassComparer orders these objects by Name.
''' </summary>
Public Class TileServerClass
    Private _Name As String
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Private _Address As String
    Public Property Address() As String
        Get
            Return _Address
        End Get
        Set(ByVal value As String)
            If Not value.Contains(":") Then Throw New Exception("Address must be a valid URL (contain at least 1 '.'")
            _Address = value
        End Set
    End Property

    Private _Pause As Integer
    Public Property Pause() As Integer
        Get
            Return _Pause
        End Get
        Set(ByVal value As Integer)
            ' Zero is accepted. Only negative values throw.
            If value < 0 Then Throw New Exception("the Pause must be greater than 0")
            _Pause = value
        End Set
    End Property

    Private _Every As Integer
    Public Property Every() As Integer
        Get
            Return _Every
        End Get
        Set(ByVal value As Integer)
            If value < 0 Then Throw New Exception("the interval must be greater than 0")
            _Every = value
        End Set
    End Property
End Class

''' <summary>
''' Orders servers by Name, so sorting a list of them puts the names in alphabetical order.
''' </summary>
Class TileServerClassComparer
    Implements System.Collections.Generic.IComparer(Of TileServerClass)
    Public Function Compare(ByVal x As TileServerClass, ByVal y As TileServerClass) As Integer Implements System.Collections.Generic.IComparer(Of TileServerClass).Compare
        ' Names that are equal under VB's = operator return 0 before the culture comparison runs.
        If x.Name = y.Name Then
            Return 0
        ElseIf String.Compare(x.Name, y.Name) < 0 Then 'Culture order, as ServersLV and ServerCB sort
            Return -1
        Else
            Return 1
        End If
    End Function
End Class
