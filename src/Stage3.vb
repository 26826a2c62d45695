''' <summary>
''' Describes one 49-place board and, for a player's place and facing, lists every route they may
''' take next. MapData gives one row of three integers for each place index 0 to 48. Nomination
''' reads the player's place index and Direction and walks place indices in a fixed order through
''' the Me(i) indexer. It returns each route keyed by the Direction it leaves in, and each route
''' starts at the current place. Any place and facing pair without a rule raises an Exception, so
''' callers must only pass pairs this stage expects.
''' </summary>
Public Class Stage3
  Inherits StageInfo
  
  ''' <summary>
  ''' Constant stage number; nothing else in this class reads it.
  ''' </summary>
  Public Overrides ReadOnly Property Index() As Integer
    Get
      Return 3
    End Get
  End Property

  ''' <summary>
  ''' Builds a new array on every read, so a caller that edits the result does not change what the
  ''' next read returns. Row i belongs to place index i, the same index Nomination uses. Rows 6, 12,
  ''' 18, 24, 30, 36, 42 and 48 are the only ones whose third value is negative, and they are
  ''' exactly the indices Nomination handles as turning points.
  ''' </summary>
  Public Overrides ReadOnly Property MapData() As Integer(,)
    Get
      ' Row 30 repeats row 6 and row 48 repeats row 12, both in all three values. That is why
      ' Nomination treats 6 with 30 and 12 with 48 as one point, and why routes can go on from 30
      ' to 5 or from 48 to 13.
      Return New Integer(,) {
        {0,  0,  0} _
      , {0,  4,  2} _
      , {0,  6,  4} _
      , {0,  8,  6} _
      , {0, 10,  8} _
      , {0, 12, 10} _
      , {0, 16, -3} _
      , {0, -4,  2} _
      , {0, -6,  4} _
      , {0, -8,  6} _
      , {0,-10,  8} _
      , {0,-12, 10} _
      , {0,-16, -6} _
      , {+4,-14,  8} _
      , {+6,-13,  9} _
      , {+8,-12, 10} _
      , {+10,-11, 11} _
      , {+12,-10, 12} _
      , {+16, -8, -1} _
      , {+16, -4, 14} _
      , {+16, -2, 16} _
      , {+16,  0, 20} _
      , {+16, +2, 16} _
      , {+16, +4, 14} _
      , {+16, +8, -2} _
      , {+12, +10, 12} _
      , {+10, +11, 11} _
      , {+8, +12, 10} _
      , {+6, +13,  9} _
      , {+4, +14,  8} _
      , {0, +16, -3} _
      , {-4, +14,  8} _
      , {-6, +13,  9} _
      , {-8, +12, 10} _
      , {-10, +11, 11} _
      , {-12, +10, 12} _
      , {-16,    8, -4} _
      , {-16,    4, 14} _
      , {-16,    2, 16} _
      , {-16,    0, 20} _
      , {-16,   -2, 16} _
      , {-16,   -4, 14} _
      , {-16,   -8, -5} _
      , {-12,  -10, 12} _
      , {-10, -11, 11} _
      , {-8, -12, 10} _
      , {-6, -13,  9} _
      , {-4, -14,  8} _
      , {0, -16, -6} _
      }
    End Get
  End Property
  
  ''' <summary>
  ''' The die value d is read only on the plain stretches between turning points, to decide whether
  ''' the move passes the next turning point. At place 0 and at turning points every possible route
  ''' is returned whatever d is. Routes run to a fixed end and are not cut to d places. Each branch
  ''' adds distinct Direction keys, so Dictionary.Add never meets a duplicate.
  ''' </summary>
  Public Overrides Function Nomination(
    ByVal p As PlayerInfo, ByVal d As Integer) As Dictionary(Of Direction, IList(Of PlaceInfo))
    
    Dim dict As New Dictionary(Of Direction, IList(Of PlaceInfo))
    
    ' Index values 0 to 48 are all covered below, split into place 0, the eight turning points and
    ' seven runs of five places between them; any other index falls to the last Case Else.
    Select Case p.Position.Index
      ' Place 0 ignores facing and offers both arms. South runs 0 then 1 to 6, and North runs 0
      ' then 7 to 12, seven places each.
      Case 0
        dict.Add(Direction.South, New List(Of PlaceInfo))
        dict(Direction.South).Add(p.Position)
        For i As Integer = 1 To 6
          dict(Direction.South).Add(Me(i))
        Next
        dict.Add(Direction.North, New List(Of PlaceInfo))
        dict(Direction.North).Add(p.Position)
        For i As Integer = 1 To 6
          dict(Direction.North).Add(Me(i + 6))
        Next
      ' At 18 the facing picks the one way on. North turns back up through 17 to 12, while
      ' SouthEast goes on down through 19 to 30 without stopping at 24.
      Case 18
        Select Case p.Direction
          Case Direction.North
            dict.Add(Direction.NorthWest, New List(Of PlaceInfo))
            dict(Direction.NorthWest).Add(p.Position)
            For i As Integer = 1 To 6
              dict(Direction.NorthWest).Add(Me(18 - i))
            Next
          Case Direction.SouthEast
            dict.Add(Direction.South, New List(Of PlaceInfo))
            dict(Direction.South).Add(p.Position)
            For i As Integer = 1 To 12
              dict(Direction.South).Add(Me(i + 18))
            Next
          Case Else
            Throw New Exception
        End Select
      ' Mirror of 18: NorthEast continues through 23 to 12 and South goes on to 25 through 30.
      Case 24
        Select Case p.Direction
          Case Direction.NorthEast
            dict.Add(Direction.North, New List(Of PlaceInfo))
            dict(Direction.North).Add(p.Position)
            For i As Integer = 1 To 12
              dict(Direction.North).Add(Me(24 - i))
            Next
          Case Direction.South
            dict.Add(Direction.SouthWest, New List(Of PlaceInfo))
            dict(Direction.SouthWest).Add(p.Position)
            For i As Integer = 1 To 6
              dict(Direction.SouthWest).Add(Me(i + 24))
            Next
          Case Else
            Throw New Exception
        End Select
      ' Both indices share one row, so one rule serves both. The facing matches the runs that end
      ' here: South from 1 to 5, SouthWest from 25 to 29, and SouthEast from 31 to 35.
      Case 6, 30
        Select Case p.Direction
          Case Direction.South
            dict.Add(Direction.NorthWest, New List(Of PlaceInfo))
            dict(Direction.NorthWest).Add(p.Position)
            ' Runs 31 to 48 and ends at 48, which shares its row with 12.
            For i As Integer = 1 To 18
              dict(Direction.NorthWest).Add(Me(i + 30))
            Next
            dict.Add(Direction.NorthEast, New List(Of PlaceInfo))
            dict(Direction.NorthEast).Add(p.Position)
            For i As Integer = 1 To 18
              dict(Direction.NorthEast).Add(Me(30 - i))
            Next
          ' SouthWest arrival offers the loop onward to 42 and the line back through place 0. It
          ' does not offer a route back into the 25 to 29 run it arrived from.
          Case Direction.SouthWest
            
            dict.Add(Direction.NorthWest, New List(Of PlaceInfo))
            dict(Direction.NorthWest).Add(p.Position)
            For i As Integer = 1 To 12
              dict(Direction.NorthWest).Add(Me(i + 30))
            Next
            dict.Add(Direction.North, New List(Of PlaceInfo))
            dict(Direction.North).Add(p.Position)
            For i As Integer = 1 To 5
              ' North leaves the shared point by 5, as if from 6, because 30 and 6 are one point.
              dict(Direction.North).Add(Me(6 - i))
            Next
            ' Place 0 is inserted between the two arms, so the route is 5, 4, 3, 2, 1, 0, 7
            ' through 12. Without it the route would jump from 1 straight to 7.
            dict(Direction.North).Add(Me(0))
            For i As Integer = 1 To 6
              dict(Direction.North).Add(Me(i + 6))
            Next
          ' Same as SouthWest, but the loop route goes the other way, through 29 down to 18.
          Case Direction.SouthEast
            dict.Add(Direction.NorthEast, New List(Of PlaceInfo))
            dict(Direction.NorthEast).Add(p.Position)
            For i As Integer = 1 To 12
              dict(Direction.NorthEast).Add(Me(30 - i))
            Next
            dict.Add(Direction.North, New List(Of PlaceInfo))
            dict(Direction.North).Add(p.Position)
            For i As Integer = 1 To 5
              dict(Direction.North).Add(Me(6 - i))
            Next
            dict(Direction.North).Add(Me(0))
            For i As Integer = 1 To 6
              dict(Direction.North).Add(Me(i + 6))
            Next
          Case Else
            Throw New Exception
        End Select
      ' At 36, South turns back to 35 through 30, and NorthWest carries on north through 37 to 48.
      Case 36
        Select Case p.Direction
          Case Direction.South
            dict.Add(Direction.SouthEast, New List(Of PlaceInfo))
            dict(Direction.SouthEast).Add(p.Position)
            For i As Integer = 1 To 6
              dict(Direction.SouthEast).Add(Me(36 - i))
            Next
          Case Direction.NorthWest
            
            dict.Add(Direction.North, New List(Of PlaceInfo))
            dict(Direction.North).Add(p.Position)
            For i As Integer = 1 To 12
              dict(Direction.North).Add(Me(i + 36))
            Next
          Case Else
            Throw New Exception
        End Select
      ' At 42, North goes on through 43 to 48 and SouthWest turns back down through 41 to 30.
      Case 42
        Select Case p.Direction
          Case Direction.North
            dict.Add(Direction.NorthEast, New List(Of PlaceInfo))
            dict(Direction.NorthEast).Add(p.Position)
            For i As Integer = 1 To 6
              dict(Direction.NorthEast).Add(Me(i + 42))
            Next
          Case Direction.SouthWest
            dict.Add(Direction.South, New List(Of PlaceInfo))
            dict(Direction.South).Add(p.Position)
            For i As Integer = 1 To 12
              dict(Direction.South).Add(Me(42 - i))
            Next
          Case Else
            Throw New Exception
        End Select
      ' Mirror of the 6/30 point: North arrival offers both ways round the loop, and NorthEast or
      ' NorthWest arrival adds the line south through place 0.
      Case 12, 48
        Select Case p.Direction
          Case Direction.North
            dict.Add(Direction.SouthEast, New List(Of PlaceInfo))
            dict(Direction.SouthEast).Add(p.Position)
            For i As Integer = 1 To 18
              dict(Direction.SouthEast).Add(Me(i + 12))
            Next
            dict.Add(Direction.SouthWest, New List(Of PlaceInfo))
            dict(Direction.SouthWest).Add(p.Position)
            For i As Integer = 1 To 18
              ' Counts down 47 to 30, so the route goes round the loop the other way from the
              ' SouthEast route.
              dict(Direction.SouthWest).Add(Me(48 - i))
            Next
          Case Direction.NorthEast
            dict.Add(Direction.SouthEast, New List(Of PlaceInfo))
            dict(Direction.SouthEast).Add(p.Position)
            For i As Integer = 1 To 12
              dict(Direction.SouthEast).Add(Me(i + 12))
            Next
            dict.Add(Direction.South, New List(Of PlaceInfo))
            dict(Direction.South).Add(p.Position)
            For i As Integer = 1 To 5
              dict(Direction.South).Add(Me(12 - i))
            Next
            ' Place 0 links the two arms, giving 11 down to 7, then 0, then 1 to 6.
            dict(Direction.South).Add(Me(0))
            For i As Integer = 1 To 6
              dict(Direction.South).Add(Me(i))
            Next
          Case Direction.NorthWest
            dict.Add(Direction.SouthWest, New List(Of PlaceInfo))
            dict(Direction.SouthWest).Add(p.Position)
            For i As Integer = 1 To 6
              dict(Direction.SouthWest).Add(Me(48 - i))
            Next
            dict.Add(Direction.South, New List(Of PlaceInfo))
            dict(Direction.South).Add(p.Position)
            For i As Integer = 1 To 5
              dict(Direction.South).Add(Me(12 - i))
            Next
            dict(Direction.South).Add(Me(0))
            For i As Integer = 1 To 6
              dict(Direction.South).Add(Me(i))
            Next
          Case Else
            Throw New Exception
        End Select
      ' Runs of five places use the same pattern. The straight stretch up to the next turning
      ' point is built once, in order of travel, and included in full. The branches are added only
      ' when the current index plus or minus d goes past that turning point.
      Case 1 To 5
        Select Case p.Direction
          Case Direction.South
            ' 1 2 3 4 5
            Dim l As New List(Of PlaceInfo)
            ' Includes place 6 itself, so from index 3 the list is 3, 4, 5, 6.
            For i As Integer = p.Position.Index To 6
              l.Add(Me(i))
            Next
            ' Landing exactly on 6 counts as staying on the stretch. For example, from 3 with d =
            ' 3, 3 + 3 = 6 gives one South route, while d = 4 gives 7 and both loop branches.
            If p.Position.Index + d <= 6 Then
              ' Each branch gets its own copy of l, so adding branch places to one route does not
              ' add them to another route built from the same start.
              dict.Add(Direction.South, New List(Of PlaceInfo)(l))
            Else
              dict.Add(Direction.NorthWest, New List(Of PlaceInfo)(l))
              For i As Integer = 31 To 48
                dict(Direction.NorthWest).Add(Me(i))
              Next
              dict.Add(Direction.NorthEast, New List(Of PlaceInfo)(l))
              ' Step -1 walks the loop backward from 29 to 12, the opposite way from the NorthWest
              ' route.
              For i As Integer = 29 To 12 Step -1
                dict(Direction.NorthEast).Add(Me(i))
              Next
            End If
          Case Direction.North
            ' 1 2 3 4 5
            dict.Add(Direction.North, New List(Of PlaceInfo))
            ' Heading North always passes through place 0 onto the other arm, with no d check.
            ' From 3 the route is 3, 2, 1, 0, 7 through 12.
            For i As Integer = p.Position.Index To 1 Step -1
              dict(Direction.North).Add(Me(i))
            Next
            dict(Direction.North).Add(Me(0))
            For i As Integer = 7 To 12
              dict(Direction.North).Add(Me(i))
            Next
          Case Else
            Throw New Exception
        End Select
      ' Mirror of 1 to 5 on the other arm, where the stretch ends at 12 and the branches go round
      ' the loop from 13 or from 47.
      Case 7 To 11
        Select Case p.Direction
          Case Direction.North
            Dim l As New List(Of PlaceInfo)
            For i As Integer = p.Position.Index To 12
              l.Add(Me(i))
            Next
            If p.Position.Index + d <= 12 Then
              dict.Add(Direction.North, New List(Of PlaceInfo)(l))
            Else
              dict.Add(Direction.SouthEast, New List(Of PlaceInfo)(l))
              For i As Integer = 13 To 30
                dict(Direction.SouthEast).Add(Me(i))
              Next
              dict.Add(Direction.SouthWest, New List(Of PlaceInfo)(l))
              For i As Integer = 47 To 30 Step -1
                dict(Direction.SouthWest).Add(Me(i))
              Next
            End If
          Case Direction.South
            dict.Add(Direction.South, New List(Of PlaceInfo))
            ' From 9, for example, this gives 9, 8, 7, then 0 and 1 through 6.
            For i As Integer = p.Position.Index To 7 Step -1
              dict(Direction.South).Add(Me(i))
            Next
            dict(Direction.South).Add(Me(0))
            For i As Integer = 1 To 6
              dict(Direction.South).Add(Me(i))
            Next
          Case Else
            Throw New Exception
        End Select
      Case 13 To 17
        Select Case p.Direction
          Case Direction.SouthEast
            ' Continuing past 18 only goes South, so there is a single branch here.
            Dim l As New List(Of PlaceInfo)
            For i As Integer = p.Position.Index To 18
              l.Add(Me(i))
            Next
            If p.Position.Index + d <= 18 Then
              dict.Add(Direction.SouthEast, New List(Of PlaceInfo)(l))
            Else
              dict.Add(Direction.South, New List(Of PlaceInfo)(l))
              For i As Integer = 19 To 30
                dict(Direction.South).Add(Me(i))
              Next
            End If
          Case Direction.NorthWest
            Dim l As New List(Of PlaceInfo)
            For i As Integer = p.Position.Index To 12 Step -1
              l.Add(Me(i))
            Next
            ' Going down in index the test flips. From 14 with d = 2, 14 − 2 = 12 stays on the
            ' stretch, while d = 3 reaches 11 and adds the branches.
            If p.Position.Index - d >= 12 Then
              dict.Add(Direction.NorthWest, New List(Of PlaceInfo)(l))
            Else
              dict.Add(Direction.SouthWest, New List(Of PlaceInfo)(l))
              ' After 12 the loop goes on at 47, because 48 and 12 are the same point.
              For i As Integer = 47 To 36 Step -1
                dict(Direction.SouthWest).Add(Me(i))
              Next
              dict.Add(Direction.South, New List(Of PlaceInfo)(l))
              For i As Integer = 11 To 7 Step -1
                dict(Direction.South).Add(Me(i))
              Next
              dict(Direction.South).Add(Me(0))
              For i As Integer = 1 To 6
                dict(Direction.South).Add(Me(i))
              Next
            End If
          Case Else
            Throw New Exception
        End Select
      ' Stretch between 18 and 24. The comments show the order of travel: up for South, down for
      ' North.
      Case 19 To 23
        Select Case p.Direction
          Case Direction.South
            ' 19 20 21 22 23
            Dim l As New List(Of PlaceInfo)
            For i As Integer = p.Position.Index To 24
              l.Add(Me(i))
            Next
            If p.Position.Index + d <= 24 Then
              dict.Add(Direction.South, New List(Of PlaceInfo)(l))
            Else
              dict.Add(Direction.SouthWest, New List(Of PlaceInfo)(l))
              For i As Integer = 25 To 30
                dict(Direction.SouthWest).Add(Me(i))
              Next
            End If
          Case Direction.North
            ' 23 22 21 20 19
            Dim l As New List(Of PlaceInfo)
            For i As Integer = p.Position.Index To 18 Step -1
              l.Add(Me(i))
            Next
            ' From 20 with d = 2, 20 − 2 = 18 keeps one route, while d = 3 turns NorthWest toward
            ' 12.
            If p.Position.Index - d >= 18 Then
              dict.Add(Direction.North, New List(Of PlaceInfo)(l))
            Else
              dict.Add(Direction.NorthWest, New List(Of PlaceInfo)(l))
              For i As Integer = 17 To 12 Step -1
                dict(Direction.NorthWest).Add(Me(i))
              Next
            End If
          Case Else
            Throw New Exception
        End Select
      Case 25 To 29
        Select Case p.Direction
          Case Direction.SouthWest
            Dim l As New List(Of PlaceInfo)
            ' Ends at 30, the same point as 6. This is why the North branch below goes on with 5
            ' down to 1.
            For i As Integer = p.Position.Index To 30
              l.Add(Me(i))
            Next
            If p.Position.Index + d <= 30 Then
              dict.Add(Direction.SouthWest, New List(Of PlaceInfo)(l))
            Else
              dict.Add(Direction.NorthWest, New List(Of PlaceInfo)(l))
              For i As Integer = 31 To 42
                dict(Direction.NorthWest).Add(Me(i))
              Next
              dict.Add(Direction.North, New List(Of PlaceInfo)(l))
              For i As Integer = 5 To 1 Step -1
                dict(Direction.North).Add(Me(i))
              Next
              dict(Direction.North).Add(Me(0))
              For i As Integer = 7 To 12
                dict(Direction.North).Add(Me(i))
              Next
            End If
          Case Direction.NorthEast
            ' 29 28 27 26(,25,24)
            Dim l As New List(Of PlaceInfo)
            For i As Integer = p.Position.Index To 24 Step -1
              l.Add(Me(i))
            Next
            ' Going NorthEast toward 24, passing it continues North through 23 to 12, so there is
            ' only one branch.
            If p.Position.Index - d >= 24 Then
              dict.Add(Direction.NorthEast, New List(Of PlaceInfo)(l))
            Else
              dict.Add(Direction.North, New List(Of PlaceInfo)(l))
              For i As Integer = 23 To 12 Step -1
                dict(Direction.North).Add(Me(i))
              Next
            End If
          Case Else
            Throw New Exception
        End Select
      Case 31 To 35
        Select Case p.Direction
          Case Direction.NorthWest
            Dim l As New List(Of PlaceInfo)
            ' Ends at 36. Passing it turns North through 37 to 48, so there is only one branch.
            For i As Integer = p.Position.Index To 36
              l.Add(Me(i))
            Next
            If p.Position.Index + d <= 36 Then
              dict.Add(Direction.NorthWest, New List(Of PlaceInfo)(l))
            Else
              dict.Add(Direction.North, New List(Of PlaceInfo)(l))
              For i As Integer = 37 To 48
                dict(Direction.North).Add(Me(i))
              Next
            End If
          Case Direction.SouthEast
            ' 35 34 33(,32,31) 30
            Dim l As New List(Of PlaceInfo)
            For i As Integer = p.Position.Index To 30 Step -1
              l.Add(Me(i))
            Next
            ' Passing 30 while heading SouthEast gives two ways: round the loop through 29 to 18,
            ' or over the shared 6/30 point onto the line through place 0.
            If p.Position.Index - d >= 30 Then
              dict.Add(Direction.SouthEast, New List(Of PlaceInfo)(l))
            Else
              dict.Add(Direction.NorthEast, New List(Of PlaceInfo)(l))
              For i As Integer = 29 To 18 Step -1
                dict(Direction.NorthEast).Add(Me(i))
              Next
              dict.Add(Direction.North, New List(Of PlaceInfo)(l))
              For i As Integer = 5 To 1 Step -1
                dict(Direction.North).Add(Me(i))
              Next
              dict(Direction.North).Add(Me(0))
              For i As Integer = 7 To 12
                dict(Direction.North).Add(Me(i))
              Next
            End If
          Case Else
            Throw New Exception
        End Select
      ' Stretch between 36 and 42. North counts up toward 42 and South counts down toward 36.
      Case 37 To 41
        Select Case p.Direction
          Case Direction.North
            Dim l As New List(Of PlaceInfo)
            For i As Integer = p.Position.Index To 42
              l.Add(Me(i))
            Next
            If p.Position.Index + d <= 42 Then
              dict.Add(Direction.North, New List(Of PlaceInfo)(l))
            Else
              dict.Add(Direction.NorthEast, New List(Of PlaceInfo)(l))
              For i As Integer = 43 To 48
                dict(Direction.NorthEast).Add(Me(i))
              Next
            End If
          Case Direction.South
            Dim l As New List(Of PlaceInfo)
            For i As Integer = p.Position.Index To 36 Step -1
              l.Add(Me(i))
            Next
            If p.Position.Index - d >= 36 Then
              dict.Add(Direction.South, New List(Of PlaceInfo)(l))
            Else
              dict.Add(Direction.SouthEast, New List(Of PlaceInfo)(l))
              ' Only 35 to 30 is added, stopping at the 6/30 point.
              For i As Integer = 35 To 30 Step -1
                dict(Direction.SouthEast).Add(Me(i))
              Next
            End If
          Case Else
            Throw New Exception
        End Select
      Case 43 To 47
        Select Case p.Direction
          Case Direction.NorthEast
            Dim l As New List(Of PlaceInfo)
            ' Ends at 48, which is 12. The branches therefore go on with 13 to 18 round the loop,
            ' or 11 down to 7 and through place 0.
            For i As Integer = p.Position.Index To 48
              l.Add(Me(i))
            Next
            If p.Position.Index + d <= 48 Then
              dict.Add(Direction.NorthEast, New List(Of PlaceInfo)(l))
            Else
              dict.Add(Direction.SouthEast, New List(Of PlaceInfo)(l))
              For i As Integer = 13 To 18
                dict(Direction.SouthEast).Add(Me(i))
              Next
              dict.Add(Direction.South, New List(Of PlaceInfo)(l))
              For i As Integer = 11 To 7 Step -1
                dict(Direction.South).Add(Me(i))
              Next
              dict(Direction.South).Add(Me(0))
              For i As Integer = 1 To 6
                dict(Direction.South).Add(Me(i))
              Next
            End If
          Case Direction.SouthWest
            ' 45,46,47(,42)
            Dim l As New List(Of PlaceInfo)
            ' Counts down to 42 inclusive. Passing it continues South through 41 to 30.
            For i As Integer = p.Position.Index To 42 Step -1
              l.Add(Me(i))
            Next
            If p.Position.Index - d >= 42 Then
              dict.Add(Direction.SouthWest, New List(Of PlaceInfo)(l))
            Else
              dict.Add(Direction.South, New List(Of PlaceInfo)(l))
              For i As Integer = 41 To 30 Step -1
                dict(Direction.South).Add(Me(i))
              Next
            End If
          Case Else
            Throw New Exception
        End Select
      ' Reached only for an index outside 0 to 48.
      Case Else
        Throw New Exception
    End Select
    
  ' The caller gets one route per key, each starting at the current place.
  Return dict
  End Function
End Class
