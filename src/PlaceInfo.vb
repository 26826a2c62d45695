' Holds a board square's index and name and builds its two labels on an 18-pixel grid shifted by
' 17 cells, so x = 0 puts the square at left 306. Label2 sits 24 pixels lower with height 12, so
' its bottom matches Label1's. Subclasses define landing effects in Execute.
Option Strict On
Option Explicit On

Public MustInherit Class PlaceInfo

    Public MustOverride Sub Execute(ByVal p As PlayerInfo)

    Public ReadOnly Property Index As Integer
    Public ReadOnly Property Name As String
    Public ReadOnly Property Label1 As Label
    Public ReadOnly Property Label2 As Label

    Sub New(ByVal id As Integer, ByVal placeName As String, ByVal x As Integer, ByVal y As Integer)
        Me.Index = id
        Label1 = New Label() With {.Width = 36, .Height = 36, .Left = (x + 17) * 18, .Top = (y + 17) * 18, .Text = placeName, .TextAlign = ContentAlignment.TopLeft, .BorderStyle = BorderStyle.FixedSingle}
        Label2 = New Label() With {.Width = 36, .Height = 12, .Left = (x + 17) * 18, .Top = (y + 17) * 18 + 24, .TextAlign = ContentAlignment.BottomRight, .BorderStyle = BorderStyle.FixedSingle}
        Me.Name = placeName
    End Sub

End Class
