''' <summary>
''' Describes one fixed stage as a StageInfo: a constant index, a constant base amount, a 55-row
''' table of integer triples, and the route logic that turns a player's place, heading and step
''' count into candidate paths. Places are numbered 0 to 54. Index 0 joins three straight runs, 1–6,
''' 7–12 and 13–18. Indices 18 to 54 form a loop of six runs whose ends 24, 36 and 48 are corners
''' and 30, 42 and 54 are joints. Index 30 is treated as the same spot as 6, 42 as 12, and 54 as 18,
''' which is why those pairs share cases in Nomination and have identical rows in MapData.
''' Nomination reads only the player's Position and Direction and the places returned by Item, and
''' it keeps no state between calls.
''' </summary>
Public Class Stage5
    Inherits StageInfo

    ''' <summary>
    ''' A constant stage number; it does not depend on MapData or on any other member here.
    ''' </summary>
    Public Overrides ReadOnly Property Index() As Integer
        Get
            Return 5
        End Get
    End Property

    ''' <summary>
    ''' Fixed at 80 for this stage; nothing in this class reads it.
    ''' </summary>
    Public Overrides ReadOnly Property SalaryBase() As Integer
        Get
            Return 80
        End Get
    End Property

    ''' <summary>
    ''' Builds a fresh 55 by 3 array on every read, so a caller that changes the returned array does
    ''' not alter what the next read returns.
    ''' </summary>
    Public Overrides ReadOnly Property MapData() As Integer(,)
        Get
            ' Rows are numbered 0 to 54, like the place indices Nomination handles. The third
            ' column is negative only in rows 6, 12, 18, 24, 30, 36, 42, 48 and 54, the run ends.
            ' Rows 6 and 30, 12 and 42, and 18 and 54 are identical, mirroring the pairs that
            ' Nomination treats as one spot.
            Return New Integer(,) {{0, 0, 0}, _
                {4, 2, 4}, {6, 3, 5}, {8, 4, 6}, {10, 5, 7}, _
                {12, 6, 8}, _
                {16, 8, -2}, {-4, 2, 4}, {-6, 3, 5}, {-8, 4, 6}, _
                {-10, 5, 7}, {-12, 6, 8}, _
                {-16, 8, -4}, {0, -4, 4}, {0, -6, 5}, {0, -8, 6}, _
                {0, -10, 7}, {0, -12, 8}, _
                {0, -16, -6}, {4, -14, 10}, {6, -13, 11}, {8, -12, 12}, _
                {10, -11, 13}, {12, -10, 14}, _
                {16, -8, -1}, {16, -4, 14}, {16, -2, 13}, {16, 0, 12}, _
                {16, 2, 11}, {16, 4, 10}, _
                {16, 8, -2}, {12, 10, 10}, {10, 11, 11}, {8, 12, 12}, _
                {6, 13, 13}, {4, 14, 14}, _
                {0, 16, -3}, {-4, 14, 14}, {-6, 13, 13}, {-8, 12, 12}, _
                {-10, 11, 11}, {-12, 10, 10}, _
                {-16, 8, -4}, {-16, 4, 10}, {-16, 2, 11}, {-16, 0, 12}, _
                {-16, -2, 13}, {-16, -4, 14}, _
                {-16, -8, -5}, {-12, -10, 14}, {-10, -11, 13}, {-8, -12, 12}, _
                {-6, -13, 11}, {-4, -14, 10}, _
                {0, -16, -6}}
        End Get
    End Property

    ''' <summary>
    ''' Returns, for each heading the player may take next, the ordered list of places along that
    ''' route, starting at the current place. p.Direction is the heading the player arrived with, so
    ''' the way back is never offered except at index 0. d matters only inside a run. If d steps
    ''' stay within the run, with landing on its end counting as staying, one straight list is
    ''' returned. If they pass the end, there is one list per onward branch, each holding the rest
    ''' of the run and then the places beyond it.
    ''' </summary>
    Public Overrides Function Nomination(ByVal p As PlayerInfo, ByVal d As Integer) As System.Collections.Generic.Dictionary(Of Direction, System.Collections.Generic.IList(Of PlaceInfo))
        ' Keys are headings. Each value is its own List, so two entries never share storage even
        ' when they begin with the same places.
        Dim result As New Dictionary(Of Direction, IList(Of PlaceInfo))

        ' Dispatch on the current place. Single indices are the hub, corners and joints, where d
        ' is ignored and each list holds the start plus six further places. Ranges are run
        ' interiors, where d decides whether to branch.
        Select Case p.Position.Index
            ' The hub offers all three runs whatever p.Direction is, including the run the player
            ' came along. For example, SouthWest gives the start and then 7, 8, 9, 10, 11, 12.
            Case 0
                result.Add(Direction.SouthEast, New List(Of PlaceInfo))
                result(Direction.SouthEast).Add(p.Position)
                For i = 1 To 6
                    result(Direction.SouthEast).Add(Me.Item(i))
                Next
                result.Add(Direction.SouthWest, New List(Of PlaceInfo))
                result(Direction.SouthWest).Add(p.Position)
                For i = 1 To 6
                    result(Direction.SouthWest).Add(Me.Item(i + 6))
                Next
                result.Add(Direction.North, New List(Of PlaceInfo))
                result(Direction.North).Add(p.Position)
                For i = 1 To 6
                    result(Direction.North).Add(Me.Item(i + 12))
                Next
            ' A corner with only two neighbours. Arriving heading North (moving down from 25–29)
            ' continues NorthWest from 23 down to 18. Arriving SouthEast (moving up from 19–23)
            ' continues South from 25 up to 30.
            Case 24
                Select Case p.Direction
                    Case Direction.North
                        result.Add(Direction.NorthWest, New List(Of PlaceInfo))
                        result(Direction.NorthWest).Add(p.Position)
                        For i = 1 To 6
                            result(Direction.NorthWest).Add(Me.Item(24 - i))
                        Next
                    Case Direction.SouthEast
                        result.Add(Direction.South, New List(Of PlaceInfo))
                        result(Direction.South).Add(p.Position)
                        For i = 1 To 6
                            result(Direction.South).Add(Me.Item(i + 24))
                        Next
                    ' Any other heading at this corner throws a plain Exception; arriving
                    ' NorthWest, for example, is not a valid way in here.
                    Case Else
                        Throw New Exception()
                End Select
            ' 6 and 30 are one spot where run 1–6 meets the loop. p.Direction tells which way the
            ' player came in, and the other two ways are offered. Those ways are 31–36 heading
            ' SouthWest, 29 down to 24 heading North, and back toward the hub as 5..1 then 0
            ' heading NorthWest.
            Case 6, 30
                Select Case p.Direction
                    ' Arrived up the run from the hub, so only the two loop directions are
                    ' offered.
                    Case Direction.SouthEast
                        result.Add(Direction.SouthWest, New List(Of PlaceInfo))
                        result(Direction.SouthWest).Add(p.Position)
                        For i = 1 To 6
                            result(Direction.SouthWest).Add(Me.Item(i + 30))
                        Next
                        result.Add(Direction.North, New List(Of PlaceInfo))
                        result(Direction.North).Add(p.Position)
                        For i = 1 To 6
                            result(Direction.North).Add(Me.Item(30 - i))
                        Next
                    ' Arrived moving up from 25–29, so the loop onward and the run to the hub are
                    ' offered, but not 29 back.
                    Case Direction.South
                        result.Add(Direction.SouthWest, New List(Of PlaceInfo))
                        result(Direction.SouthWest).Add(p.Position)
                        For i = 1 To 6
                            result(Direction.SouthWest).Add(Me.Item(i + 30))
                        Next
                        result.Add(Direction.NorthWest, New List(Of PlaceInfo))
                        result(Direction.NorthWest).Add(p.Position)
                        ' Only five steps from 5 down to 1, because index 6 is this same spot.
                        ' Adding the hub afterwards gives six places after the start, the same as
                        ' the other list.
                        For i = 1 To 5
                            result(Direction.NorthWest).Add(Me.Item(6 - i))
                        Next
                        result(Direction.NorthWest).Add(Me.Item(0))
                    ' Arrived moving down from 31–35, so the loop back toward 24 and the run to
                    ' the hub are offered.
                    Case Direction.NorthEast
                        result.Add(Direction.North, New List(Of PlaceInfo))
                        result(Direction.North).Add(p.Position)
                        For i = 1 To 6
                            result(Direction.North).Add(Me.Item(30 - i))
                        Next
                        result.Add(Direction.NorthWest, New List(Of PlaceInfo))
                        result(Direction.NorthWest).Add(p.Position)
                        For i = 1 To 5
                            result(Direction.NorthWest).Add(Me.Item(6 - i))
                        Next
                        result(Direction.NorthWest).Add(Me.Item(0))
                    Case Else
                        Throw New Exception()
                End Select
            ' A corner. Arriving SouthEast (moving down from 37–41) continues NorthEast from 35
            ' down to 30. Arriving SouthWest (moving up from 31–35) continues NorthWest from 37 up
            ' to 42.
            Case 36
                Select Case p.Direction
                    Case Direction.SouthEast
                        result.Add(Direction.NorthEast, New List(Of PlaceInfo))
                        result(Direction.NorthEast).Add(p.Position)
                        For i = 1 To 6
                            result(Direction.NorthEast).Add(Me.Item(36 - i))
                        Next
                    Case Direction.SouthWest
                        result.Add(Direction.NorthWest, New List(Of PlaceInfo))
                        result(Direction.NorthWest).Add(p.Position)
                        For i = 1 To 6
                            result(Direction.NorthWest).Add(Me.Item(i + 36))
                        Next
                    Case Else
                        Throw New Exception()
                End Select
            ' 12 and 42 are one spot where run 7–12 meets the loop. The ways out are 43–48 heading
            ' North, 41 down to 36 heading SouthEast, and 11 down to 7 then 0 heading NorthEast.
            ' The way the player arrived is left out.
            Case 12, 42
                Select Case p.Direction
                    Case Direction.SouthWest
                        result.Add(Direction.North, New List(Of PlaceInfo))
                        result(Direction.North).Add(p.Position)
                        For i = 1 To 6
                            result(Direction.North).Add(Me.Item(i + 42))
                        Next
                        result.Add(Direction.SouthEast, New List(Of PlaceInfo))
                        result(Direction.SouthEast).Add(p.Position)
                        For i = 1 To 6
                            result(Direction.SouthEast).Add(Me.Item(42 - i))
                        Next
                    Case Direction.NorthWest
                        result.Add(Direction.North, New List(Of PlaceInfo))
                        result(Direction.North).Add(p.Position)
                        For i = 1 To 6
                            result(Direction.North).Add(Me.Item(i + 42))
                        Next
                        result.Add(Direction.NorthEast, New List(Of PlaceInfo))
                        result(Direction.NorthEast).Add(p.Position)
                        ' Five steps from 11 down to 7, then the hub, because 12 is the current
                        ' spot itself.
                        For i = 1 To 5
                            result(Direction.NorthEast).Add(Me.Item(12 - i))
                        Next
                        result(Direction.NorthEast).Add(Me.Item(0))
                    Case Direction.South
                        result.Add(Direction.SouthEast, New List(Of PlaceInfo))
                        result(Direction.SouthEast).Add(p.Position)
                        For i = 1 To 6
                            result(Direction.SouthEast).Add(Me.Item(42 - i))
                        Next
                        result.Add(Direction.NorthEast, New List(Of PlaceInfo))
                        result(Direction.NorthEast).Add(p.Position)
                        For i = 1 To 5
                            result(Direction.NorthEast).Add(Me.Item(12 - i))
                        Next
                        result(Direction.NorthEast).Add(Me.Item(0))
                    Case Else
                        Throw New Exception()
                End Select
            ' A corner. Arriving North (moving up from 43–47) continues NorthEast from 49 to 54.
            ' Arriving SouthWest (moving down from 49–53) continues South from 47 down to 42.
            Case 48
                Select Case p.Direction
                    Case Direction.North
                        result.Add(Direction.NorthEast, New List(Of PlaceInfo))
                        result(Direction.NorthEast).Add(p.Position)
                        For i = 1 To 6
                            result(Direction.NorthEast).Add(Me.Item(i + 48))
                        Next
                    Case Direction.SouthWest
                        result.Add(Direction.South, New List(Of PlaceInfo))
                        result(Direction.South).Add(p.Position)
                        For i = 1 To 6
                            result(Direction.South).Add(Me.Item(48 - i))
                        Next
                    Case Else
                        Throw New Exception()
                End Select
            ' 18 and 54 are one spot where run 13–18 meets the loop. The ways out are 19–24
            ' heading SouthEast, 53 down to 48 heading SouthWest, and 17 down to 13 then 0 heading
            ' South. The way the player arrived is left out.
            Case 18, 54
                Select Case p.Direction
                    Case Direction.North
                        result.Add(Direction.SouthEast, New List(Of PlaceInfo))
                        result(Direction.SouthEast).Add(p.Position)
                        For i = 1 To 6
                            result(Direction.SouthEast).Add(Me.Item(i + 18))
                        Next
                        result.Add(Direction.SouthWest, New List(Of PlaceInfo))
                        result(Direction.SouthWest).Add(p.Position)
                        For i = 1 To 6
                            result(Direction.SouthWest).Add(Me.Item(54 - i))
                        Next
                    Case Direction.NorthEast
                        result.Add(Direction.SouthEast, New List(Of PlaceInfo))
                        result(Direction.SouthEast).Add(p.Position)
                        For i = 1 To 6
                            result(Direction.SouthEast).Add(Me.Item(i + 18))
                        Next
                        result.Add(Direction.South, New List(Of PlaceInfo))
                        result(Direction.South).Add(p.Position)
                        ' Five steps from 17 down to 13, then the hub, because 18 is the current
                        ' spot itself.
                        For i = 1 To 5
                            result(Direction.South).Add(Me.Item(18 - i))
                        Next
                        result(Direction.South).Add(Me.Item(0))
                    Case Direction.NorthWest
                        result.Add(Direction.SouthWest, New List(Of PlaceInfo))
                        result(Direction.SouthWest).Add(p.Position)
                        For i = 1 To 6
                            result(Direction.SouthWest).Add(Me.Item(54 - i))
                        Next
                        result.Add(Direction.South, New List(Of PlaceInfo))
                        result(Direction.South).Add(p.Position)
                        For i = 1 To 5
                            result(Direction.South).Add(Me.Item(18 - i))
                        Next
                        result(Direction.South).Add(Me.Item(0))
                    Case Else
                        Throw New Exception
                End Select
            ' Inside run 1–6. SouthEast moves up toward joint 6/30, and NorthWest moves down
            ' toward the hub.
            Case 1 To 5
                Select Case p.Direction
                    Case Direction.SouthEast
                        Dim tube As New List(Of PlaceInfo)
                        ' tube holds the current place and every place up to the run end 6,
                        ' inclusive, so it has 7 minus index entries.
                        For i = p.Position.Index To 6
                            tube.Add(Me.Item(i))
                        Next
                        ' Example: at 3 with d = 3, 3 + 3 = 6 does not pass the end, so only 3, 4,
                        ' 5, 6 is returned. With d = 4 the walk passes 6 and both onward branches
                        ' are built. Exit Select leaves only the inner Select, and the outer one
                        ' then ends, so control goes on to Return.
                        If (p.Position.Index + d <= 6) Then
                            ' The New List constructor copies tube, so tube itself is never handed
                            ' out and each entry can grow on its own.
                            result.Add(Direction.SouthEast, New List(Of PlaceInfo)(tube))
                            Exit Select
                        Else
                            ' Each branch starts with its own copy of tube and continues beyond
                            ' 6/30. This one runs from 31 through 42, passing corner 36, which is
                            ' twelve places beyond the joint.
                            result.Add(Direction.SouthWest, New List(Of PlaceInfo)(tube))
                            For i = 31 To 42
                                result(Direction.SouthWest).Add(Me.Item(i))
                            Next
                            ' The other branch goes back along the loop from 29 down to 18,
                            ' passing corner 24.
                            result.Add(Direction.North, New List(Of PlaceInfo)(tube))
                            For i = 29 To 18 Step -1
                                result(Direction.North).Add(Me.Item(i))
                            Next
                        End If
                    Case Direction.NorthWest
                        Dim tube As New List(Of PlaceInfo)
                        ' Counts down to 1 and then adds the hub, so reaching 0 takes as many
                        ' steps as the index.
                        For i = p.Position.Index To 1 Step -1
                            tube.Add(Me.Item(i))
                        Next
                        tube.Add(Me.Item(0))
                        ' Landing exactly on 0 (d equal to the index) keeps the single straight
                        ' list; at that spot the branches are what case 0 returns. Only a walk
                        ' past 0 yields the other two runs.
                        If (p.Position.Index - d >= 0) Then
                            result.Add(Direction.NorthWest, New List(Of PlaceInfo)(tube))
                            Exit Select
                        Else
                            ' Past the hub the walk can enter 7–12 or 13–18. The run it came
                            ' along, 1–6, is not offered again.
                            result.Add(Direction.SouthWest, New List(Of PlaceInfo)(tube))
                            For i = 7 To 12
                                result(Direction.SouthWest).Add(Me.Item(i))
                            Next
                            result.Add(Direction.North, New List(Of PlaceInfo)(tube))
                            For i = 13 To 18
                                result(Direction.North).Add(Me.Item(i))
                            Next
                        End If
                    Case Else
                        Throw New Exception()
                End Select
            ' Inside run 7–12. NorthEast moves down toward the hub, and SouthWest moves up toward
            ' joint 12/42.
            Case 7 To 11
                Select Case p.Direction
                    Case Direction.NorthEast
                        Dim tube As New List(Of PlaceInfo)
                        For i = p.Position.Index To 7 Step -1
                            tube.Add(Me.Item(i))
                        Next
                        tube.Add(Me.Item(0))
                        ' The hub is index minus 6 steps away, because the run starts at 7.
                        ' Example: at 9, d = 3 lands on 0 and stays straight, while d = 4 branches
                        ' into 13–18 and 1–6.
                        If (p.Position.Index - d >= 6) Then
                            result.Add(Direction.NorthEast, New List(Of PlaceInfo)(tube))
                            Exit Select
                        Else
                            result.Add(Direction.North, New List(Of PlaceInfo)(tube))
                            For i = 13 To 18
                                result(Direction.North).Add(Me.Item(i))
                            Next
                            result.Add(Direction.SouthEast, New List(Of PlaceInfo)(tube))
                            For i = 1 To 6
                                result(Direction.SouthEast).Add(Me.Item(i))
                            Next
                        End If
                    Case Direction.SouthWest
                        Dim tube As New List(Of PlaceInfo)
                        For i = p.Position.Index To 12
                            tube.Add(Me.Item(i))
                        Next
                        ' Past 12/42 the walk goes North through 43 up to 54, passing corner 48.
                        ' Or it goes SouthEast from 41 down to 30, passing corner 36.
                        If (p.Position.Index + d <= 12) Then
                            result.Add(Direction.SouthWest, New List(Of PlaceInfo)(tube))
                            Exit Select
                        Else
                            result.Add(Direction.North, New List(Of PlaceInfo)(tube))
                            For i = 43 To 54
                                result(Direction.North).Add(Me.Item(i))
                            Next
                            result.Add(Direction.SouthEast, New List(Of PlaceInfo)(tube))
                            For i = 41 To 30 Step -1
                                result(Direction.SouthEast).Add(Me.Item(i))
                            Next
                        End If
                    Case Else
                        Throw New Exception()
                End Select
            ' Inside run 13–18. North moves up toward joint 18/54, and South moves down toward the
            ' hub.
            Case 13 To 17
                Select Case p.Direction
                    Case Direction.North
                        Dim tube As New List(Of PlaceInfo)
                        For i = p.Position.Index To 18
                            tube.Add(Me.Item(i))
                        Next
                        ' Past 18/54 the walk goes SouthEast through 19–30, passing corner 24. Or
                        ' it goes SouthWest from 53 down to 42, passing corner 48.
                        If (p.Position.Index + d <= 18) Then
                            result.Add(Direction.North, New List(Of PlaceInfo)(tube))
                            Exit Select
                        Else
                            result.Add(Direction.SouthEast, New List(Of PlaceInfo)(tube))
                            For i = 19 To 30
                                result(Direction.SouthEast).Add(Me.Item(i))
                            Next
                            result.Add(Direction.SouthWest, New List(Of PlaceInfo)(tube))
                            For i = 53 To 42 Step -1
                                result(Direction.SouthWest).Add(Me.Item(i))
                            Next
                        End If
                    Case Direction.South
                        Dim tube As New List(Of PlaceInfo)
                        For i = p.Position.Index To 13 Step -1
                            tube.Add(Me.Item(i))
                        Next
                        tube.Add(Me.Item(0))
                        ' The hub is index minus 12 steps away. Past it the walk enters 1–6 or
                        ' 7–12.
                        If (p.Position.Index - d >= 12) Then
                            result.Add(Direction.South, New List(Of PlaceInfo)(tube))
                            Exit Select
                        Else
                            result.Add(Direction.SouthEast, New List(Of PlaceInfo)(tube))
                            For i = 1 To 6
                                result(Direction.SouthEast).Add(Me.Item(i))
                            Next
                            result.Add(Direction.SouthWest, New List(Of PlaceInfo)(tube))
                            For i = 7 To 12
                                result(Direction.SouthWest).Add(Me.Item(i))
                            Next
                        End If
                    Case Else
                        Throw New Exception()
                End Select
            ' The loop run between joint 18/54 and corner 24.
            Case 19 To 23
                Select Case p.Direction
                    Case Direction.SouthEast
                        Dim tube As New List(Of PlaceInfo)
                        For i = p.Position.Index To 24
                            tube.Add(Me.Item(i))
                        Next
                        ' 24 is a corner, so passing it gives a single branch heading South from
                        ' 25 to 30. That is six places beyond the corner rather than twelve.
                        If (p.Position.Index + d <= 24) Then
                            result.Add(Direction.SouthEast, New List(Of PlaceInfo)(tube))
                            Exit Select
                        Else
                            result.Add(Direction.South, New List(Of PlaceInfo)(tube))
                            For i = 25 To 30
                                result(Direction.South).Add(Me.Item(i))
                            Next
                        End If
                    Case Direction.NorthWest
                        Dim tube As New List(Of PlaceInfo)
                        ' Counts down to 18 and stops there. 18 also stands for 54, which is why
                        ' the SouthWest branch continues at 53.
                        For i = p.Position.Index To 18 Step -1
                            tube.Add(Me.Item(i))
                        Next
                        ' Example: at 20 with d = 2, 20 − 2 = 18 lands on the joint and stays
                        ' straight. With d = 3 it branches to 53 down to 48, or down the run
                        ' 17..13 to the hub.
                        If (p.Position.Index - d >= 18) Then
                            result.Add(Direction.NorthWest, New List(Of PlaceInfo)(tube))
                            Exit Select
                        Else
                            result.Add(Direction.SouthWest, New List(Of PlaceInfo)(tube))
                            For i = 53 To 48 Step -1
                                result(Direction.SouthWest).Add(Me.Item(i))
                            Next
                            result.Add(Direction.South, New List(Of PlaceInfo)(tube))
                            For i = 17 To 13 Step -1
                                result(Direction.South).Add(Me.Item(i))
                            Next
                            result(Direction.South).Add(Me.Item(0))
                        End If
                    Case Else
                        Throw New Exception()
                End Select
            ' The loop run between corner 24 and joint 30/6.
            Case 25 To 29
                Select Case p.Direction
                    Case Direction.North
                        Dim tube As New List(Of PlaceInfo)
                        For i = p.Position.Index To 24 Step -1
                            tube.Add(Me.Item(i))
                        Next
                        ' Past corner 24 there is one way on, NorthWest from 23 down to 18.
                        If (p.Position.Index - d >= 24) Then
                            result.Add(Direction.North, New List(Of PlaceInfo)(tube))
                            Exit Select
                        Else
                            result.Add(Direction.NorthWest, New List(Of PlaceInfo)(tube))
                            For i = 23 To 18 Step -1
                                result(Direction.NorthWest).Add(Me.Item(i))
                            Next
                        End If
                    Case Direction.South
                        Dim tube As New List(Of PlaceInfo)
                        For i = p.Position.Index To 30
                            tube.Add(Me.Item(i))
                        Next
                        ' Past 30/6 the walk goes SouthWest along 31–36, or NorthWest down 5..1 to
                        ' the hub. The tube already ends at 30, which is the same spot as 6.
                        If (p.Position.Index + d <= 30) Then
                            result.Add(Direction.South, New List(Of PlaceInfo)(tube))
                            Exit Select
                        Else
                            result.Add(Direction.SouthWest, New List(Of PlaceInfo)(tube))
                            For i = 31 To 36
                                result(Direction.SouthWest).Add(Me.Item(i))
                            Next
                            result.Add(Direction.NorthWest, New List(Of PlaceInfo)(tube))
                            For i = 5 To 1 Step -1
                                result(Direction.NorthWest).Add(Me.Item(i))
                            Next
                            result(Direction.NorthWest).Add(Me.Item(0))
                        End If
                    Case Else
                        Throw New Exception()
                End Select
            ' The loop run between joint 30/6 and corner 36.
            Case 31 To 35
                Select Case p.Direction
                    Case Direction.NorthEast
                        Dim tube As New List(Of PlaceInfo)
                        For i = p.Position.Index To 30 Step -1
                            tube.Add(Me.Item(i))
                        Next
                        ' Past 30/6, moving down, the walk goes North from 29 to 24, or NorthWest
                        ' along 5..1 to the hub.
                        If (p.Position.Index - d >= 30) Then
                            result.Add(Direction.NorthEast, New List(Of PlaceInfo)(tube))
                            Exit Select
                        Else
                            result.Add(Direction.North, New List(Of PlaceInfo)(tube))
                            For i = 29 To 24 Step -1
                                result(Direction.North).Add(Me.Item(i))
                            Next
                            result.Add(Direction.NorthWest, New List(Of PlaceInfo)(tube))
                            For i = 5 To 1 Step -1
                                result(Direction.NorthWest).Add(Me.Item(i))
                            Next
                            result(Direction.NorthWest).Add(Me.Item(0))
                        End If
                    Case Direction.SouthWest
                        Dim tube As New List(Of PlaceInfo)
                        For i = p.Position.Index To 36
                            tube.Add(Me.Item(i))
                        Next
                        ' Past corner 36 the only way on is NorthWest, through 37 to 42.
                        If (p.Position.Index + d <= 36) Then
                            result.Add(Direction.SouthWest, New List(Of PlaceInfo)(tube))
                            Exit Select
                        Else
                            result.Add(Direction.NorthWest, New List(Of PlaceInfo)(tube))
                            For i = 37 To 42
                                result(Direction.NorthWest).Add(Me.Item(i))
                            Next
                        End If
                    Case Else
                        Throw New Exception()
                End Select
            ' The loop run between corner 36 and joint 42/12.
            Case 37 To 41
                Select Case p.Direction
                    Case Direction.SouthEast
                        Dim tube As New List(Of PlaceInfo)
                        For i = p.Position.Index To 36 Step -1
                            tube.Add(Me.Item(i))
                        Next
                        ' Past corner 36, moving down, the single way on is NorthEast from 35 down
                        ' to 30.
                        If (p.Position.Index - d >= 36) Then
                            result.Add(Direction.SouthEast, New List(Of PlaceInfo)(tube))
                            Exit Select
                        Else
                            result.Add(Direction.NorthEast, New List(Of PlaceInfo)(tube))
                            For i = 35 To 30 Step -1
                                result(Direction.NorthEast).Add(Me.Item(i))
                            Next
                        End If
                    Case Direction.NorthWest
                        Dim tube As New List(Of PlaceInfo)
                        For i = p.Position.Index To 42
                            tube.Add(Me.Item(i))
                        Next
                        ' Past 42/12 the walk goes North through 43–48, or NorthEast down 11..7 to
                        ' the hub. The 42 at the end of the tube stands for 12.
                        If (p.Position.Index + d <= 42) Then
                            result.Add(Direction.NorthWest, New List(Of PlaceInfo)(tube))
                            Exit Select
                        Else
                            result.Add(Direction.North, New List(Of PlaceInfo)(tube))
                            For i = 43 To 48
                                result(Direction.North).Add(Me.Item(i))
                            Next
                            result.Add(Direction.NorthEast, New List(Of PlaceInfo)(tube))
                            For i = 11 To 7 Step -1
                                result(Direction.NorthEast).Add(Me.Item(i))
                            Next
                            result(Direction.NorthEast).Add(Me.Item(0))
                        End If
                    Case Else
                        Throw New Exception()
                End Select
            ' The loop run between joint 42/12 and corner 48.
            Case 43 To 47
                Select Case p.Direction
                    Case Direction.North
                        Dim tube As New List(Of PlaceInfo)
                        For i = p.Position.Index To 48
                            tube.Add(Me.Item(i))
                        Next
                        ' Past corner 48 the only way on is NorthEast, through 49 to 54.
                        If (p.Position.Index + d <= 48) Then
                            result.Add(Direction.North, New List(Of PlaceInfo)(tube))
                            Exit Select
                        Else
                            result.Add(Direction.NorthEast, New List(Of PlaceInfo)(tube))
                            For i = 49 To 54
                                result(Direction.NorthEast).Add(Me.Item(i))
                            Next
                        End If
                    Case Direction.South
                        Dim tube As New List(Of PlaceInfo)
                        For i = p.Position.Index To 42 Step -1
                            tube.Add(Me.Item(i))
                        Next
                        ' Past 42/12, moving down, the walk goes SouthEast from 41 to 36, or
                        ' NorthEast along 11..7 to the hub.
                        If (p.Position.Index - d >= 42) Then
                            result.Add(Direction.South, New List(Of PlaceInfo)(tube))
                            Exit Select
                        Else
                            result.Add(Direction.SouthEast, New List(Of PlaceInfo)(tube))
                            For i = 41 To 36 Step -1
                                result(Direction.SouthEast).Add(Me.Item(i))
                            Next
                            result.Add(Direction.NorthEast, New List(Of PlaceInfo)(tube))
                            For i = 11 To 7 Step -1
                                result(Direction.NorthEast).Add(Me.Item(i))
                            Next
                            result(Direction.NorthEast).Add(Me.Item(0))
                        End If
                    Case Else
                        Throw New Exception()
                End Select
            ' The loop run between corner 48 and joint 54/18.
            Case 49 To 53
                Select Case p.Direction
                    Case Direction.NorthEast
                        Dim tube As New List(Of PlaceInfo)
                        For i = p.Position.Index To 54
                            tube.Add(Me.Item(i))
                        Next
                        ' Past 54/18 the walk goes SouthEast from 19 to 24, or South along 17..13
                        ' to the hub. The 54 at the end of the tube stands for 18.
                        If (p.Position.Index + d <= 54) Then
                            result.Add(Direction.NorthEast, New List(Of PlaceInfo)(tube))
                            Exit Select
                        Else
                            result.Add(Direction.SouthEast, New List(Of PlaceInfo)(tube))
                            For i = 19 To 24
                                result(Direction.SouthEast).Add(Me.Item(i))
                            Next
                            result.Add(Direction.South, New List(Of PlaceInfo)(tube))
                            For i = 17 To 13 Step -1
                                result(Direction.South).Add(Me.Item(i))
                            Next
                            result(Direction.South).Add(Me.Item(0))
                        End If
                    Case Direction.SouthWest
                        Dim tube As New List(Of PlaceInfo)
                        For i = p.Position.Index To 48 Step -1
                            tube.Add(Me.Item(i))
                        Next
                        ' Past corner 48, moving down, the only way on is South from 47 down to
                        ' 42.
                        If (p.Position.Index - d >= 48) Then
                            result.Add(Direction.SouthWest, New List(Of PlaceInfo)(tube))
                            Exit Select
                        Else
                            result.Add(Direction.South, New List(Of PlaceInfo)(tube))
                            For i = 47 To 42 Step -1
                                result(Direction.South).Add(Me.Item(i))
                            Next
                        End If
                    Case Else
                        Throw New Exception()
                End Select
            ' Any index outside 0 to 54 reaches this line and throws a plain Exception with no
            ' message.
            Case Else
                Throw New Exception()
        End Select

        ' When nothing threw, result has one to three entries. A straight walk or a corner gives
        ' one, a walk past a joint or a joint itself gives two, and the hub gives three.
        Return result
    End Function

End Class
