''' <summary>
''' Builds a board of places from the integer table supplied by the subclass, grouping stores into
''' areas and giving each store a random value, then drives one player's turn. Column 2 of each
''' table row picks the place kind. Movement asks the subclass for routes, lets the player choose a
''' direction, and walks it step by step. Passing the start after visiting every check point pays
''' the Salary, which is also passed into the player's estimates. Money amounts scale with the area
''' count derived from the table height.
''' </summary>
Public MustInherit Class StageInfo
    Private ReadOnly _places As PlaceInfo()

    Public MustOverride ReadOnly Property Index() As Integer

    Public MustOverride ReadOnly Property MapData() As Integer(,)

    Public MustOverride Function Nomination(ByVal p As PlayerInfo, _
                                            ByVal d As Integer) _
        As Dictionary(Of Direction, IList(Of PlaceInfo))

    ReadOnly Property Places() As PlaceInfo()
        Get
            Return _places
        End Get
    End Property


    Default ReadOnly Property Item(ByVal index As Integer) As PlaceInfo
        Get
            Return _places(index)
        End Get
    End Property


    Public Overridable ReadOnly Property NCheckPoints() As Integer
        Get
            Return 6
        End Get
    End Property


    ReadOnly Property NAreas() As Integer
        Get
            ' Row 0 is left out and every 6 further rows make one area, so a 37-row table gives
            ' (37 - 1) \ 6 = 6 areas, InitMoney 1500 and SalaryBase 60.
            Return (MapData.GetLength(0) - 1) \ 6
        End Get
    End Property


    ReadOnly Property InitMoney() As Integer
        Get
            Return 250 * NAreas
        End Get
    End Property


    Public Overridable ReadOnly Property SalaryBase() As Integer
        Get
            Return 10 * NAreas
        End Get
    End Property


    Sub New()
        Dim map As Integer(,) = MapData
        Dim n As Integer = map.GetLength(0)
        _places = New PlaceInfo(n - 1) {}
        ' Sized NAreas + 1 so areas can be indexed from 1. Slot 0 stays empty.
        Dim areas As AreaInfo() = New AreaInfo(NAreas) {}
        Dim i As Integer
        For i = 1 To NAreas
            areas(i) = New AreaInfo(i)
        Next

        For i = 0 To n - 1
            ' Column 2 of a row is 0 for the start, minus the check point number for a check
            ' point, or a positive scale for a store.
            If map(i, 2) = 0 Then
                _places(i) = New StartingPointInfo(i, map(i, 0), map(i, 1))
            ElseIf map(i, 2) < 0 Then
                _places(i) = New CheckPointInfo(i, map(i, 0), map(i, 1), -map(i, 2))
            ElseIf map(i, 2) > 0 Then
                ' Rows 1 to 6 go to area 1, rows 7 to 12 to area 2, and so on.
                Dim areaIndex As Integer = (i - 1) \ 6 + 1
                ' Rnd() is below 1, so its Log is not positive and the negated floor gives a value
                ' of 0 or more. For example, scale 20 and Rnd 0.5 give Log -0.693, times 20 is
                ' -13.86, floored -14, so the value is 14.
                _places(i) = New StoreInfo(i, map(i, 0), map(i, 1), _
                                           -CInt(Math.Floor(map(i, 2) * Math.Log(Rnd()))), _
                                           areas(areaIndex))
            Else
                Throw New Exception
            End If
        Next
    End Sub

    ''' <summary>
    ''' Moves p dice places along the route it picks, marking check points and paying the salary
    ''' at the start on the way, then runs the place landed on.
    ''' </summary>
    Public Sub Movement(ByVal p As PlayerInfo, ByVal dice As Integer)
        Dim routes As Dictionary(Of Direction, IList(Of PlaceInfo)) = Nomination(p, dice)
        ' Set before Execute, because the start resets it to None.
        p.Direction = p.Movement(routes, dice, Salary(p))
        For k As Integer = 1 To dice
            ' Element k of the chosen list is the place reached after k steps, so element 0 is
            ' never visited here.
            p.Position = routes(p.Direction)(k)
            If TypeOf p.Position Is CheckPointInfo Then
                p(CType(p.Position, CheckPointInfo).CheckPoint) = True
            ElseIf TypeOf p.Position Is StartingPointInfo AndAlso IsCompleteCheckPoints(p) Then
                Dim pay As Integer = Salary(p)
                MsgBox(p.Name & "さんは給料" & pay & "を受け取った", vbOKOnly, String.Empty)
                p.Money += pay
                p.Level += 1
                ' Clearing the marks means the next salary needs a full new round of check points.
                For i As Integer = 1 To NCheckPoints
                    p(i) = False
                Next
            End If
        Next
        p.Execute()
    End Sub

    Function Salary(p As PlayerInfo) As Integer
        ' For example, SalaryBase 60, level 0 and stores totalling 1000 give 60 * 5 + Floor(50.0)
        ' = 350.
        Return SalaryBase * (5 + p.Level) + CInt(Math.Floor(0.05 * p.TotalStorePrice))
    End Function

    ReadOnly Property IsCompleteCheckPoints(ByVal p As PlayerInfo) As Boolean
        Get
            ' If NCheckPoints is 0, the loop does nothing and the result is True.
            For i As Integer = 1 To NCheckPoints
                If Not p(i) Then
                    Return False
                End If
            Next
            Return True
        End Get
    End Property


    Public Function Estimate(ByVal player As PlayerInfo, ByVal place As PlaceInfo) As Double
        Return player.Estimate(place, Salary(player))
    End Function


    Public Function Estimate(ByVal player As PlayerInfo, ByVal places As IList(Of PlaceInfo), ByVal dice As Integer) As Double
        Return player.Estimate(places, dice, Salary(player))
    End Function

End Class
