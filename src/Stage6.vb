' Models a stage of 55 numbered places (0 to 54). For a player's place and heading, it works out
' which runs of places the player can move along next. MapData holds one row of three integers per
' place. Nomination branches on the player's index and Direction, uses the distance d only to
' decide whether a move passes a turning index, and builds lists by walking index ranges forward
' or backward through Me.Item. The places form three runs of 18 steps (0–18, 18–36 and 36–54), and
' the run ends 0, 18, 36 and 54 carry identical rows. Indices 6, 12, 24, 30, 42 and 48 split each
' run into six-place segments, and any index and heading pair the code does not handle throws.
Partial Public Class Stage6
    Inherits StageInfo

    Public Overrides ReadOnly Property Index() As Integer
        Get
            Return 6
        End Get
    End Property

    ''' <summary>
    ''' Builds a new 55-by-3 array on every Get, so a caller that edits the returned array does not
    ''' change what the next read returns. Row numbers 0 to 54 are the same range that Nomination's
    ''' Select Case accepts.
    ''' </summary>
    Public Overrides ReadOnly Property MapData() As Integer(,)
        Get
            ' Rows 0, 18, 36 and 54 are all {0, 0, 0}. Rows 6, 12, 24, 30, 42 and 48 are the only
            ' rows with a negative third value, and these are exactly the indices that Nomination
            ' handles one by one.
            Return New Integer(,) {
            {0, 0, 0},
            {4, 0, 6},
            {6, 0, 7},
            {8, 0, 8},
            {10, 0, 9},
            {12, 0, 10},
            {16, 0, -1},
            {14, -4, 12},
            {13, -6, 14},
            {12, -8, 18},
            {11, -10, 14},
            {10, -12, 12},
            {8, -16, -2},
            {6, -12, 10},
            {5, -10, 9},
            {4, -8, 8},
            {3, -6, 7},
            {2, -4, 6},
            {0, 0, 0},
            {-2, -4, 6},
            {-3, -6, 7},
            {-4, -8, 8},
            {-5, -10, 9},
            {-6, -12, 10},
            {-8, -16, -3},
            {-10, -12, 12},
            {-11, -10, 14},
            {-12, -8, 18},
            {-13, -6, 14},
            {-14, -4, 12},
            {-16, 0, -4},
            {-12, 0, 10},
            {-10, 0, 9},
            {-8, 0, 8},
            {-6, 0, 7},
            {-4, 0, 6},
            {0, 0, 0},
            {-2, 4, 6},
            {-3, 6, 7},
            {-4, 8, 8},
            {-5, 10, 9},
            {-6, 12, 10},
            {-8, 16, -5},
            {-4, 16, 12},
            {-2, 16, 14},
            {0, 16, 18},
            {2, 16, 14},
            {4, 16, 12},
            {8, 16, -6},
            {6, 12, 10},
            {5, 10, 9},
            {4, 8, 8},
            {3, 6, 7},
            {2, 4, 6},
            {0, 0, 0}
        }
        End Get
    End Property

    ''' <summary>
    ''' Returns one list of places per direction the player may leave in, keyed by that direction.
    ''' Every list starts at the player's own place and runs to a turning index or a run end; it is
    ''' never cut down to d places. Two things choose the branch: p.Position.Index picks the segment
    ''' and p.Direction picks which way along it the player is heading. The lower index of a segment
    ''' is reached with one heading and the higher index with another, for example West toward 0 and
    ''' East toward 6 in segment 0–6.
    ''' </summary>
    Public Overloads Overrides Function Nomination(ByVal p As PlayerInfo, ByVal d As Integer) As Dictionary(Of Direction, IList(Of PlaceInfo))
        ' Within any one branch each key is added only once, so Dictionary.Add never meets a
        ' duplicate key here.
        Dim result As New Dictionary(Of Direction, IList(Of PlaceInfo))

        ' Indices are tested one case at a time in order. The single turning indices are listed
        ' before the ranges 1 To 5 and so on, and none of the ranges includes a turning index, so
        ' every index from 0 to 54 reaches exactly one case.
        Select Case p.Position.Index
            ' At a run end, the heading and d are ignored and all six directions are offered. Each
            ' list holds 19 entries: the player's place followed by 18 items, which is one whole
            ' run walked in one direction. For example, East gives the player's place followed by
            ' items 1 through 18.
            Case 0, 18, 36, 54
                ''åˆ†åˆ‡ã‚Œ0
                result.Add(Direction.East, New List(Of PlaceInfo))
                ' The hub lists begin with p.Position itself, while the range branches below begin
                ' with Me.Item of the player's index.
                result(Direction.East).Add(p.Position)
                For i = 1 To 18
                    result(Direction.East).Add(Me.Item(i))
                Next
                result.Add(Direction.NorthEast, New List(Of PlaceInfo))
                result(Direction.NorthEast).Add(p.Position)
                For i = 1 To 18
                    ' When i runs from 1 to 18, 18 - i gives 17 down to 0, which walks the first
                    ' run backward from its far end.
                    result(Direction.NorthEast).Add(Me.Item(18 - i))
                Next
                result.Add(Direction.NorthWest, New List(Of PlaceInfo))
                result(Direction.NorthWest).Add(p.Position)
                For i = 1 To 18
                    ' This gives items 19 to 36. The second run starts after 18 because the rows
                    ' at 18 and 36 equal the row at 0, where the player already stands.
                    result(Direction.NorthWest).Add(Me.Item(i + 18))
                Next
                result.Add(Direction.West, New List(Of PlaceInfo))
                result(Direction.West).Add(p.Position)
                For i = 1 To 18
                    ' When i runs from 1 to 18, 36 - i gives 35 down to 18, which is the second
                    ' run walked backward.
                    result(Direction.West).Add(Me.Item(36 - i))
                Next
                result.Add(Direction.SouthWest, New List(Of PlaceInfo))
                result(Direction.SouthWest).Add(p.Position)
                For i = 1 To 18
                    result(Direction.SouthWest).Add(Me.Item(i + 36))
                Next
                result.Add(Direction.SouthEast, New List(Of PlaceInfo))
                result(Direction.SouthEast).Add(p.Position)
                For i = 1 To 18
                    ' When i runs from 1 to 18, 54 - i gives 53 down to 36, which is the third run
                    ' walked backward.
                    result(Direction.SouthEast).Add(Me.Item(54 - i))
                Next

            ' At a turning index, only the single continuation of the current heading is returned,
            ' and d is not consulted. Heading East (rising from 1 to 5), the list continues with 7
            ' through 18. Heading SouthEast (falling from 11 to 7), it continues with 5 down to 0.
            Case 6
                ''åˆ†åˆ‡ã‚Œ1
                Select Case p.Direction
                Case Direction.East
                    result.Add(Direction.NorthWest, New List(Of PlaceInfo))
                    result(Direction.NorthWest).Add(p.Position)
                    For i = 1 To 12
                        result(Direction.NorthWest).Add(Me.Item(i + 6))
                    Next
                Case Direction.SouthEast
                    result.Add(Direction.West, New List(Of PlaceInfo))
                    result(Direction.West).Add(p.Position)
                    For i = 1 To 6
                        result(Direction.West).Add(Me.Item(6 - i))
                    Next
                Case Else
                    ' Any other heading at index 6 is treated as invalid and throws, with no
                    ' message.
                    Throw New Exception
                End Select
            ' Heading NorthEast means the player fell from 13–17 onto 12, so the path goes on with
            ' 11 down to 0. Heading NorthWest means the player rose from 7–11 onto 12, so the path
            ' goes on with 13 through 18.
            Case 12
                ''å¤–å‘¨å·¦ä¸‹
                Select Case p.Direction
                Case Direction.NorthEast
                    result.Add(Direction.SouthEast, New List(Of PlaceInfo))
                    result(Direction.SouthEast).Add(p.Position)
                    For i = 1 To 12
                        result(Direction.SouthEast).Add(Me.Item(12 - i))
                    Next
                Case Direction.NorthWest
                    result.Add(Direction.SouthWest, New List(Of PlaceInfo))
                    result(Direction.SouthWest).Add(p.Position)
                    For i = 1 To 6
                        result(Direction.SouthWest).Add(Me.Item(i + 12))
                    Next
                Case Else
                    Throw New Exception
                End Select
            ' Heading NorthEast (falling from 25–29) goes on with 23 down to 18, a list of 6
            ' items. Heading NorthWest (rising from 19–23) goes on with 25 through 36, a list of
            ' 12 items.
            Case 24
                ''å¤–å‘¨å·¦ä¸Š
                Select Case p.Direction
                Case Direction.NorthEast
                    result.Add(Direction.SouthEast, New List(Of PlaceInfo))
                    result(Direction.SouthEast).Add(p.Position)
                    For i = 1 To 6
                        result(Direction.SouthEast).Add(Me.Item(24 - i))
                    Next
                Case Direction.NorthWest
                    result.Add(Direction.SouthWest, New List(Of PlaceInfo))
                    result(Direction.SouthWest).Add(p.Position)
                    For i = 1 To 12
                        result(Direction.SouthWest).Add(Me.Item(i + 24))
                    Next
                Case Else
                    Throw New Exception
                End Select
            ' Heading SouthWest (rising from 25–29) goes on with 31 through 36. Heading West
            ' (falling from 31–35) goes on with 29 down to 18.
            Case 30
                ''å¤–å‘¨æœ€ä¸Š
                Select Case p.Direction
                Case Direction.SouthWest
                    result.Add(Direction.East, New List(Of PlaceInfo))
                    result(Direction.East).Add(p.Position)
                    For i = 1 To 6
                        result(Direction.East).Add(Me.Item(i + 30))
                    Next
                Case Direction.West
                    result.Add(Direction.NorthEast, New List(Of PlaceInfo))
                    result(Direction.NorthEast).Add(p.Position)
                    For i = 1 To 12
                        result(Direction.NorthEast).Add(Me.Item(30 - i))
                    Next
                Case Else
                    Throw New Exception
                End Select
            ' Heading SouthWest (rising from 37–41) goes on with 43 through 54. Heading West
            ' (falling from 43–47) goes on with 41 down to 36.
            Case 42
                ''å¤–å‘¨å³ä¸Š
                Select Case p.Direction
                Case Direction.SouthWest
                    result.Add(Direction.East, New List(Of PlaceInfo))
                    result(Direction.East).Add(p.Position)
                    For i = 1 To 12
                        result(Direction.East).Add(Me.Item(i + 42))
                    Next
                Case Direction.West
                    result.Add(Direction.NorthEast, New List(Of PlaceInfo))
                    result(Direction.NorthEast).Add(p.Position)
                    For i = 1 To 6
                        result(Direction.NorthEast).Add(Me.Item(42 - i))
                    Next
                Case Else
                    Throw New Exception
                End Select
            ' Heading East (rising from 43–47) goes on with 49 through 54. Heading SouthEast
            ' (falling from 49–53) goes on with 47 down to 36.
            Case 48
                ''å¤–å‘¨å³ä¸‹
                Select Case p.Direction
                Case Direction.East
                    result.Add(Direction.NorthWest, New List(Of PlaceInfo))
                    result(Direction.NorthWest).Add(p.Position)
                    For i = 1 To 6
                        result(Direction.NorthWest).Add(Me.Item(i + 48))
                    Next
                Case Direction.SouthEast
                    result.Add(Direction.West, New List(Of PlaceInfo))
                    result(Direction.West).Add(p.Position)
                    For i = 1 To 12
                        result(Direction.West).Add(Me.Item(48 - i))
                    Next
                Case Else
                    Throw New Exception
                End Select
            ' Covers the segment from 0 to 6, where East walks up toward 6 and West walks down
            ' toward 0. Each of the range cases that follow has the same shape: collect the places
            ' up to the segment end, then test whether index plus or minus d reaches beyond that
            ' end.
            Case 1 To 5
                ''å¤–å‘¨å·¦â†’å·¦â†’å·¦ä¸Š
                Select Case p.Direction
                Case Direction.East
                    ''æ­£æ–¹å‘â†’é€†æ–¹å‘ã®å ´åˆâ†’åˆ†åˆ‡ã‚Œå‰å¾Œã§åˆ†åˆ‡ã‚Œã™ãã‚‹å ´åˆ
                    Dim lp As New List(Of PlaceInfo)(), i As Integer
                    ' lp always includes the player's own place first, so it is never empty.
                    For i = p.Position.Index To 6
                        lp.Add(Me.Item(i))
                    Next
                    ' Landing exactly on 6 does not count as passing it. For example, index 4 with
                    ' d = 2 gives 6 <= 6, so the result is East: items 4, 5, 6. With d = 3, the
                    ' sum is 7, so the result is NorthWest: items 4, 5, 6 and then 7 to 18, 15
                    ' entries in all.
                    If p.Position.Index + d <= 6 Then
                        ' Each dictionary entry gets its own copy of lp. Later Add calls on one
                        ' list therefore cannot change another entry's list, or lp itself.
                        result.Add(Direction.East, New List(Of PlaceInfo)(lp))
                    Else
                        result.Add(Direction.NorthWest, New List(Of PlaceInfo)(lp))
                        For i = 7 To 18
                            result(Direction.NorthWest).Add(Me.Item(i))
                        Next

                    End If
                Case Direction.West
                    ''é€†æ–¹å‘â†’æ­£æ–¹å‘ã®å ´åˆâ†’åˆ†åˆ‡ã‚Œå‰å¾Œã§åˆ†åˆ‡ã‚Œã™ãã‚‹å ´åˆ
                    Dim lp As New List(Of PlaceInfo)(), i As Integer
                    For i = p.Position.Index To 0 Step -1
                        lp.Add(Me.Item(i))
                    Next
                    ' For example, index 2 with d = 2 gives 0 >= 0, so the player stops at 0 and
                    ' gets one West list. With d = 3, the result is -1, so the move passes the run
                    ' end and the player gets five branching lists.
                    If p.Position.Index - d >= 0 Then
                        result.Add(Direction.West, New List(Of PlaceInfo)(lp))
                    Else
                        ' Passing the run end at 0 offers five of the six hub directions. East (1
                        ' to 18) is left out, because it would send the player back up the same
                        ' segment just walked. Each list joins lp, which ends at item 0, to a walk
                        ' that starts beside the shared rows at 0, 18 and 36.
                        result.Add(Direction.NorthEast, New List(Of PlaceInfo)(lp))
                        ' Item 17 follows item 0 here because row 18 holds the same values as row
                        ' 0, so this walk leaves from the far end of the first run.
                        For i = 17 To 0 Step -1
                            result(Direction.NorthEast).Add(Me.Item(i))
                        Next
                        result.Add(Direction.NorthWest, New List(Of PlaceInfo)(lp))
                        For i = 19 To 36
                            result(Direction.NorthWest).Add(Me.Item(i))
                        Next
                        result.Add(Direction.West, New List(Of PlaceInfo)(lp))
                        For i = 35 To 18 Step -1
                            result(Direction.West).Add(Me.Item(i))
                        Next
                        result.Add(Direction.SouthWest, New List(Of PlaceInfo)(lp))
                        For i = 37 To 54
                            result(Direction.SouthWest).Add(Me.Item(i))
                        Next
                        result.Add(Direction.SouthEast, New List(Of PlaceInfo)(lp))
                        For i = 53 To 36 Step -1
                            result(Direction.SouthEast).Add(Me.Item(i))
                        Next
                    End If
                Case Else
                    Throw New Exception
                End Select
            ' Covers the segment from 6 to 12. SouthEast walks down toward 6 and NorthWest walks
            ' up toward 12.
            Case 7 To 11
                ''å¤–å‘¨å·¦ä¸Š//å¤–å‘¨å·¦ä¸‹
                Select Case p.Direction
                Case Direction.SouthEast
                    Dim lp As New List(Of PlaceInfo)(), i As Integer
                    For i = p.Position.Index To 6 Step -1
                        lp.Add(Me.Item(i))
                    Next
                    ' For example, index 9 with d = 3 gives 6 >= 6, so the result is SouthEast:
                    ' items 9, 8, 7, 6. With d = 4, the player turns West instead and the list
                    ' continues with 5 down to 0.
                    If p.Position.Index - d >= 6 Then
                        result.Add(Direction.SouthEast, New List(Of PlaceInfo)(lp))
                    Else
                        result.Add(Direction.West, New List(Of PlaceInfo)(lp))
                        For i = 5 To 0 Step -1
                            result(Direction.West).Add(Me.Item(i))
                        Next
                    End If
                Case Direction.NorthWest
                    Dim lp As New List(Of PlaceInfo)(), i As Integer
                    For i = p.Position.Index To 12
                        lp.Add(Me.Item(i))
                    Next
                    ' For example, index 10 with d = 3 gives 13 > 12, so the result is SouthWest:
                    ' items 10, 11, 12 followed by 13 to 18.
                    If p.Position.Index + d <= 12 Then
                        result.Add(Direction.NorthWest, New List(Of PlaceInfo)(lp))
                    Else
                        result.Add(Direction.SouthWest, New List(Of PlaceInfo)(lp))
                        For i = 13 To 18
                            result(Direction.SouthWest).Add(Me.Item(i))
                        Next
                    End If
                Case Else
                    Throw New Exception
                End Select
            ' Covers the segment from 12 to 18. NorthEast walks down toward 12 and SouthWest walks
            ' up toward the run end at 18.
            Case 13 To 17
                ''å¤–å‘¨å·¦ä¸Š//å¤–å‘¨å³ä¸‹
                Select Case p.Direction
                Case Direction.NorthEast
                    Dim lp As New List(Of PlaceInfo)(), i As Integer
                    For i = p.Position.Index To 12 Step -1
                        lp.Add(Me.Item(i))
                    Next
                    ' For example, index 14 with d = 2 gives 12, which does not pass 12, so the
                    ' result is NorthEast: items 14, 13, 12. With d = 3, the list turns SouthEast
                    ' and goes on with 11 down to 0.
                    If p.Position.Index - d >= 12 Then
                        result.Add(Direction.NorthEast, New List(Of PlaceInfo)(lp))
                    Else
                        result.Add(Direction.SouthEast, New List(Of PlaceInfo)(lp))
                        For i = 11 To 0 Step -1
                            result(Direction.SouthEast).Add(Me.Item(i))
                        Next
                    End If
                Case Direction.SouthWest
                    Dim lp As New List(Of PlaceInfo)(), i As Integer
                    For i = p.Position.Index To 18
                        lp.Add(Me.Item(i))
                    Next
                    If p.Position.Index + d <= 18 Then
                        result.Add(Direction.SouthWest, New List(Of PlaceInfo)(lp))
                    Else
                        ' Passing 18 offers five directions. NorthEast (17 down to 0) is left out,
                        ' because it would reverse the player along the segment just walked. The
                        ' SouthWest key added in this branch is distinct from the If branch, so
                        ' there is no duplicate key.
                        result.Add(Direction.NorthWest, New List(Of PlaceInfo)(lp))
                        For i = 19 To 36
                            result(Direction.NorthWest).Add(Me.Item(i))
                        Next
                        result.Add(Direction.West, New List(Of PlaceInfo)(lp))
                        For i = 35 To 18 Step -1
                            result(Direction.West).Add(Me.Item(i))
                        Next
                        result.Add(Direction.SouthWest, New List(Of PlaceInfo)(lp))
                        For i = 37 To 54
                            result(Direction.SouthWest).Add(Me.Item(i))
                        Next
                        result.Add(Direction.SouthEast, New List(Of PlaceInfo)(lp))
                        For i = 53 To 36 Step -1
                            result(Direction.SouthEast).Add(Me.Item(i))
                        Next
                        result.Add(Direction.East, New List(Of PlaceInfo)(lp))
                        For i = 1 To 18
                            result(Direction.East).Add(Me.Item(i))
                        Next
                    End If
                Case Else
                    Throw New Exception
                End Select
            ' Covers the segment from 18 to 24. SouthEast walks down to the run end at 18 and
            ' NorthWest walks up toward 24.
            Case 19 To 23
                ''å·¦ä¸Šâ†’å¤–å‘¨å·¦ä¸Šå·¦â†’å¤–å‘¨å·¦ä¸‹
                Select Case p.Direction
                Case Direction.SouthEast
                    Dim lp As New List(Of PlaceInfo)(), i As Integer
                    For i = p.Position.Index To 18 Step -1
                        lp.Add(Me.Item(i))
                    Next
                    ' Reaching 18 exactly keeps the single SouthEast list. Going one step further
                    ' offers five lists, with NorthWest (19 to 36), the path just walked, left
                    ' out.
                    If p.Position.Index - d >= 18 Then
                        result.Add(Direction.SouthEast, New List(Of PlaceInfo)(lp))
                    Else
                        result.Add(Direction.West, New List(Of PlaceInfo)(lp))
                        For i = 35 To 18 Step -1
                            result(Direction.West).Add(Me.Item(i))
                        Next
                        result.Add(Direction.SouthWest, New List(Of PlaceInfo)(lp))
                        For i = 37 To 54
                            result(Direction.SouthWest).Add(Me.Item(i))
                        Next
                        result.Add(Direction.SouthEast, New List(Of PlaceInfo)(lp))
                        For i = 53 To 36 Step -1
                            result(Direction.SouthEast).Add(Me.Item(i))
                        Next
                        result.Add(Direction.East, New List(Of PlaceInfo)(lp))
                        For i = 1 To 18
                            result(Direction.East).Add(Me.Item(i))
                        Next
                        result.Add(Direction.NorthEast, New List(Of PlaceInfo)(lp))
                        For i = 17 To 0 Step -1
                            result(Direction.NorthEast).Add(Me.Item(i))
                        Next
                    End If
                Case Direction.NorthWest
                    Dim lp As New List(Of PlaceInfo)(), i As Integer
                    For i = p.Position.Index To 24
                        lp.Add(Me.Item(i))
                    Next
                    ' For example, index 21 with d = 4 gives 25 > 24, so the result is SouthWest:
                    ' items 21 to 24 followed by 25 to 36.
                    If p.Position.Index + d <= 24 Then
                        result.Add(Direction.NorthWest, New List(Of PlaceInfo)(lp))
                    Else
                        result.Add(Direction.SouthWest, New List(Of PlaceInfo)(lp))
                        For i = 25 To 36
                            result(Direction.SouthWest).Add(Me.Item(i))
                        Next
                    End If
                Case Else
                    Throw New Exception
                End Select
            ' Covers the segment from 24 to 30. SouthWest walks up toward 30 and NorthEast walks
            ' down toward 24.
            Case 25 To 29
                ''å·¦ä¸‹â†’å¤–å‘¨å·¦ä¸‹å·¦â†’å¤–å‘¨å·¦ä¸Š
                Select Case p.Direction
                Case Direction.SouthWest
                    Dim lp As New List(Of PlaceInfo)(), i As Integer
                    For i = p.Position.Index To 30
                        lp.Add(Me.Item(i))
                    Next
                    ' For example, index 27 with d = 3 gives 30 <= 30, so the result is SouthWest
                    ' ending at item 30. With d = 4, the list turns East and goes on with 31 to
                    ' 36.
                    If p.Position.Index + d <= 30 Then
                        result.Add(Direction.SouthWest, New List(Of PlaceInfo)(lp))
                    Else
                        result.Add(Direction.East, New List(Of PlaceInfo)(lp))
                        For i = 31 To 36
                            result(Direction.East).Add(Me.Item(i))
                        Next
                    End If
                Case Direction.NorthEast
                    Dim lp As New List(Of PlaceInfo)(), i As Integer
                    For i = p.Position.Index To 24 Step -1
                        lp.Add(Me.Item(i))
                    Next
                    ' For example, index 26 with d = 3 gives 23 < 24, so the result is SouthEast:
                    ' items 26, 25, 24 followed by 23 down to 18.
                    If p.Position.Index - d >= 24 Then
                        result.Add(Direction.NorthEast, New List(Of PlaceInfo)(lp))
                    Else
                        result.Add(Direction.SouthEast, New List(Of PlaceInfo)(lp))
                        For i = 23 To 18 Step -1
                            result(Direction.SouthEast).Add(Me.Item(i))
                        Next
                    End If
                Case Else
                    Throw New Exception
                End Select
            ' Covers the segment from 30 to 36. East walks up to the run end at 36 and West walks
            ' down toward 30.
            Case 31 To 35
                ''å¤–å‘¨æœ€ä¸Š//å¤–å‘¨å·¦ä¸‹/æœ€ä¸‹å›è»¢æ–¹å‘
                Select Case p.Direction
                Case Direction.East
                    Dim lp As New List(Of PlaceInfo)(), i As Integer 'æ­£æ–¹å‘â†’é€†æ–¹å‘ã®å ´åˆâ†’åˆ†åˆ‡ã‚Œå‰å¾Œã§åˆ†åˆ‡ã‚Œã™ãã‚‹å ´åˆ
                    For i = p.Position.Index To 36
                        lp.Add(Me.Item(i))
                    Next

                    ' Reaching 36 exactly keeps one East list. Passing it offers five lists, with
                    ' West (35 down to 18), the path just walked, left out.
                    If p.Position.Index + d <= 36 Then
                        result.Add(Direction.East, New List(Of PlaceInfo)(lp))
                    Else
                        result.Add(Direction.SouthWest, New List(Of PlaceInfo)(lp))
                        For i = 37 To 54
                            result(Direction.SouthWest).Add(Me.Item(i))
                        Next
                        result.Add(Direction.SouthEast, New List(Of PlaceInfo)(lp))
                        For i = 53 To 36 Step -1
                            result(Direction.SouthEast).Add(Me.Item(i))
                        Next
                        result.Add(Direction.East, New List(Of PlaceInfo)(lp))
                        For i = 1 To 18
                            result(Direction.East).Add(Me.Item(i))
                        Next
                        result.Add(Direction.NorthEast, New List(Of PlaceInfo)(lp))
                        For i = 17 To 0 Step -1
                            result(Direction.NorthEast).Add(Me.Item(i))
                        Next
                        result.Add(Direction.NorthWest, New List(Of PlaceInfo)(lp))
                        For i = 19 To 36
                            result(Direction.NorthWest).Add(Me.Item(i))
                        Next
                    End If
                Case Direction.West
                    Dim lp As New List(Of PlaceInfo)(), i As Integer
                    For i = p.Position.Index To 30 Step -1
                        lp.Add(Me.Item(i))
                    Next

                    ' For example, index 33 with d = 4 gives 29 < 30, so the result is NorthEast:
                    ' items 33 to 30 followed by 29 down to 18.
                    If p.Position.Index - d >= 30 Then
                        result.Add(Direction.West, New List(Of PlaceInfo)(lp))
                    Else
                        result.Add(Direction.NorthEast, New List(Of PlaceInfo)(lp))
                        For i = 29 To 18 Step -1
                            result(Direction.NorthEast).Add(Me.Item(i))
                        Next
                    End If
                Case Else
                    Throw New Exception
                End Select

            ' Covers the segment from 36 to 42. SouthWest walks up toward 42 and NorthEast walks
            ' down to the run end at 36.
            Case 37 To 41
                ''æœ€å³ä¸‹â†’å³ä¸‹å³â†’å¤–å‘¨å³ä¸‹â†’å¤–å‘¨å·¦ä¸Šâ†’å¤–å‘¨æœ€ä¸Š
                Select Case p.Direction
                Case Direction.SouthWest
                    Dim lp As New List(Of PlaceInfo)(), i As Integer
                    For i = p.Position.Index To 42

                        lp.Add(Me.Item(i))
                    Next
                    ' For example, index 40 with d = 3 gives 43 > 42, so the result is East: items
                    ' 40, 41, 42 followed by 43 to 54.
                    If p.Position.Index + d <= 42 Then
                        result.Add(Direction.SouthWest, New List(Of PlaceInfo)(lp))
                    Else
                        result.Add(Direction.East, New List(Of PlaceInfo)(lp))
                        For i = 43 To 54
                            result(Direction.East).Add(Me.Item(i))
                        Next
                    End If
                Case Direction.NorthEast
                    Dim lp As New List(Of PlaceInfo)(), i As Integer
                    For i = p.Position.Index To 36 Step -1
                        lp.Add(Me.Item(i))
                    Next
                    ' Passing 36 downward offers five lists, with SouthWest (37 to 54), the path
                    ' just walked, left out.
                    If p.Position.Index - d >= 36 Then
                        result.Add(Direction.NorthEast, New List(Of PlaceInfo)(lp))
                    Else
                        result.Add(Direction.SouthEast, New List(Of PlaceInfo)(lp))
                        For i = 53 To 36 Step -1
                            result(Direction.SouthEast).Add(Me.Item(i))
                        Next
                        result.Add(Direction.East, New List(Of PlaceInfo)(lp))
                        For i = 1 To 18
                            result(Direction.East).Add(Me.Item(i))
                        Next
                        result.Add(Direction.NorthEast, New List(Of PlaceInfo)(lp))
                        For i = 17 To 0 Step -1
                            result(Direction.NorthEast).Add(Me.Item(i))
                        Next
                        result.Add(Direction.NorthWest, New List(Of PlaceInfo)(lp))
                        For i = 19 To 36
                            result(Direction.NorthWest).Add(Me.Item(i))
                        Next
                        result.Add(Direction.West, New List(Of PlaceInfo)(lp))
                        For i = 35 To 18 Step -1
                            result(Direction.West).Add(Me.Item(i))
                        Next
                    End If
                Case Else
                    Throw New Exception
                End Select
            ' Covers the segment from 42 to 48. East walks up toward 48 and West walks down toward
            ' 42.
            Case 43 To 47
                ''å¤–å‘¨å³ä¸‹â†’å¤–å‘¨æœ€å³â†’å³â†’å¤–å‘¨å³ä¸Š
                Select Case p.Direction
                Case Direction.East
                    Dim lp As New List(Of PlaceInfo)(), i As Integer
                    For i = p.Position.Index To 48

                        lp.Add(Me.Item(i))
                    Next
                    ' For example, index 45 with d = 4 gives 49 > 48, so the result is NorthWest:
                    ' items 45 to 48 followed by 49 to 54.
                    If p.Position.Index + d <= 48 Then
                        result.Add(Direction.East, New List(Of PlaceInfo)(lp))
                    Else
                        result.Add(Direction.NorthWest, New List(Of PlaceInfo)(lp))
                        For i = 49 To 54
                            result(Direction.NorthWest).Add(Me.Item(i))
                        Next
                    End If
                Case Direction.West
                    Dim lp As New List(Of PlaceInfo)(), i As Integer
                    For i = p.Position.Index To 42 Step -1
                        lp.Add(Me.Item(i))
                    Next
                    ' For example, index 44 with d = 3 gives 41 < 42, so the result is NorthEast:
                    ' items 44, 43, 42 followed by 41 down to 36.
                    If p.Position.Index - d >= 42 Then
                        result.Add(Direction.West, New List(Of PlaceInfo)(lp))
                    Else
                        result.Add(Direction.NorthEast, New List(Of PlaceInfo)(lp))
                        For i = 41 To 36 Step -1
                            result(Direction.NorthEast).Add(Me.Item(i))
                        Next
                    End If
                Case Else
                    Throw New Exception
                End Select
            ' Covers the segment from 48 to 54. NorthWest walks up to the run end at 54 and
            ' SouthEast walks down toward 48.
            Case 49 To 53
                ''å¤–å‘¨æœ€å³//å¤–å‘¨å³ä¸‹/æœ€å³å›è»¢æ–¹å‘/å¤–å‘¨å³ä¸Š
                Select Case p.Direction
                Case Direction.NorthWest
                    Dim lp As New List(Of PlaceInfo)(), i As Integer
                    For i = p.Position.Index To 54
                        lp.Add(Me.Item(i))
                    Next
                    ' Reaching 54 exactly keeps one NorthWest list. Passing it offers five lists,
                    ' with SouthEast (53 down to 36), the path just walked, left out.
                    If p.Position.Index + d <= 54 Then
                        result.Add(Direction.NorthWest, New List(Of PlaceInfo)(lp))
                    Else
                        result.Add(Direction.East, New List(Of PlaceInfo)(lp))
                        For i = 1 To 18
                            result(Direction.East).Add(Me.Item(i))
                        Next
                        result.Add(Direction.NorthEast, New List(Of PlaceInfo)(lp))
                        For i = 17 To 0 Step -1
                            result(Direction.NorthEast).Add(Me.Item(i))
                        Next
                        result.Add(Direction.NorthWest, New List(Of PlaceInfo)(lp))
                        For i = 19 To 36
                            result(Direction.NorthWest).Add(Me.Item(i))
                        Next
                        result.Add(Direction.West, New List(Of PlaceInfo)(lp))
                        For i = 35 To 18 Step -1
                            result(Direction.West).Add(Me.Item(i))
                        Next
                        result.Add(Direction.SouthWest, New List(Of PlaceInfo)(lp))
                        For i = 37 To 54
                            result(Direction.SouthWest).Add(Me.Item(i))
                        Next
                    End If
                Case Direction.SouthEast
                    Dim lp As New List(Of PlaceInfo)(), i As Integer
                    For i = p.Position.Index To 48 Step -1
                        lp.Add(Me.Item(i))
                    Next
                    ' For example, index 50 with d = 3 gives 47 < 48, so the result is West: items
                    ' 50, 49, 48 followed by 47 down to 36.
                    If p.Position.Index - d >= 48 Then
                        result.Add(Direction.SouthEast, New List(Of PlaceInfo)(lp))
                    Else
                        result.Add(Direction.West, New List(Of PlaceInfo)(lp))
                        For i = 47 To 36 Step -1
                            result(Direction.West).Add(Me.Item(i))
                        Next
                    End If
                Case Else
                    Throw New Exception
                End Select
            ' Any index outside 0 to 54 throws before any list is built.
            Case Else
                Throw New Exception
        End Select

        ' The result always holds at least one entry, because every branch that does not throw
        ' adds a key.
        Return result
    End Function

End Class
