''' <summary>
''' Models a board of 37 places: place 0 in the middle and six arms of six places each (1–6, 7–12,
''' 13–18, 19–24, 25–30, 31–36). For a player, it lists the ordered runs of places they may travel
''' along. Nomination chooses the arm from the index of the player's current place, and on an arm it
''' also uses the player's heading. It returns one path per Direction key, and each path starts at
''' the current place and ends at place 0. Paths are assembled through the inherited default indexer
''' Me(i), so every index used here must stay within the 37 rows that MapData describes.
''' </summary>
Public Class Stage2
    Inherits StageInfo

    ''' <summary>
    ''' Constant identifier for this StageInfo subclass; nothing in this class reads it.
    ''' </summary>
    Public Overrides ReadOnly Property Index() As Integer
        Get
            Return 2
        End Get
    End Property


    ''' <summary>
    ''' Builds the candidate paths for player p. The step count d is read only when p is heading
    ''' inward on an arm, to decide whether the move reaches place 0 or passes through it. Any place
    ''' index outside 0–36, or a heading that does not run along the current arm, ends in a plain
    ''' Exception.
    ''' </summary>
    Public Overrides Function Nomination(ByVal p As PlayerInfo, ByVal d As Integer) As Dictionary(Of Direction, System.Collections.Generic.IList(Of PlaceInfo))
        ' Dictionary.Add throws on a duplicate key, so each branch below must add each Direction
        ' at most once before returning.
        Dim result As New Dictionary(Of Direction, System.Collections.Generic.IList(Of PlaceInfo))

        ' Each six-wide range of indices is one arm. Its lowest index is the place next to place
        ' 0, and its highest index is the outer end of the arm.
        Select Case p.Position.Index
            ' At place 0, p.Direction is ignored and all six directions are offered. Each path has
            ' 14 entries: the start, six places outward along one arm, six places back along the
            ' arm three groups later, then place 0.
            Case 0
                'Center
                result.Add(Direction.NorthEast, New System.Collections.Generic.List(Of PlaceInfo))
                ' The first entry here is p.Position itself, whereas the arm cases start with
                ' Me(p.Position.Index).
                result(Direction.NorthEast).Add(p.Position)
                ' Outward along arm 1–6 (i = 1..6 gives places 1, 2, …, 6).
                For i As Integer = 1 To 6
                    result(Direction.NorthEast).Add(Me(i))
                Next
                ' 25 - i for i = 1..6 gives 24, 23, …, 19, so the path returns along arm 19–24
                ' from its outer end toward place 0.
                For i As Integer = 1 To 6
                    result(Direction.NorthEast).Add(Me(25 - i))
                Next
                ' The closing place 0 makes each center path a full loop back to where it began.
                result(Direction.NorthEast).Add(Me(0))
                result.Add(Direction.SouthEast, New System.Collections.Generic.List(Of PlaceInfo))
                result(Direction.SouthEast).Add(p.Position)
                For i As Integer = 1 To 6
                    ' i + 5 + 1 for i = 1..6 gives places 7 through 12.
                    result(Direction.SouthEast).Add(Me(i + 5 + 1))
                Next
                For i As Integer = 1 To 6
                    ' 41 - 10 - i is 31 - i, which gives 30 down to 25: back along arm 25–30.
                    result(Direction.SouthEast).Add(Me(41 - 10 - i))
                Next
                result(Direction.SouthEast).Add(Me(0))

                result.Add(Direction.South, New System.Collections.Generic.List(Of PlaceInfo))
                result(Direction.South).Add(p.Position)
                For i As Integer = 1 To 6
                    ' i + 11 + 1 gives places 13 through 18.
                    result(Direction.South).Add(Me(i + 11 + 1))
                Next
                For i As Integer = 1 To 6
                    ' 51 - 14 - i is 37 - i, which gives 36 down to 31.
                    result(Direction.South).Add(Me(51 - 14 - i))
                Next
                result(Direction.South).Add(Me(0))

                result.Add(Direction.SouthWest, New System.Collections.Generic.List(Of PlaceInfo))
                result(Direction.SouthWest).Add(p.Position)
                For i As Integer = 1 To 6
                    ' i + 17 + 1 gives places 19 through 24.
                    result(Direction.SouthWest).Add(Me(i + 17 + 1))
                Next
                For i As Integer = 1 To 6
                    ' 7 - i gives 6 down to 1, so this loop is the reverse of the NorthEast one.
                    result(Direction.SouthWest).Add(Me(7 - i))
                Next
                result(Direction.SouthWest).Add(Me(0))

                result.Add(Direction.NorthWest, New System.Collections.Generic.List(Of PlaceInfo))
                result(Direction.NorthWest).Add(p.Position)
                For i As Integer = 1 To 6
                    ' i + 23 + 1 gives places 25 through 30.
                    result(Direction.NorthWest).Add(Me(i + 23 + 1))
                Next
                For i As Integer = 1 To 6
                    ' 13 - i gives 12 down to 7, so this loop is the reverse of the SouthEast one.
                    result(Direction.NorthWest).Add(Me(13 - i))
                Next
                result(Direction.NorthWest).Add(Me(0))

                result.Add(Direction.North, New System.Collections.Generic.List(Of PlaceInfo))
                result(Direction.North).Add(p.Position)
                For i As Integer = 1 To 6
                    ' i + 29 + 1 gives places 31 through 36.
                    result(Direction.North).Add(Me(i + 29 + 1))
                Next
                For i As Integer = 1 To 6
                    ' 19 - i gives 18 down to 13, so this loop is the reverse of the South one.
                    result(Direction.North).Add(Me(19 - i))
                Next
                result(Direction.North).Add(Me(0))
            ' On arm 1–6 only two headings are accepted: NorthEast (outward, toward index 6) and
            ' SouthWest (inward, toward place 0).
            Case 1 To 6
                Select Case p.Direction
                    Case Direction.NorthEast
                        ' External Circle (North East)
                        result.Add(Direction.NorthEast, New System.Collections.Generic.List(Of PlaceInfo))
                        ' The outward path runs from the current index to 6, then 24 down to 19,
                        ' then place 0, and d is not consulted. For example, from place 3 it is 3,
                        ' 4, 5, 6, 24, 23, 22, 21, 20, 19, 0, which is 11 entries.
                        For i As Integer = p.Position.Index To 6
                            result(Direction.NorthEast).Add(Me(i))
                        Next
                        For i As Integer = 24 To 19 Step -1
                            result(Direction.NorthEast).Add(Me(i))
                        Next
                        result(Direction.NorthEast).Add(Me(0))
                    Case Direction.SouthWest
                        ' External Circle (South West)
                        Dim tmp As New System.Collections.Generic.List(Of PlaceInfo)
                        ' tmp holds the route from the current place down to 1 and then place 0.
                        ' It is the shared prefix of every path offered while heading inward.
                        For i As Integer = p.Position.Index To 1 Step -1
                            tmp.Add(Me(i))
                        Next
                        tmp.Add(Me(0))

                        ' On this arm the number of steps to place 0 equals the index. From place
                        ' 3, d = 3 gives 0, so the move stops at or before place 0 and only [3, 2,
                        ' 1, 0] is returned. d = 4 gives -1 and falls through to the branches.
                        If p.Position.Index - d >= 0 Then
                            ' The List constructor copies tmp, so the Adds made later to one path
                            ' do not change tmp or any other path.
                            result.Add(Direction.SouthWest, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                            ' Exit Select leaves only the inner Select on p.Direction; control
                            ' then reaches Return result.
                            Exit Select
                        End If

                        ' The move passes place 0, so five branches are offered. Each is tmp
                        ' followed by another arm outward, the arm opposite it back inward, and
                        ' place 0. NorthEast, the arm just walked, is left out. From place 3 with
                        ' d = 4, SouthEast is 3, 2, 1, 0, 7…12, 30…25, 0, which is 17 entries.
                        result.Add(Direction.SouthEast, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 7 To 12
                            result(Direction.SouthEast).Add(Me(i))
                        Next
                        For i As Integer = 30 To 25 Step -1
                            result(Direction.SouthEast).Add(Me(i))
                        Next
                        result(Direction.SouthEast).Add(Me(0))
                        result.Add(Direction.South, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 13 To 18
                            result(Direction.South).Add(Me(i))
                        Next
                        For i As Integer = 36 To 31 Step -1
                            result(Direction.South).Add(Me(i))
                        Next
                        result(Direction.South).Add(Me(0))
                        ' The key SouthWest is free here because the short SouthWest path above
                        ' exits before this point. This key now names the branch out along 19–24.
                        result.Add(Direction.SouthWest, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 19 To 24
                            result(Direction.SouthWest).Add(Me(i))
                        Next
                        For i As Integer = 6 To 1 Step -1
                            result(Direction.SouthWest).Add(Me(i))
                        Next
                        result(Direction.SouthWest).Add(Me(0))
                        result.Add(Direction.NorthWest, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 25 To 30
                            result(Direction.NorthWest).Add(Me(i))
                        Next
                        For i As Integer = 12 To 7 Step -1
                            result(Direction.NorthWest).Add(Me(i))
                        Next
                        result(Direction.NorthWest).Add(Me(0))
                        result.Add(Direction.North, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 31 To 36
                            result(Direction.North).Add(Me(i))
                        Next
                        For i As Integer = 18 To 13 Step -1
                            result(Direction.North).Add(Me(i))
                        Next
                        result(Direction.North).Add(Me(0))

                    Case Else
                        ' Any heading other than the two along this arm is rejected.
                        Throw New Exception
                End Select
            ' On arm 7–12 the accepted headings are SouthEast (outward) and NorthWest (inward).
            Case 7 To 12
                Select Case p.Direction
                    Case Direction.SouthEast
                        ' External Circle (South East)
                        result.Add(Direction.SouthEast, New System.Collections.Generic.List(Of PlaceInfo))
                        ' Outward from the current index to 12, then 30 down to 25, then place 0.
                        ' From place 9 this is 9, 10, 11, 12, 30…25, 0.
                        For i As Integer = p.Position.Index To 12
                            result(Direction.SouthEast).Add(Me(i))
                        Next
                        For i As Integer = 30 To 25 Step -1
                            result(Direction.SouthEast).Add(Me(i))
                        Next
                        result(Direction.SouthEast).Add(Me(0))
                    Case Direction.NorthWest
                        ' External Circle (North West)
                        Dim tmp As New System.Collections.Generic.List(Of PlaceInfo)
                        ' tmp holds the route from the current place back to 7 and then place 0,
                        ' shared by every inward path.
                        For i As Integer = p.Position.Index To 7 Step -1
                            tmp.Add(Me(i))
                        Next
                        tmp.Add(Me(0))

                        ' Place 7 is one step from place 0, so the steps left to place 0 are index
                        ' - 6. From place 9, d = 3 gives 6 and the single NorthWest path [9, 8, 7,
                        ' 0] is returned. d = 4 gives 5 and leads into the branches.
                        If p.Position.Index - d >= 6 Then
                            result.Add(Direction.NorthWest, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                            Exit Select
                        End If

                        ' These are the branches past place 0; SouthEast, the outward direction of
                        ' this arm, is the one omitted.
                        result.Add(Direction.South, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 13 To 18
                            result(Direction.South).Add(Me(i))
                        Next
                        For i As Integer = 36 To 31 Step -1
                            result(Direction.South).Add(Me(i))
                        Next
                        result(Direction.South).Add(Me(0))
                        result.Add(Direction.SouthWest, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 19 To 24
                            result(Direction.SouthWest).Add(Me(i))
                        Next
                        For i As Integer = 6 To 1 Step -1
                            result(Direction.SouthWest).Add(Me(i))
                        Next
                        result(Direction.SouthWest).Add(Me(0))
                        ' This NorthWest entry replaces nothing, because the short NorthWest path
                        ' exits above. It runs out along 25–30 and back along 12–7.
                        result.Add(Direction.NorthWest, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 25 To 30
                            result(Direction.NorthWest).Add(Me(i))
                        Next
                        For i As Integer = 12 To 7 Step -1
                            result(Direction.NorthWest).Add(Me(i))
                        Next
                        result(Direction.NorthWest).Add(Me(0))
                        result.Add(Direction.North, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 31 To 36
                            result(Direction.North).Add(Me(i))
                        Next
                        For i As Integer = 18 To 13 Step -1
                            result(Direction.North).Add(Me(i))
                        Next
                        result(Direction.North).Add(Me(0))
                        result.Add(Direction.NorthEast, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 1 To 6
                            result(Direction.NorthEast).Add(Me(i))
                        Next
                        For i As Integer = 24 To 19 Step -1
                            result(Direction.NorthEast).Add(Me(i))
                        Next
                        result(Direction.NorthEast).Add(Me(0))

                    Case Else
                        ' Any heading other than SouthEast or NorthWest is rejected.
                        Throw New Exception
                End Select
            ' On arm 13–18 the accepted headings are North (inward) and South (outward).
            Case 13 To 18
                Select Case p.Direction
                    Case Direction.North
                        ' External Circle (North)
                        Dim tmp As New System.Collections.Generic.List(Of PlaceInfo)
                        ' tmp holds the route from the current place down to 13 and then place 0.
                        For i As Integer = p.Position.Index To 13 Step -1
                            tmp.Add(Me(i))
                        Next
                        tmp.Add(Me(0))

                        ' The steps left to place 0 are index - 12. From place 15, d = 3 gives 12
                        ' and the short path [15, 14, 13, 0] is returned. d = 4 goes on to the
                        ' branches.
                        If p.Position.Index - d >= 12 Then
                            result.Add(Direction.North, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                            Exit Select
                        End If

                        ' Direct Direction From This Place
                        result.Add(Direction.SouthWest, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        ' Branches after place 0 leave out South, the outward direction of this
                        ' arm.
                        For i As Integer = 19 To 24
                            result(Direction.SouthWest).Add(Me(i))
                        Next
                        For i As Integer = 6 To 1 Step -1
                            result(Direction.SouthWest).Add(Me(i))
                        Next
                        result(Direction.SouthWest).Add(Me(0))

                        ' Turn Direction From This Place
                        result.Add(Direction.NorthWest, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 25 To 30
                            result(Direction.NorthWest).Add(Me(i))
                        Next
                        For i As Integer = 12 To 7 Step -1
                            result(Direction.NorthWest).Add(Me(i))
                        Next
                        result(Direction.NorthWest).Add(Me(0))
                        result.Add(Direction.North, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 31 To 36
                            result(Direction.North).Add(Me(i))
                        Next
                        For i As Integer = 18 To 13 Step -1
                            result(Direction.North).Add(Me(i))
                        Next
                        result(Direction.North).Add(Me(0))
                        result.Add(Direction.NorthEast, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 1 To 6
                            result(Direction.NorthEast).Add(Me(i))
                        Next
                        For i As Integer = 24 To 19 Step -1
                            result(Direction.NorthEast).Add(Me(i))
                        Next
                        result(Direction.NorthEast).Add(Me(0))
                        result.Add(Direction.SouthEast, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 7 To 12
                            result(Direction.SouthEast).Add(Me(i))
                        Next
                        For i As Integer = 30 To 25 Step -1
                            result(Direction.SouthEast).Add(Me(i))
                        Next
                        result(Direction.SouthEast).Add(Me(0))

                    ' The outward path runs from the current index to 18, then 36 down to 31, then
                    ' place 0, and d is not consulted.
                    Case Direction.South
                        result.Add(Direction.South, New System.Collections.Generic.List(Of PlaceInfo))
                        For i As Integer = p.Position.Index To 18
                            result(Direction.South).Add(Me(i))
                        Next
                        For i As Integer = 36 To 31 Step -1
                            result(Direction.South).Add(Me(i))
                        Next
                        result(Direction.South).Add(Me(0))
                    Case Else
                        ' Any heading other than North or South is rejected.
                        Throw New Exception
                End Select
            ' On arm 19–24 the accepted headings are NorthEast (inward) and SouthWest (outward).
            Case 19 To 24
                Select Case p.Direction
                    Case Direction.NorthEast
                        ' External Circle (North East)
                        Dim tmp As New System.Collections.Generic.List(Of PlaceInfo)
                        ' tmp holds the route from the current place down to 19 and then place 0.
                        For i As Integer = p.Position.Index To 19 Step -1
                            tmp.Add(Me(i))
                        Next
                        tmp.Add(Me(0))

                        ' The steps left to place 0 are index - 18. From place 24, d = 6 gives
                        ' exactly 18, so only the short path [24…19, 0] is returned. d = 7 gives
                        ' 17 and leads into the branches.
                        If p.Position.Index - d >= 18 Then
                            result.Add(Direction.NorthEast, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                            Exit Select
                        End If

                        ' Direct Direction From This Place
                        result.Add(Direction.NorthWest, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        ' Branches after place 0 leave out SouthWest, the outward direction of
                        ' this arm.
                        For i As Integer = 25 To 30
                            result(Direction.NorthWest).Add(Me(i))
                        Next
                        For i As Integer = 12 To 7 Step -1
                            result(Direction.NorthWest).Add(Me(i))
                        Next
                        result(Direction.NorthWest).Add(Me(0))

                        ' Turn Direction From This Place
                        result.Add(Direction.North, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 31 To 36
                            result(Direction.North).Add(Me(i))
                        Next
                        For i As Integer = 18 To 13 Step -1
                            result(Direction.North).Add(Me(i))
                        Next
                        result(Direction.North).Add(Me(0))
                        result.Add(Direction.NorthEast, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 1 To 6
                            result(Direction.NorthEast).Add(Me(i))
                        Next
                        For i As Integer = 24 To 19 Step -1
                            result(Direction.NorthEast).Add(Me(i))
                        Next
                        result(Direction.NorthEast).Add(Me(0))
                        result.Add(Direction.SouthEast, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 7 To 12
                            result(Direction.SouthEast).Add(Me(i))
                        Next
                        For i As Integer = 30 To 25 Step -1
                            result(Direction.SouthEast).Add(Me(i))
                        Next
                        result(Direction.SouthEast).Add(Me(0))
                        result.Add(Direction.South, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 13 To 18
                            result(Direction.South).Add(Me(i))
                        Next
                        For i As Integer = 36 To 31 Step -1
                            result(Direction.South).Add(Me(i))
                        Next
                        result(Direction.South).Add(Me(0))

                    Case Direction.SouthWest
                        result.Add(Direction.SouthWest, New System.Collections.Generic.List(Of PlaceInfo))
                        ' The outward path runs from the current index to 24, then 6 down to 1,
                        ' then place 0.
                        For i As Integer = p.Position.Index To 24
                            result(Direction.SouthWest).Add(Me(i))
                        Next
                        For i As Integer = 6 To 1 Step -1
                            result(Direction.SouthWest).Add(Me(i))
                        Next
                        result(Direction.SouthWest).Add(Me(0))
                    Case Else
                        ' Any heading other than NorthEast or SouthWest is rejected.
                        Throw New Exception
                End Select
            ' On arm 25–30 the accepted headings are SouthEast (inward) and NorthWest (outward).
            Case 25 To 30
                Select Case p.Direction
                    Case Direction.SouthEast
                        ' External Circle (South East)
                        Dim tmp As New System.Collections.Generic.List(Of PlaceInfo)
                        ' tmp holds the route from the current place down to 25 and then place 0.
                        For i As Integer = p.Position.Index To 25 Step -1
                            tmp.Add(Me(i))
                        Next
                        tmp.Add(Me(0))

                        ' The steps left to place 0 are index - 24. From place 27, d = 2 gives 25,
                        ' so the move stops at place 25 and only the short path is returned.
                        If p.Position.Index - d >= 24 Then
                            result.Add(Direction.SouthEast, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                            Exit Select
                        End If

                        ' Direct Direction From This Place
                        result.Add(Direction.North, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        ' Branches after place 0 leave out NorthWest, the outward direction of
                        ' this arm.
                        For i As Integer = 31 To 36
                            result(Direction.North).Add(Me(i))
                        Next
                        For i As Integer = 18 To 13 Step -1
                            result(Direction.North).Add(Me(i))
                        Next
                        result(Direction.North).Add(Me(0))

                        ' Turn Direction From This Place
                        result.Add(Direction.NorthEast, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 1 To 6
                            result(Direction.NorthEast).Add(Me(i))
                        Next
                        For i As Integer = 24 To 19 Step -1
                            result(Direction.NorthEast).Add(Me(i))
                        Next
                        result(Direction.NorthEast).Add(Me(0))
                        result.Add(Direction.SouthEast, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 7 To 12
                            result(Direction.SouthEast).Add(Me(i))
                        Next
                        For i As Integer = 30 To 25 Step -1
                            result(Direction.SouthEast).Add(Me(i))
                        Next
                        result(Direction.SouthEast).Add(Me(0))
                        result.Add(Direction.South, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 13 To 18
                            result(Direction.South).Add(Me(i))
                        Next
                        For i As Integer = 36 To 31 Step -1
                            result(Direction.South).Add(Me(i))
                        Next
                        result(Direction.South).Add(Me(0))
                        result.Add(Direction.SouthWest, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 19 To 24
                            result(Direction.SouthWest).Add(Me(i))
                        Next
                        For i As Integer = 6 To 1 Step -1
                            result(Direction.SouthWest).Add(Me(i))
                        Next
                        result(Direction.SouthWest).Add(Me(0))

                    Case Direction.NorthWest
                        result.Add(Direction.NorthWest, New System.Collections.Generic.List(Of PlaceInfo))
                        ' The outward path runs from the current index to 30, then 12 down to 7,
                        ' then place 0.
                        For i As Integer = p.Position.Index To 30
                            result(Direction.NorthWest).Add(Me(i))
                        Next
                        For i As Integer = 12 To 7 Step -1
                            result(Direction.NorthWest).Add(Me(i))
                        Next
                        result(Direction.NorthWest).Add(Me(0))

                    Case Else
                        ' Any heading other than SouthEast or NorthWest is rejected.
                        Throw New Exception
                End Select
            ' On arm 31–36 the accepted headings are North (outward) and South (inward); here the
            ' outward case is listed first.
            Case 31 To 36
                Select Case p.Direction
                    Case Direction.North
                        result.Add(Direction.North, New System.Collections.Generic.List(Of PlaceInfo))
                        ' The outward path runs from the current index to 36, then 18 down to 13,
                        ' then place 0, and d is not consulted.
                        For i As Integer = p.Position.Index To 36
                            result(Direction.North).Add(Me(i))
                        Next
                        For i As Integer = 18 To 13 Step -1
                            result(Direction.North).Add(Me(i))
                        Next
                        result(Direction.North).Add(Me(0))
                     Case Direction.South
                        Dim tmp As New System.Collections.Generic.List(Of PlaceInfo)
                        ' tmp holds the route from the current place down to 31 and then place 0.
                        For i As Integer = p.Position.Index To 31 Step -1
                            tmp.Add(Me(i))
                        Next
                        tmp.Add(Me(0))

                        ' The steps left to place 0 are index - 30. From place 36, d = 6 gives 30
                        ' and returns only [36…31, 0]. d = 7 gives 29 and leads into the branches.
                        If p.Position.Index - d >= 30 Then
                            result.Add(Direction.South, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                            Exit Select
                        End If

                        ' Direct Direction From This Place
                        result.Add(Direction.NorthEast, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        ' Branches after place 0 leave out North, the outward direction of this
                        ' arm.
                        For i As Integer = 1 To 6
                            result(Direction.NorthEast).Add(Me(i))
                        Next
                        For i As Integer = 24 To 19 Step -1
                            result(Direction.NorthEast).Add(Me(i))
                        Next
                        result(Direction.NorthEast).Add(Me(0))

                        ' Turn Direction From This Place
                        result.Add(Direction.SouthEast, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 7 To 12
                            result(Direction.SouthEast).Add(Me(i))
                        Next
                        For i As Integer = 30 To 25 Step -1
                            result(Direction.SouthEast).Add(Me(i))
                        Next
                        result(Direction.SouthEast).Add(Me(0))
                        result.Add(Direction.South, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 13 To 18
                            result(Direction.South).Add(Me(i))
                        Next
                        For i As Integer = 36 To 31 Step -1
                            result(Direction.South).Add(Me(i))
                        Next
                        result(Direction.South).Add(Me(0))
                        result.Add(Direction.SouthWest, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 19 To 24
                            result(Direction.SouthWest).Add(Me(i))
                        Next
                        For i As Integer = 6 To 1 Step -1
                            result(Direction.SouthWest).Add(Me(i))
                        Next
                        result(Direction.SouthWest).Add(Me(0))
                        result.Add(Direction.NorthWest, New System.Collections.Generic.List(Of PlaceInfo)(tmp))
                        For i As Integer = 25 To 30
                            result(Direction.NorthWest).Add(Me(i))
                        Next
                        For i As Integer = 12 To 7 Step -1
                            result(Direction.NorthWest).Add(Me(i))
                        Next
                        result(Direction.NorthWest).Add(Me(0))

                    Case Else
                        ' Any heading other than North or South is rejected.
                        Throw New Exception
                End Select
            ' Indices outside 0–36 have no place on this board.
            Case Else
                Throw New Exception
        End Select

        ' result holds one of four shapes: six paths from place 0, five paths when an inward move
        ' passes place 0, or a single path when moving outward or when an inward move stops at or
        ' before place 0.
        Return result
    End Function
    ''' <summary>
    ''' Holds one row of three integers per place, indexed by the same numbers that Nomination
    ''' passes to Me(i). A new array is built on each read.
    ''' </summary>
    Public Overrides ReadOnly Property MapData() As Integer(,)
        Get
            ' The bounds (36, 2) give 37 rows of 3 columns. Row 0 is all zeros. In each six-row
            ' group, the first two columns keep a fixed ratio, so rows 1–6 run (4, -2), (6, -3),
            ' …, (16, -8). The third column reads 2, 6, 10, 14, 18 on the first five rows of each
            ' group, and each group's last row has its own value from -1 to -6.
            Return New Integer(36, 2) {{0, 0, 0}, {4, -2, 2}, {6, -3, 6}, {8, -4, 10}, {10, -5, 14}, {12, -6, 18}, {16, -8, -1}, {4, 2, 2}, {6, 3, 6}, {8, 4, 10}, {10, 5, 14}, {12, 6, 18}, {16, 8, -2}, {0, 4, 2}, {0, 6, 6}, {0, 8, 10}, {0, 10, 14}, {0, 12, 18}, {0, 16, -3}, {-4, 2, 2}, {-6, 3, 6}, {-8, 4, 10}, {-10, 5, 14}, {-12, 6, 18}, {-16, 8, -4}, {-4, -2, 2}, {-6, -3, 6}, {-8, -4, 10}, {-10, -5, 14}, {-12, -6, 18}, {-16, -8, -5}, {0, -4, 2}, {0, -6, 6}, {0, -8, 10}, {0, -10, 14}, {0, -12, 18}, {0, -16, -6}}
        End Get
    End Property
End Class
