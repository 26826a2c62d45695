''' <summary>
''' Map place that, when executed for a player, clears the player's movement direction.
''' </summary>
Public Class StartingPointInfo
    Inherits PlaceInfo

    Public Sub New(id As Integer, x As Integer, y As Integer)
        MyBase.New(id, "◎", x, y)
    End Sub
    Public Overrides Sub Execute(p As PlayerInfo)
        p.Direction = Direction.None
    End Sub
End Class
