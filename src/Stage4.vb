''' <summary>
''' Defines stage 4 as a StageInfo made of two parts: a fixed table of three integers for each of 49
''' rows, and a method that takes a player's place index, facing and a count d and returns ordered
''' runs of places leading on from that place. Nomination splits indices 0 to 48 into straight
''' segments whose ends are 0, 6, 12, 18, 24, 30, 36, 42 and 48. It chooses a case first from the
''' index and then from p.Direction, and fetches places through the base class's Item. Runs can
''' branch at indices 0, 24 and 48, while at 6, 12, 18, 30, 36 and 42 a run carries on into one
''' neighbouring segment under a different Direction key. Nothing is kept between calls, since each
''' call builds a new dictionary and new lists.
''' </summary>
Public Class Stage4
    Inherits StageInfo

    Public Overrides ReadOnly Property Index() As Integer
        Get
            Return 4
        End Get
    End Property

    ''' <summary>
    ''' Each read builds a new array, so a caller that changes the result does not affect later
    ''' reads. The table has 49 rows, the same count as the place indices 0 to 48 that Nomination
    ''' handles. Rows 0, 24 and 48 are all zeros. The only rows whose third value is negative are 6,
    ''' 12, 18, 30, 36 and 42, which are exactly the indices Nomination treats as segment ends.
    ''' </summary>
    Public Overrides ReadOnly Property MapData() As Integer(,)
        Get
            ' Rows 25 to 48 repeat rows 1 to 24 with the second value negated, except that the
            ' negative third values run -1 to -3 in the first half and -4 to -6 in the second.
            ' Within each half, row 24-k repeats row k with the first value negated, for example
            ' row 1 {-4,-2,2} and row 23 {4,-2,2}.
            Return New Integer(,) _
            {{0, 0, 0},
             {-4, -2, 2},
             {-6, -3, 4},
             {-8, -4, 6},
             {-10, -5, 8},
             {-12, -6, 10},
             {-16, -8, -1},
             {-12, -10, 10},
             {-10, -11, 12},
             {-8, -12, 14},
             {-6, -13, 16},
             {-4, -14, 18},
             {0, -16, -2},
             {4, -14, 18},
             {6, -13, 16},
             {8, -12, 14},
             {10, -11, 12},
             {12, -10, 10},
             {16, -8, -3},
             {12, -6, 10},
             {10, -5, 8},
             {8, -4, 6},
             {6, -3, 4},
             {4, -2, 2},
             {0, 0, 0},
             {-4, 2, 2},
             {-6, 3, 4},
             {-8, 4, 6},
             {-10, 5, 8},
             {-12, 6, 10},
             {-16, 8, -4},
             {-12, 10, 10},
             {-10, 11, 12},
             {-8, 12, 14},
             {-6, 13, 16},
             {-4, 14, 18},
             {0, 16, -5},
             {4, 14, 18},
             {6, 13, 16},
             {8, 12, 14},
             {10, 11, 12},
             {12, 10, 10},
             {16, 8, -6},
             {12, 6, 10},
             {10, 5, 8},
             {8, 4, 6},
             {6, 3, 4},
             {4, 2, 2},
             {0, 0, 0}}
        End Get
    End Property

    ''' <summary>
    ''' Returns one or more ordered runs of places, each keyed by a Direction. d is used only in the
    ''' straight-segment cases, where it is compared with the distance to the segment's end to
    ''' decide whether the run stops there or carries on past it. No list is ever cut down to d
    ''' entries. An index outside 0 to 48, or a facing that the index's case does not handle, raises
    ''' a plain Exception.
    ''' </summary>
    Public Overrides Function Nomination(ByVal p As PlayerInfo, ByVal d As Integer) As System.Collections.Generic.Dictionary(Of Direction, System.Collections.Generic.IList(Of PlaceInfo))
        ' Every path below adds each Direction key at most once. This matters because
        ' Dictionary.Add throws on a repeated key.
        Dim result As New Dictionary(Of Direction, System.Collections.Generic.IList(Of PlaceInfo))
        ' The cases fall into three groups: indices 0, 24 and 48; the segment ends 6, 12, 18, 30,
        ' 36 and 42; and the five indices strictly inside each segment.
        Select Case p.Position.Index
            ' For these three indices, p.Direction and d are ignored and four runs are returned,
            ' each made of p.Position followed by 24 places. The runs are the same whichever of
            ' the three the player is on, so from index 24 the NorthWest run is 24, 1, 2, ..., 24.
            Case 0, 24, 48
                result.Add(Direction.NorthWest, New List(Of PlaceInfo))
                result(Direction.NorthWest).Add(p.Position)
                ' Item is the base class's lookup by place index. The four loops below differ only
                ' in which 24 indices follow p.Position.
                For i As Integer = 1 To 24
                    result(Direction.NorthWest).Add(Me.Item(i))
                Next
                result.Add(Direction.NorthEast, New List(Of PlaceInfo))
                result(Direction.NorthEast).Add(p.Position)
                ' 24 - i for i = 1 to 24 walks from 23 down to 0.
                For i As Integer = 1 To 24
                    result(Direction.NorthEast).Add(Me.Item(24 - i))
                Next
                result.Add(Direction.SouthWest, New List(Of PlaceInfo))
                result(Direction.SouthWest).Add(p.Position)
                For i As Integer = 1 To 24
                    ' i + 24 walks from 25 up to 48.
                    result(Direction.SouthWest).Add(Me.Item(i + 24))
                Next
                result.Add(Direction.SouthEast, New List(Of PlaceInfo))
                result(Direction.SouthEast).Add(p.Position)
                For i As Integer = 1 To 24
                    ' 48 - i walks from 47 down to 24.
                    result(Direction.SouthEast).Add(Me.Item(48 - i))
                Next

            ' At a segment end, only the two facings that arrive along its neighbouring segments
            ' are accepted. The result is a single run of p.Position plus the six places of the
            ' other segment, keyed by that segment's direction rather than by the incoming facing.
            ' Here, NorthWest gives NorthEast with places 7 to 12, and SouthWest gives SouthEast
            ' with places 5 down to 0.
            Case 6
                Select Case p.Direction
                    Case Direction.NorthWest
                        result.Add(Direction.NorthEast, New List(Of PlaceInfo))
                        result(Direction.NorthEast).Add(p.Position)
                        For i As Integer = 1 To 6
                            result(Direction.NorthEast).Add(Me.Item(i + 6))
                        Next
                    Case Direction.SouthWest
                        result.Add(Direction.SouthEast, New List(Of PlaceInfo))
                        result(Direction.SouthEast).Add(p.Position)
                        For i As Integer = 1 To 6
                            result(Direction.SouthEast).Add(Me.Item(6 - i))
                        Next
                    Case Else
                        ' Any other facing, for example NorthEast at index 6, stops the call.
                        Throw New Exception
                End Select
            ' At index 12, NorthEast leads to a SouthEast run through 13 to 18, and NorthWest
            ' leads to a SouthWest run through 11 down to 6.
            Case 12
                Select Case p.Direction
                    Case Direction.NorthEast
                        result.Add(Direction.SouthEast, New List(Of PlaceInfo))
                        result(Direction.SouthEast).Add(p.Position)
                        For i As Integer = 1 To 6
                            result(Direction.SouthEast).Add(Me.Item(i + 12))
                        Next
                    Case Direction.NorthWest
                        result.Add(Direction.SouthWest, New List(Of PlaceInfo))
                        result(Direction.SouthWest).Add(p.Position)
                        For i As Integer = 1 To 6
                            result(Direction.SouthWest).Add(Me.Item(12 - i))
                        Next
                    Case Else
                        Throw New Exception
                End Select
            ' At index 18, NorthEast leads to a NorthWest run through 17 down to 12, and SouthEast
            ' leads to a SouthWest run through 19 to 24.
            Case 18
                Select Case p.Direction
                    Case Direction.NorthEast
                        result.Add(Direction.NorthWest, New List(Of PlaceInfo))
                        result(Direction.NorthWest).Add(p.Position)
                        For i As Integer = 1 To 6
                            result(Direction.NorthWest).Add(Me.Item(18 - i))
                        Next
                    Case Direction.SouthEast
                        result.Add(Direction.SouthWest, New List(Of PlaceInfo))
                        result(Direction.SouthWest).Add(p.Position)
                        For i As Integer = 1 To 6
                            result(Direction.SouthWest).Add(Me.Item(i + 18))
                        Next
                    Case Else
                        Throw New Exception
                End Select
            ' At index 30, SouthWest leads to a SouthEast run through 31 to 36, and NorthWest
            ' leads to a NorthEast run through 29 down to 24.
            Case 30
                Select Case p.Direction
                    Case Direction.SouthWest
                        result.Add(Direction.SouthEast, New List(Of PlaceInfo))
                        result(Direction.SouthEast).Add(p.Position)
                        For i As Integer = 1 To 6
                            result(Direction.SouthEast).Add(Me.Item(i + 30))
                        Next
                    Case Direction.NorthWest
                        result.Add(Direction.NorthEast, New List(Of PlaceInfo))
                        result(Direction.NorthEast).Add(p.Position)
                        For i As Integer = 1 To 6
                            result(Direction.NorthEast).Add(Me.Item(30 - i))
                        Next
                    Case Else
                        Throw New Exception
                End Select
            ' At index 36, SouthEast leads to a NorthEast run through 37 to 42, and SouthWest
            ' leads to a NorthWest run through 35 down to 30.
            Case 36
                Select Case p.Direction
                    Case Direction.SouthEast
                        result.Add(Direction.NorthEast, New List(Of PlaceInfo))
                        result(Direction.NorthEast).Add(p.Position)
                        For i As Integer = 1 To 6
                            result(Direction.NorthEast).Add(Me.Item(i + 36))
                        Next
                    Case Direction.SouthWest
                        result.Add(Direction.NorthWest, New List(Of PlaceInfo))
                        result(Direction.NorthWest).Add(p.Position)
                        For i As Integer = 1 To 6
                            result(Direction.NorthWest).Add(Me.Item(36 - i))
                        Next
                    Case Else
                        Throw New Exception
                End Select
            ' At index 42, NorthEast leads to a NorthWest run through 43 to 48, and SouthEast
            ' leads to a SouthWest run through 41 down to 36.
            Case 42
                Select Case p.Direction
                    Case Direction.NorthEast
                        result.Add(Direction.NorthWest, New List(Of PlaceInfo))
                        result(Direction.NorthWest).Add(p.Position)
                        For i As Integer = 1 To 6
                            result(Direction.NorthWest).Add(Me.Item(i + 42))
                        Next
                    Case Direction.SouthEast
                        result.Add(Direction.SouthWest, New List(Of PlaceInfo))
                        result(Direction.SouthWest).Add(p.Position)
                        For i As Integer = 1 To 6
                            result(Direction.SouthWest).Add(Me.Item(42 - i))
                        Next
                    Case Else
                        Throw New Exception
                End Select

            ' Every straight-segment case follows one pattern. temp holds each place from the
            ' current index to the segment end in the direction of travel, both ends included. If
            ' d does not carry past that end, temp alone is returned under the facing; landing
            ' exactly on the end counts as not passing it. Otherwise temp is copied into each run
            ' that continues beyond the end.
            Case 1 To 5
                Select Case p.Direction
                    Case Direction.SouthEast
                        Dim temp As New List(Of PlaceInfo)
                        ' Counting down keeps the list in travel order, so from index 3 it holds
                        ' 3, 2, 1, 0.
                        For i As Integer = p.Position.Index To 0 Step -1
                            temp.Add(Me.Item(i))
                        Next
                        ' From 3 with d = 3, 3 - 3 = 0 keeps the single SouthEast run 3, 2, 1, 0.
                        ' With d = 4 the difference is -1, so three runs through index 0 are
                        ' built, each holding temp plus 24 more places for 28 entries.
                        If p.Position.Index - d >= 0 Then
                            result.Add(Direction.SouthEast, New List(Of PlaceInfo)(temp))
                        Else
                            ' The List copy constructor gives each branch its own storage, so
                            ' appending to one branch changes neither temp nor the other branches.
                            result.Add(Direction.NorthEast, New List(Of PlaceInfo)(temp))
                            ' Past index 0, the runs continue with NorthEast through 23 down to 0,
                            ' SouthWest through 25 to 48, and SouthEast through 47 down to 24. No
                            ' NorthWest run is added here.
                            For i As Integer = 23 To 0 Step -1
                                result(Direction.NorthEast).Add(Me.Item(i))
                            Next
                            result.Add(Direction.SouthWest, New List(Of PlaceInfo)(temp))
                            For i As Integer = 25 To 48
                                result(Direction.SouthWest).Add(Me.Item(i))
                            Next
                            result.Add(Direction.SouthEast, New List(Of PlaceInfo)(temp))
                            For i As Integer = 47 To 24 Step -1
                                result(Direction.SouthEast).Add(Me.Item(i))
                            Next
                        End If

                    Case Direction.NorthWest
                        Dim temp As New List(Of PlaceInfo)
                        ' The list counts up to the segment end at 6, so from 4 it holds 4, 5, 6.
                        For i As Integer = p.Position.Index To 6
                            temp.Add(Me.Item(i))
                        Next
                        ' From 4, d = 2 lands on 6 and keeps one NorthWest run. With d = 3 the run
                        ' passes 6 and becomes a NorthEast run 4, 5, 6, 7, ..., 12 with 9 entries.
                        If p.Position.Index + d <= 6 Then
                            result.Add(Direction.NorthWest, New List(Of PlaceInfo)(temp))
                        Else
                            result.Add(Direction.NorthEast, New List(Of PlaceInfo)(temp))
                            For i As Integer = 7 To 12
                                result(Direction.NorthEast).Add(Me.Item(i))
                            Next
                        End If
                    Case Else
                        Throw New Exception
                End Select

            ' This is the segment between 6 and 12. NorthEast climbs to 12 and then continues with
            ' 13 to 18, and SouthWest descends to 6 and then continues with 5 down to 0.
            Case 7 To 11
                Select Case p.Direction
                    Case Direction.NorthEast
                        Dim temp As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 12
                            temp.Add(Me.Item(i))
                        Next
                        ' From 10, d = 2 reaches 12 exactly and keeps one run. With d = 3 the
                        ' result is a SouthEast run 10, 11, 12, 13, ..., 18.
                        If p.Position.Index + d <= 12 Then
                            result.Add(Direction.NorthEast, New List(Of PlaceInfo)(temp))
                        Else
                            result.Add(Direction.SouthEast, New List(Of PlaceInfo)(temp))
                            For i As Integer = 13 To 18
                                result(Direction.SouthEast).Add(Me.Item(i))
                            Next
                        End If

                    Case Direction.SouthWest
                        Dim temp As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 6 Step -1
                            temp.Add(Me.Item(i))
                        Next
                        ' The bound here is 6, not 0. From 8 with d = 2 the run stops at 6, and
                        ' with d = 3 it becomes a SouthEast run 8, 7, 6, 5, ..., 0.
                        If p.Position.Index - d >= 6 Then
                            result.Add(Direction.SouthWest, New List(Of PlaceInfo)(temp))
                        Else
                            result.Add(Direction.SouthEast, New List(Of PlaceInfo)(temp))
                            For i As Integer = 5 To 0 Step -1
                                result(Direction.SouthEast).Add(Me.Item(i))
                            Next
                        End If
                    Case Else
                        Throw New Exception
                End Select

            ' This is the segment between 12 and 18. SouthEast climbs to 18 and continues under
            ' SouthWest with 19 to 24, and NorthWest descends to 12 and continues under SouthWest
            ' with 11 down to 6.
            Case 13 To 17
                Select Case p.Direction
                    Case Direction.SouthEast
                        Dim temp As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 18
                            temp.Add(Me.Item(i))
                        Next
                        ' From 16, d = 2 stops at 18, while d = 3 gives the SouthWest run 16, 17,
                        ' 18, 19, ..., 24.
                        If p.Position.Index + d <= 18 Then
                            result.Add(Direction.SouthEast, New List(Of PlaceInfo)(temp))
                        Else
                            result.Add(Direction.SouthWest, New List(Of PlaceInfo)(temp))
                            For i As Integer = 19 To 24
                                result(Direction.SouthWest).Add(Me.Item(i))
                            Next
                        End If


                    Case Direction.NorthWest
                        Dim temp As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 12 Step -1
                            temp.Add(Me.Item(i))
                        Next
                        ' From 14, d = 2 stops at 12, while d = 3 gives the SouthWest run 14, 13,
                        ' 12, 11, ..., 6.
                        If p.Position.Index - d >= 12 Then
                            result.Add(Direction.NorthWest, New List(Of PlaceInfo)(temp))
                        Else
                            result.Add(Direction.SouthWest, New List(Of PlaceInfo)(temp))
                            For i As Integer = 11 To 6 Step -1
                                result(Direction.SouthWest).Add(Me.Item(i))
                            Next
                        End If

                    Case Else
                        Throw New Exception
                End Select
            ' This segment ends at index 24, so moving SouthWest past that end branches three
            ' ways. Moving NorthEast past 18 instead continues with 17 down to 12 under NorthWest.
            Case 19 To 23
                Select Case p.Direction
                    Case Direction.SouthWest
                        Dim temp As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 24
                            temp.Add(Me.Item(i))
                        Next
                        ' From 22 with d = 2 the run 22, 23, 24 is kept as it is. With d = 3 it is
                        ' copied into three runs: NorthWest adds 1 to 24, SouthWest adds 25 to 48,
                        ' and SouthEast adds 47 down to 24.
                        If p.Position.Index + d <= 24 Then
                            result.Add(Direction.SouthWest, New List(Of PlaceInfo)(temp))
                        Else
                            result.Add(Direction.NorthWest, New List(Of PlaceInfo)(temp))
                            For i As Integer = 1 To 24
                                result(Direction.NorthWest).Add(Me.Item(i))
                            Next
                            result.Add(Direction.SouthWest, New List(Of PlaceInfo)(temp))
                            For i As Integer = 25 To 48
                                result(Direction.SouthWest).Add(Me.Item(i))
                            Next
                            result.Add(Direction.SouthEast, New List(Of PlaceInfo)(temp))
                            For i As Integer = 47 To 24 Step -1
                                result(Direction.SouthEast).Add(Me.Item(i))
                            Next
                        End If
                    Case Direction.NorthEast
                        Dim temp As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 18 Step -1
                            temp.Add(Me.Item(i))
                        Next
                        ' From 20, d = 2 stops at 18, while d = 3 gives the NorthWest run 20, 19,
                        ' 18, 17, ..., 12.
                        If p.Position.Index - d >= 18 Then
                            result.Add(Direction.NorthEast, New List(Of PlaceInfo)(temp))
                        Else
                            result.Add(Direction.NorthWest, New List(Of PlaceInfo)(temp))
                            For i As Integer = 17 To 12 Step -1
                                result(Direction.NorthWest).Add(Me.Item(i))
                            Next
                        End If
                    Case Else
                        Throw New Exception
                End Select
            ' This is the segment between 24 and 30. SouthWest climbs to 30 and continues under
            ' SouthEast with 31 to 36, and NorthEast descends to 24 and branches three ways past
            ' it.
            Case 25 To 29
                Select Case p.Direction
                    Case Direction.SouthWest
                        Dim temp As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 30
                            temp.Add(Me.Item(i))
                        Next
                        ' From 28, d = 2 stops at 30, while d = 3 gives the SouthEast run 28, 29,
                        ' 30, 31, ..., 36.
                        If p.Position.Index + d <= 30 Then
                            result.Add(Direction.SouthWest, New List(Of PlaceInfo)(temp))
                        Else
                            result.Add(Direction.SouthEast, New List(Of PlaceInfo)(temp))
                            For i As Integer = 31 To 36
                                result(Direction.SouthEast).Add(Me.Item(i))
                            Next
                        End If

                    Case Direction.NorthEast
                        Dim temp As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 24 Step -1
                            temp.Add(Me.Item(i))
                        Next
                        ' From 26, d = 3 gives 26 - 3 = 23, which passes 24. The run 26, 25, 24 is
                        ' then copied into NorthWest with 1 to 24 added, NorthEast with 23 down to
                        ' 0, and SouthEast with 47 down to 24.
                        If p.Position.Index - d >= 24 Then
                            result.Add(Direction.NorthEast, New List(Of PlaceInfo)(temp))
                        Else
                            result.Add(Direction.NorthWest, New List(Of PlaceInfo)(temp))
                            For i As Integer = 1 To 24
                                result(Direction.NorthWest).Add(Me.Item(i))
                            Next
                            result.Add(Direction.NorthEast, New List(Of PlaceInfo)(temp))
                            For i As Integer = 23 To 0 Step -1
                                result(Direction.NorthEast).Add(Me.Item(i))
                            Next
                            result.Add(Direction.SouthEast, New List(Of PlaceInfo)(temp))
                            For i As Integer = 47 To 24 Step -1
                                result(Direction.SouthEast).Add(Me.Item(i))
                            Next
                        End If
                    Case Else
                        Throw New Exception
                End Select
            ' This is the segment between 30 and 36. SouthEast climbs to 36 and continues under
            ' NorthEast with 37 to 42, and NorthWest descends to 30 and continues under NorthEast
            ' with 29 down to 24.
            Case 31 To 35
                Select Case p.Direction
                    Case Direction.SouthEast
                        Dim temp As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 36
                            temp.Add(Me.Item(i))
                        Next
                        If p.Position.Index + d <= 36 Then
                            result.Add(Direction.SouthEast, New List(Of PlaceInfo)(temp))
                        Else
                            result.Add(Direction.NorthEast, New List(Of PlaceInfo)(temp))
                            For i As Integer = 37 To 42
                                result(Direction.NorthEast).Add(Me.Item(i))
                            Next
                        End If
                    Case Direction.NorthWest
                        Dim temp As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 30 Step -1
                            temp.Add(Me.Item(i))
                        Next
                        ' From 32, d = 2 stops at 30, while d = 3 gives the NorthEast run 32, 31,
                        ' 30, 29, ..., 24.
                        If p.Position.Index - d >= 30 Then
                            result.Add(Direction.NorthWest, New List(Of PlaceInfo)(temp))
                        Else
                            result.Add(Direction.NorthEast, New List(Of PlaceInfo)(temp))
                            For i As Integer = 29 To 24 Step -1
                                result(Direction.NorthEast).Add(Me.Item(i))
                            Next
                        End If

                    Case Else
                        Throw New Exception
                End Select
            ' This is the segment between 36 and 42. NorthEast climbs to 42 and continues under
            ' NorthWest with 43 to 48, and SouthWest descends to 36 and continues under NorthWest
            ' with 35 down to 30.
            Case 37 To 41
                Select Case p.Direction
                    Case Direction.NorthEast
                        Dim temp As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 42
                            temp.Add(Me.Item(i))
                        Next
                        ' From 40, d = 2 stops at 42, while d = 3 gives the NorthWest run 40, 41,
                        ' 42, 43, ..., 48.
                        If p.Position.Index + d <= 42 Then
                            result.Add(Direction.NorthEast, New List(Of PlaceInfo)(temp))
                        Else
                            result.Add(Direction.NorthWest, New List(Of PlaceInfo)(temp))
                            For i As Integer = 43 To 48
                                result(Direction.NorthWest).Add(Me.Item(i))
                            Next
                        End If
                    Case Direction.SouthWest
                        Dim temp As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 36 Step -1
                            temp.Add(Me.Item(i))
                        Next
                        If p.Position.Index - d >= 36 Then
                            result.Add(Direction.SouthWest, New List(Of PlaceInfo)(temp))
                        Else
                            result.Add(Direction.NorthWest, New List(Of PlaceInfo)(temp))
                            For i As Integer = 35 To 30 Step -1
                                result(Direction.NorthWest).Add(Me.Item(i))
                            Next
                        End If

                    Case Else
                        Throw New Exception
                End Select
            ' This segment ends at index 48, the last place, so moving NorthWest past it branches
            ' three ways. Moving SouthEast past 42 instead continues under SouthWest with 41 down
            ' to 36.
            Case 43 To 47
                Select Case p.Direction
                    Case Direction.NorthWest
                        Dim temp As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 48
                            temp.Add(Me.Item(i))
                        Next
                        ' From 46, d = 2 keeps the run 46, 47, 48. With d = 3 it is copied into
                        ' NorthWest with 1 to 24 added, NorthEast with 23 down to 0, and SouthWest
                        ' with 25 to 48.
                        If p.Position.Index + d <= 48 Then
                            result.Add(Direction.NorthWest, New List(Of PlaceInfo)(temp))
                        Else
                            result.Add(Direction.NorthWest, New List(Of PlaceInfo)(temp))
                            For i As Integer = 1 To 24
                                result(Direction.NorthWest).Add(Me.Item(i))
                            Next
                            result.Add(Direction.NorthEast, New List(Of PlaceInfo)(temp))
                            For i As Integer = 23 To 0 Step -1
                                result(Direction.NorthEast).Add(Me.Item(i))
                            Next
                            result.Add(Direction.SouthWest, New List(Of PlaceInfo)(temp))
                            For i As Integer = 25 To 48
                                result(Direction.SouthWest).Add(Me.Item(i))
                            Next
                        End If
                    Case Direction.SouthEast
                        Dim temp As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 42 Step -1
                            temp.Add(Me.Item(i))
                        Next
                        ' From 44, d = 2 stops at 42, while d = 3 gives the SouthWest run 44, 43,
                        ' 42, 41, ..., 36.
                        If p.Position.Index - d >= 42 Then
                            result.Add(Direction.SouthEast, New List(Of PlaceInfo)(temp))
                        Else
                            result.Add(Direction.SouthWest, New List(Of PlaceInfo)(temp))
                            For i As Integer = 41 To 36 Step -1
                                result(Direction.SouthWest).Add(Me.Item(i))
                            Next
                        End If
                    Case Else
                        Throw New Exception
                End Select
            Case Else
                ' Any index below 0 or above 48 ends up here.
                Throw New Exception
        End Select

        ' The dictionary holds four entries at indices 0, 24 and 48, three when a run passes 0, 24
        ' or 48 from inside a segment, and one in every other case.
        Return result
    End Function
End Class
