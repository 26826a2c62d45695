''' <summary>
''' A checkpoint square numbered c and named with the matching circled digit (c = 3 gives ③); its
''' Execute only calls the player's Increase.
''' </summary>
Public Class CheckPointInfo
    Inherits PlaceInfo

    Private _CheckPoint As Integer
    Public ReadOnly Property CheckPoint() As Integer
        Get
            Return _CheckPoint
        End Get
    End Property

    Public Sub New(ByVal id As Integer, ByVal x As Integer, ByVal y As Integer, ByVal c As Integer)
        MyBase.New(id, ChrW(AscW("①") + c - 1), x, y)
        _CheckPoint = c
        Label2.Text = Name
    End Sub

    Public Overrides Sub Execute(ByVal p As PlayerInfo)
        ' マスを調べず終了
        p.Increase()
    End Sub

End Class
