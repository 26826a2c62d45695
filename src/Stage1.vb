''' <summary>
''' Describes stage one's course as a closed loop of 37 indexed places, 0 to 36, where rows 0 and 36
''' carry identical data. Places 6, 12, 18, 24 and 30 are corners that split the loop into six sides
''' of six steps each. Index, NCheckPoints and MapData are fixed values for this stage. Nomination
''' takes a player's current index and direction plus a count d, and returns candidate routes. Each
''' route is keyed by the direction the player moves in along it and is built from places fetched by
''' index through the class's default indexer Me(i).
''' </summary>
Public Class Stage1 : Inherits StageInfo

    ''' <summary>
    ''' Fixed stage number; it is not an index into MapData.
    ''' </summary>
    Public Overrides ReadOnly Property Index() As Integer
        Get
            Return 1
        End Get
    End Property

    ''' <summary>
    ''' Matches the five rows of MapData whose third column is negative (rows 6, 12, 18, 24 and 30,
    ''' holding -1 to -5 in loop order).
    ''' </summary>
    Public Overrides ReadOnly Property NCheckPoints() As Integer
        Get
            Return 5
        End Get
    End Property

    ''' <summary>
    ''' The getter builds a new 37-by-3 array on every read, so a caller that edits the result does
    ''' not change later reads. Row i holds the data for place i as {x, y, value}.
    ''' </summary>
    Public Overrides ReadOnly Property MapData() As Integer(,)
        Get
            ' The x and y values trace a closed loop, with rows 6, 12, 18, 24 and 30 at the
            ' corners. Row 36 repeats row 0 to close it. Rows i and 36 - i mirror each other: x is
            ' negated and y and the third value are kept, e.g. row 1 {4, -14, 2} and row 35 {-4,
            ' -14, 2}.
            Return {{0, -16, 0}, {4, -14, 2}, {6, -13, 3}, {8, -12, 4}, {10, -11, 5}, {12, -10, 6},
                    {16, -8, -1}, {16, -4, 8}, {16, -2, 9}, {16, 0, 10}, {16, 2, 11}, {16, 4, 12}, {16, 8, -2},
                    {12, 10, 14}, {10, 11, 15}, {8, 12, 16}, {6, 13, 17}, {4, 14, 18},
                    {0, 16, -3}, {-4, 14, 18}, {-6, 13, 17}, {-8, 12, 16}, {-10, 11, 15}, {-12, 10, 14},
                    {-16, 8, -4}, {-16, 4, 12}, {-16, 2, 11}, {-16, 0, 10}, {-16, -2, 9}, {-16, -4, 8}, {-16, -8, -5},
                    {-12, -10, 6}, {-10, -11, 5}, {-8, -12, 4}, {-6, -13, 3}, {-4, -14, 2},
                    {0, -16, 0}}
        End Get
    End Property

    ''' <summary>
    ''' d is used only to decide whether a route stays on the current side or runs on through the
    ''' next corner. No list is cut to d entries. Every list starts with the player's current place.
    ''' Any index outside 0 to 36, or any direction a case does not accept, throws a plain
    ''' System.Exception with no message.
    ''' </summary>
    Public Overrides Function Nomination(ByVal p As PlayerInfo, ByVal d As Integer) As Dictionary(Of Direction, IList(Of PlaceInfo))
        ' Every branch adds exactly one key, except the start case, which adds two. Each key gets
        ' a freshly built list, so callers can change the lists without affecting later calls.
        Dim Result As Dictionary(Of Direction, IList(Of PlaceInfo)) = New Dictionary(Of Direction, IList(Of PlaceInfo))
        Select Case p.Position.Index
            ' Indexes 0 and 36 are the same spot on the loop, and both are treated as the start.
            ' Only a player with no direction yet (Direction.None) is accepted here.
            Case 0, 36
                Select Case p.Direction
                    Case Direction.None
                        Result.Add(Direction.SouthEast, New List(Of PlaceInfo))
                        Result(Direction.SouthEast).Add(p.Position)
                        ' The SouthEast route walks the whole loop forward: current place, then 1
                        ' through 36, for 37 entries.
                        For i As Integer = 1 To 36
                            Result(Direction.SouthEast).Add(Me(i))
                        Next
                        Result.Add(Direction.SouthWest, New List(Of PlaceInfo))
                        Result(Direction.SouthWest).Add(p.Position)
                        ' Me(36 - i) for i = 1 to 36 yields 35 down to 0, so the SouthWest route
                        ' walks the loop backward and ends on place 0.
                        For i As Integer = 1 To 36
                            Result(Direction.SouthWest).Add(Me(36 - i))
                        Next
                    Case Else
                        Throw New System.Exception
                End Select
            ' At a corner, the direction the player arrived with picks a single onward route of
            ' seven entries: the corner plus the six places of the next side. For example,
            ' arriving at 6 heading North (coming down from side 7 to 11) continues NorthWest
            ' through 5 to 0. Arriving heading SouthEast (from side 1 to 5) continues South
            ' through 7 to 12.
            Case 6
                Select Case p.Direction
                    Case Direction.North
                        Result.Add(Direction.NorthWest, New List(Of PlaceInfo))
                        Result(Direction.NorthWest).Add(p.Position)
                        For i As Integer = 1 To 6
                            Result(Direction.NorthWest).Add(Me(6 - i))
                        Next
                    Case Direction.SouthEast
                        Result.Add(Direction.South, New List(Of PlaceInfo))
                        Result(Direction.South).Add(p.Position)
                        For i As Integer = 1 To 6
                            Result(Direction.South).Add(Me(6 + i))
                        Next
                    Case Else
                        Throw New System.Exception
                End Select
            ' Same pattern at 12: NorthEast from side 13 to 17 turns onto North through 11 to 6,
            ' and South from side 7 to 11 turns onto SouthWest through 13 to 18.
            Case 12
                Select Case p.Direction
                    Case Direction.NorthEast
                        Result.Add(Direction.North, New List(Of PlaceInfo))
                        Result(Direction.North).Add(p.Position)
                        For i As Integer = 1 To 6
                            Result(Direction.North).Add(Me(12 - i))
                        Next
                    Case Direction.South
                        Result.Add(Direction.SouthWest, New List(Of PlaceInfo))
                        Result(Direction.SouthWest).Add(p.Position)
                        For i As Integer = 1 To 6
                            Result(Direction.SouthWest).Add(Me(12 + i))
                        Next
                    Case Else
                        Throw New System.Exception
                End Select
            ' At 18: SouthEast (arriving from side 19 to 23) turns onto NorthEast through 17 to
            ' 12, and SouthWest (arriving from side 13 to 17) turns onto NorthWest through 19 to
            ' 24.
            Case 18
                Select Case p.Direction
                    Case Direction.SouthEast
                        Result.Add(Direction.NorthEast, New List(Of PlaceInfo))
                        Result(Direction.NorthEast).Add(p.Position)
                        For i As Integer = 1 To 6
                            Result(Direction.NorthEast).Add(Me(18 - i))
                        Next
                    Case Direction.SouthWest
                        Result.Add(Direction.NorthWest, New List(Of PlaceInfo))
                        Result(Direction.NorthWest).Add(p.Position)
                        For i As Integer = 1 To 6
                            Result(Direction.NorthWest).Add(Me(18 + i))
                        Next
                    Case Else
                        Throw New System.Exception
                End Select
            ' At 24: South turns onto SouthEast through 23 to 18, and NorthWest turns onto North
            ' through 25 to 30.
            Case 24
                Select Case p.Direction
                    Case Direction.South
                        Result.Add(Direction.SouthEast, New List(Of PlaceInfo))
                        Result(Direction.SouthEast).Add(p.Position)
                        For i As Integer = 1 To 6
                            Result(Direction.SouthEast).Add(Me(24 - i))
                        Next
                    Case Direction.NorthWest
                        Result.Add(Direction.North, New List(Of PlaceInfo))
                        Result(Direction.North).Add(p.Position)
                        For i As Integer = 1 To 6
                            Result(Direction.North).Add(Me(24 + i))
                        Next
                    Case Else
                        Throw New System.Exception
                End Select
            ' At 30: North turns onto NorthEast through 31 to 36, ending on the start place.
            ' SouthWest turns onto South through 29 to 24.
            Case 30
                Select Case p.Direction
                    Case Direction.North
                        Result.Add(Direction.NorthEast, New List(Of PlaceInfo))
                        Result(Direction.NorthEast).Add(p.Position)
                        For i As Integer = 1 To 6
                            Result(Direction.NorthEast).Add(Me(30 + i))
                        Next
                    Case Direction.SouthWest
                        Result.Add(Direction.South, New List(Of PlaceInfo))
                        Result(Direction.South).Add(p.Position)
                        For i As Integer = 1 To 6
                            Result(Direction.South).Add(Me(30 - i))
                        Next
                    Case Else
                        Throw New System.Exception
                End Select
            ' On side 1 to 5, SouthEast means moving toward corner 6 and NorthWest means moving
            ' toward 0. Each of the six side cases has this shape: one direction runs up to the
            ' upper corner and the other runs down to the lower one.
            Case 1 To 5
                Select Case p.Direction
                    Case Direction.SouthEast
                        Dim tmp As List(Of PlaceInfo) = New List(Of PlaceInfo)
                        ' tmp holds the current place through corner 6 inclusive. From 4 that is
                        ' 4, 5, 6.
                        For i As Integer = p.Position.Index To 6
                            tmp.Add(Me(i))
                        Next
                        ' If d steps still end at or before the corner, the route keeps the
                        ' SouthEast key and is only tmp. Example: index 4 with d = 2 gives 4 + 2 =
                        ' 6, so SouthEast maps to 4, 5, 6. With d = 3, 7 > 6, so the next branch
                        ' applies.
                        If p.Position.Index + d <= 6 Then
                            Result.Add(Direction.SouthEast, New List(Of PlaceInfo)(tmp))
                        Else
                            ' Passing the corner switches the key to the next side's direction and
                            ' appends that whole side. From 4 with d = 3 the South route is 4, 5,
                            ' 6, 7 through 12, nine entries, even though only three steps were
                            ' asked for.
                            Result.Add(Direction.South, New List(Of PlaceInfo)(tmp))
                            For i As Integer = 7 To 12
                                Result(Direction.South).Add(Me(i))
                            Next
                        End If
                    Case Direction.NorthWest
                        Dim tmp As List(Of PlaceInfo) = New List(Of PlaceInfo)
                        ' Walks down to 0 inclusive. Place 0 is the start and sits in the same
                        ' spot as 36.
                        For i As Integer = p.Position.Index To 0 Step -1
                            tmp.Add(Me(i))
                        Next
                        ' Example: index 2 with d = 4 gives 2 - 4 = -2 < 0. The route becomes
                        ' SouthWest, made of 2, 1, 0 and then 35 down to 30.
                        If p.Position.Index - d >= 0 Then
                            Result.Add(Direction.NorthWest, New List(Of PlaceInfo)(tmp))
                        Else
                            Result.Add(Direction.SouthWest, New List(Of PlaceInfo)(tmp))
                            ' After 0 the walk continues from 35 rather than 36, because 36 is the
                            ' same spot as 0, which is already in the list.
                            For i As Integer = 35 To 30 Step -1
                                Result(Direction.SouthWest).Add(Me(i))
                            Next
                        End If
                    Case Else
                        Throw New System.Exception
                End Select
            ' On side 7 to 11, North heads back toward corner 6 and South heads toward corner 12.
            Case 7 To 11
                Select Case p.Direction
                    Case Direction.North
                        Dim tmp As List(Of PlaceInfo) = New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 6 Step -1
                            tmp.Add(Me(i))
                        Next
                        ' Compares against corner 6, not 0: from 8 with d = 2 the route stays
                        ' North as 8, 7, 6. With d = 3 it becomes NorthWest and adds 5 down to 0.
                        If p.Position.Index - d >= 6 Then
                            Result.Add(Direction.North, New List(Of PlaceInfo)(tmp))
                        Else
                            Result.Add(Direction.NorthWest, New List(Of PlaceInfo)(tmp))
                            For i As Integer = 5 To 0 Step -1
                                Result(Direction.NorthWest).Add(Me(i))
                            Next
                        End If
                    Case Direction.South
                        Dim tmp As List(Of PlaceInfo) = New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 12
                            tmp.Add(Me(i))
                        Next
                        ' From 10 with d = 2 the route stays South as 10, 11, 12. With d = 3, 13 >
                        ' 12, so SouthWest appends 13 to 18.
                        If p.Position.Index + d <= 12 Then
                            Result.Add(Direction.South, New List(Of PlaceInfo)(tmp))
                        Else
                            Result.Add(Direction.SouthWest, New List(Of PlaceInfo)(tmp))
                            For i As Integer = 13 To 18
                                Result(Direction.SouthWest).Add(Me(i))
                            Next
                        End If
                    Case Else
                        Throw New System.Exception
                End Select
            ' On side 13 to 17, NorthEast heads back toward corner 12 and SouthWest heads toward
            ' corner 18.
            Case 13 To 17
                Select Case p.Direction
                    Case Direction.NorthEast
                        Dim tmp As List(Of PlaceInfo) = New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 12 Step -1
                            tmp.Add(Me(i))
                        Next
                        If p.Position.Index - d >= 12 Then
                            Result.Add(Direction.NorthEast, New List(Of PlaceInfo)(tmp))
                        Else
                            Result.Add(Direction.North, New List(Of PlaceInfo)(tmp))
                            For i As Integer = 11 To 6 Step -1
                                Result(Direction.North).Add(Me(i))
                            Next
                        End If
                    Case Direction.SouthWest
                        Dim tmp As List(Of PlaceInfo) = New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 18
                            tmp.Add(Me(i))
                        Next
                        If p.Position.Index + d <= 18 Then
                            Result.Add(Direction.SouthWest, New List(Of PlaceInfo)(tmp))
                        Else
                            Result.Add(Direction.NorthWest, New List(Of PlaceInfo)(tmp))
                            For i As Integer = 19 To 24
                                Result(Direction.NorthWest).Add(Me(i))
                            Next
                        End If
                    Case Else
                        Throw New System.Exception
                End Select
            ' On side 19 to 23, indexes rise toward 24 under NorthWest and fall toward 18 under
            ' SouthEast.
            Case 19 To 23
                Select Case p.Direction
                    Case Direction.NorthWest
                        Dim tmp As List(Of PlaceInfo) = New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 24
                            tmp.Add(Me(i))
                        Next
                        If p.Position.Index + d <= 24 Then
                            Result.Add(Direction.NorthWest, New List(Of PlaceInfo)(tmp))
                        Else
                            Result.Add(Direction.North, New List(Of PlaceInfo)(tmp))
                            For i As Integer = 25 To 30
                                Result(Direction.North).Add(Me(i))
                            Next
                        End If
                    Case Direction.SouthEast
                        Dim tmp As List(Of PlaceInfo) = New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 18 Step -1
                            tmp.Add(Me(i))
                        Next
                        ' From 20 with d = 2 the route stays SouthEast as 20, 19, 18. With d = 3
                        ' it becomes NorthEast and adds 17 down to 12.
                        If p.Position.Index - d >= 18 Then
                            Result.Add(Direction.SouthEast, New List(Of PlaceInfo)(tmp))
                        Else
                            Result.Add(Direction.NorthEast, New List(Of PlaceInfo)(tmp))
                            For i As Integer = 17 To 12 Step -1
                                Result(Direction.NorthEast).Add(Me(i))
                            Next
                        End If
                    Case Else
                        Throw New System.Exception
                End Select
            ' On side 25 to 29, North moves up toward corner 30 and South moves back toward corner
            ' 24.
            Case 25 To 29
                Select Case p.Direction
                    Case Direction.North
                        Dim tmp As List(Of PlaceInfo) = New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 30
                            tmp.Add(Me(i))
                        Next
                        If p.Position.Index + d <= 30 Then
                            Result.Add(Direction.North, New List(Of PlaceInfo)(tmp))
                        Else
                            Result.Add(Direction.NorthEast, New List(Of PlaceInfo)(tmp))
                            For i As Integer = 31 To 36
                                Result(Direction.NorthEast).Add(Me(i))
                            Next
                        End If
                    Case Direction.South
                        Dim tmp As List(Of PlaceInfo) = New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 24 Step -1
                            tmp.Add(Me(i))
                        Next
                        If p.Position.Index - d >= 24 Then
                            Result.Add(Direction.South, New List(Of PlaceInfo)(tmp))
                        Else
                            Result.Add(Direction.SouthEast, New List(Of PlaceInfo)(tmp))
                            For i As Integer = 23 To 18 Step -1
                                Result(Direction.SouthEast).Add(Me(i))
                            Next
                        End If
                    Case Else
                        Throw New System.Exception
                End Select
            ' Last side: 31 to 35. NorthEast runs toward 36, the start, and SouthWest runs back
            ' toward corner 30.
            Case 31 To 35
                Select Case p.Direction
                    Case Direction.NorthEast
                        Dim tmp As List(Of PlaceInfo) = New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 36
                            tmp.Add(Me(i))
                        Next
                        ' From 34 with d = 2, 34 + 2 = 36 and the route stays NorthEast as 34, 35,
                        ' 36. With d = 3 it wraps onto the first side.
                        If p.Position.Index + d <= 36 Then
                            Result.Add(Direction.NorthEast, New List(Of PlaceInfo)(tmp))
                        Else
                            Result.Add(Direction.SouthEast, New List(Of PlaceInfo)(tmp))
                            ' Wrapping continues at 1, not 0, because 36 already stands for the
                            ' start place. The SouthEast route from 34 with d = 3 is 34, 35, 36, 1
                            ' through 6.
                            For i As Integer = 1 To 6
                                Result(Direction.SouthEast).Add(Me(i))
                            Next
                        End If
                    Case Direction.SouthWest
                        Dim tmp As List(Of PlaceInfo) = New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 30 Step -1
                            tmp.Add(Me(i))
                        Next
                        ' From 32 with d = 2 the route stays SouthWest as 32, 31, 30. With d = 3
                        ' it becomes South and adds 29 down to 24.
                        If p.Position.Index - d >= 30 Then
                            Result.Add(Direction.SouthWest, New List(Of PlaceInfo)(tmp))
                        Else
                            Result.Add(Direction.South, New List(Of PlaceInfo)(tmp))
                            For i As Integer = 29 To 24 Step -1
                                Result(Direction.South).Add(Me(i))
                            Next
                        End If
                    Case Else
                        Throw New System.Exception
                End Select
            ' Reached for any index below 0 or above 36, since 0 to 36 are all covered by the
            ' cases above.
            Case Else
                Throw New System.Exception
        End Select
        ' Holds one entry for a side or corner position and two for the start. Nothing is returned
        ' empty, because every unaccepted input throws before this point.
        Return Result
    End Function

End Class
