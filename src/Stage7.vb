''' <summary>
''' Defines one fixed board and works out where a piece may move on it. The board has a hub at index
''' 0, six spokes of six places (1-36) and an outer ring of six runs (37-72). The ring runs meet the
''' spokes at six corners, and each corner has two indices: 6/42, 12/48, 18/54, 24/60, 30/66 and
''' 36/72. Nomination reads the player's board index and facing. For each direction it returns an
''' ordered list of places that starts with the current place and runs to the next turning point,
''' then six places beyond it along each route the piece may take. Index, SalaryBase and MapData
''' return fixed values, and MapData is rebuilt on every read.
''' </summary>
Public Class Stage7
    Inherits StageInfo

    ''' <summary>
    ''' Fixed per stage; nothing in this class reads it back.
    ''' </summary>
    Public Overrides ReadOnly Property Index() As Integer
        Get
            Return 7
        End Get
    End Property
    ''' <summary>
    ''' Constant 80 for this stage, with no state behind it; Nomination does not use it.
    ''' </summary>
    Public Overrides ReadOnly Property SalaryBase() As Integer
        Get
            Return 80
        End Get
    End Property
    ''' <summary>
    ''' Board table of 73 rows, one for each board index 0 to 72 used by Nomination. Row 0 is the
    ''' hub. In rows 1-6, 7-12, 13-18, 19-24, 25-30 and 31-36, the first two columns move away from
    ''' row 0's values in even steps. Rows 37-72 form six more runs that link the run ends. Rows
    ''' 6/42, 12/48, 18/54, 24/60, 30/66 and 36/72 are identical, and only those rows have a
    ''' negative third column (-1 to -6).
    ''' </summary>
    Public Overrides ReadOnly Property MapData() As Integer(,)
        Get
            ' A new array is built on every read, so a caller that writes into the returned array
            ' does not change what the next read returns.
            Return New Integer(,) _
            {{0, 0, 0},
             {4, -2, 2},{6, -3, 4},{8, -4, 6},{10, -5, 8},{12, -6, 10},{16, -8, -1},
             {4, 2, 2},{6, 3, 4},{8, 4, 6},{10, 5, 8},{12, 6, 10},{16, 8, -2},
             {0, 4, 2},{0, 6, 4},{0, 8, 6},{0, 10, 8},{0, 12, 10},{0, 16, -3},
             {-4, 2, 2},{-6, 3, 4},{-8, 4, 6},{-10, 5, 8},{-12, 6, 10},{-16, 8, -4},
             {-4, -2, 2},{-6, -3, 4},{-8, -4, 6},{-10, -5, 8},{-12, -6, 10},{-16, -8, -5},
             {0, -4, 2},{0, -6, 4},{0, -8, 6},{0, -10, 8},{0, -12, 10},{0, -16, -6},
             {4, -14, 12},{6, -13, 14},{8, -12, 18},{10, -11, 14},{12, -10, 12},{16, -8, -1},
             {16, -4, 12},{16, -2, 14},{16, 0, 18},{16, 2, 14},{16, 4, 12},{16, 8, -2},
             {12, 10, 12},{10, 11, 14},{8, 12, 18},{6, 13, 14},{4, 14, 12},{0, 16, -3},
             {-4, 14, 12},{-6, 13, 14},{-8, 12, 18},{-10, 11, 14},{-12, 10, 12},{-16, 8, -4},
             {-16, 4, 12},{-16, 2, 14},{-16, 0, 18},{-16, -2, 14},{-16, -4, 12},{-16, -8, -5},
             {-12, -10, 12},{-10, -11, 14},{-8, -12, 18},{-6, -13, 14},{-4, -14, 12},{0, -16, -6}}
        End Get
    End Property
    ''' <summary>
    ''' プレイヤーがコマを進めることが可能なすべての行き先候補を取得します。
    ''' </summary>
    ''' <param name="p">プレイヤー</param>
    ''' <param name="d">移動距離</param>
    ''' <returns>方向ごとの行き先(盤面データのインデックス)の一覧</returns>
    Public Overrides Function Nomination(ByVal p As PlayerInfo, ByVal d As Integer) As System.Collections.Generic.Dictionary(Of Direction, System.Collections.Generic.IList(Of PlaceInfo))
        ' Maps each direction of travel to the ordered places along it. Dictionary.Add throws on a
        ' repeated key, so every branch below adds each direction at most once.
        Dim c As New Dictionary(Of Direction, IList(Of PlaceInfo))
        ' Dispatches on the current board index: 0 is the hub, each paired index is a corner, and
        ' each range is the inside of a spoke (1-35) or a ring run (37-71). Each group then checks
        ' p.Direction, the facing stored on the player.
        Select Case p.Position.Index
            ' From the hub every spoke is open: six lists, one per direction, each seven places
            ' long (the hub plus a whole spoke). Neither d nor p.Direction is read here.
            Case 0
                ' Each list starts with the current place, so entry k of a list is the place k
                ' steps along that route. Every branch below uses the same layout.
                c.Add(Direction.NorthEast, New List(Of PlaceInfo))
                c(Direction.NorthEast).Add(p.Position)
                ' NorthEast walks places 1-6. The blocks that follow shift the same 1-6 loop by 6
                ' per spoke: SouthEast gets 7-12, South 13-18, SouthWest 19-24, NorthWest 25-30
                ' and North 31-36.
                For i As Integer = 1 To 6
                    c(Direction.NorthEast).Add(Me(i))
                Next
                c.Add(Direction.SouthEast, New List(Of PlaceInfo))
                c(Direction.SouthEast).Add(p.Position)
                For i As Integer = 1 To 6
                    c(Direction.SouthEast).Add(Me(i + 6))
                Next
                c.Add(Direction.South, New List(Of PlaceInfo))
                c(Direction.South).Add(p.Position)
                For i As Integer = 1 To 6
                    c(Direction.South).Add(Me(i + 12))
                Next
                c.Add(Direction.SouthWest, New List(Of PlaceInfo))
                c(Direction.SouthWest).Add(p.Position)
                For i As Integer = 1 To 6
                    c(Direction.SouthWest).Add(Me(i + 18))
                Next
                c.Add(Direction.NorthWest, New List(Of PlaceInfo))
                c(Direction.NorthWest).Add(p.Position)
                For i As Integer = 1 To 6
                    c(Direction.NorthWest).Add(Me(i + 24))
                Next
                c.Add(Direction.North, New List(Of PlaceInfo))
                c(Direction.North).Add(p.Position)
                For i As Integer = 1 To 6
                    c(Direction.North).Add(Me(i + 30))
                Next
            ' Corner where spoke 1 (1-6) meets ring runs 37-42 and 43-48; 6 and 42 name the same
            ' corner. The facing shows which of the three lines the piece came along. The two
            ' other lines are returned, each as the corner plus six places, and d is not used at
            ' corners.
            Case 6, 42
                Select Case p.Direction
                    ' Arrived outward along spoke 1, so the piece may go either way along the ring
                    ' but not back toward the hub.
                    Case Direction.NorthEast
                        c.Add(Direction.South, New List(Of PlaceInfo))
                        c(Direction.South).Add(p.Position)
                        For i As Integer = 1 To 6
                            ' i + 42 gives 43-48, the ring run that starts at this corner.
                            c(Direction.South).Add(Me(i + 42))
                        Next
                        c.Add(Direction.NorthWest, New List(Of PlaceInfo))
                        c(Direction.NorthWest).Add(p.Position)
                        For i As Integer = 1 To 6
                            ' 42 - i gives 41 down to 36, which walks run 37-42 backward from the
                            ' corner.
                            c(Direction.NorthWest).Add(Me(42 - i))
                        Next
                    ' Arrived along run 37-42 heading into the corner, so the piece may go on
                    ' along 43-48 or turn inward down spoke 1.
                    Case Direction.SouthEast
                        c.Add(Direction.South, New List(Of PlaceInfo))
                        c(Direction.South).Add(p.Position)
                        For i As Integer = 1 To 6
                            c(Direction.South).Add(Me(i + 42))
                        Next
                        c.Add(Direction.SouthWest, New List(Of PlaceInfo))
                        c(Direction.SouthWest).Add(p.Position)
                        ' Inward from the corner, 6 - i gives 5 down to 1. Place 6 itself is not
                        ' repeated because the corner is already the list's first entry.
                        For i As Integer = 1 To 5
                            c(Direction.SouthWest).Add(Me(6 - i))
                        Next
                        ' Adding the hub last gives the inward list seven entries, the same length
                        ' as the ring lists; entry 6 is place 0.
                        c(Direction.SouthWest).Add(Me(0))
                    ' Arrived along run 43-48 heading north into the corner, so the piece may go
                    ' on along 41-36 or turn inward.
                    Case Direction.North
                        c.Add(Direction.NorthWest, New List(Of PlaceInfo))
                        c(Direction.NorthWest).Add(p.Position)
                        For i As Integer = 1 To 6
                            c(Direction.NorthWest).Add(Me(42 - i))
                        Next
                        c.Add(Direction.SouthWest, New List(Of PlaceInfo))
                        c(Direction.SouthWest).Add(p.Position)
                        For i As Integer = 1 To 5
                            c(Direction.SouthWest).Add(Me(6 - i))
                        Next
                        c(Direction.SouthWest).Add(Me(0))
                    Case Else
                        ' Any other facing at this corner throws a plain Exception with no
                        ' message. Every Case Else in this method does the same.
                        Throw New Exception
                End Select
            ' Corner 12/48, where spoke 2 (7-12) meets runs 43-48 and 49-54. It follows the same
            ' pattern as corner 6/42 and returns the two lines other than the one the piece
            ' arrived on.
            Case 12, 48
                Select Case p.Direction
                    Case Direction.SouthEast
                        c.Add(Direction.SouthWest, New List(Of PlaceInfo))
                        c(Direction.SouthWest).Add(p.Position)
                        For i As Integer = 1 To 6
                            c(Direction.SouthWest).Add(Me(i + 48))
                        Next
                        c.Add(Direction.North, New List(Of PlaceInfo))
                        c(Direction.North).Add(p.Position)
                        For i As Integer = 1 To 6
                            ' 48 - i gives 47 down to 42, which walks run 43-48 backward.
                            c(Direction.North).Add(Me(48 - i))
                        Next
                    Case Direction.South
                        c.Add(Direction.SouthWest, New List(Of PlaceInfo))
                        c(Direction.SouthWest).Add(p.Position)
                        For i As Integer = 1 To 6
                            c(Direction.SouthWest).Add(Me(i + 48))
                        Next
                        c.Add(Direction.NorthWest, New List(Of PlaceInfo))
                        c(Direction.NorthWest).Add(p.Position)
                        For i As Integer = 1 To 5
                            ' 12 - i gives 11 down to 7, and then the hub is added: spoke 2 walked
                            ' inward.
                            c(Direction.NorthWest).Add(Me(12 - i))
                        Next
                        c(Direction.NorthWest).Add(Me(0))
                    Case Direction.NorthEast
                        c.Add(Direction.North, New List(Of PlaceInfo))
                        c(Direction.North).Add(p.Position)
                        For i As Integer = 1 To 6
                            c(Direction.North).Add(Me(48 - i))
                        Next
                        c.Add(Direction.NorthWest, New List(Of PlaceInfo))
                        c(Direction.NorthWest).Add(p.Position)
                        For i As Integer = 1 To 5
                            c(Direction.NorthWest).Add(Me(12 - i))
                        Next
                        c(Direction.NorthWest).Add(Me(0))
                    Case Else
                        Throw New Exception
                End Select
            ' Corner 18/54, joining spoke 3 (13-18) with runs 49-54 and 55-60. South means the
            ' piece came out along spoke 3.
            Case 18, 54
                Select Case p.Direction
                    Case Direction.South
                        c.Add(Direction.NorthWest, New List(Of PlaceInfo))
                        c(Direction.NorthWest).Add(p.Position)
                        For i As Integer = 1 To 6
                            c(Direction.NorthWest).Add(Me(i + 54))
                        Next
                        c.Add(Direction.NorthEast, New List(Of PlaceInfo))
                        c(Direction.NorthEast).Add(p.Position)
                        For i As Integer = 1 To 6
                            ' 54 - i gives 53 down to 48, which walks run 49-54 backward toward
                            ' corner 12/48.
                            c(Direction.NorthEast).Add(Me(54 - i))
                        Next
                    Case Direction.SouthWest
                        c.Add(Direction.NorthWest, New List(Of PlaceInfo))
                        c(Direction.NorthWest).Add(p.Position)
                        For i As Integer = 1 To 6
                            c(Direction.NorthWest).Add(Me(i + 54))
                        Next
                        c.Add(Direction.North, New List(Of PlaceInfo))
                        c(Direction.North).Add(p.Position)
                        For i As Integer = 1 To 5
                            ' 18 - i gives 17 down to 13, and the hub is added after the loop:
                            ' spoke 3 walked inward.
                            c(Direction.North).Add(Me(18 - i))
                        Next
                        c(Direction.North).Add(Me(0))
                    Case Direction.SouthEast
                        c.Add(Direction.NorthEast, New List(Of PlaceInfo))
                        c(Direction.NorthEast).Add(p.Position)
                        For i As Integer = 1 To 6
                            c(Direction.NorthEast).Add(Me(54 - i))
                        Next
                        c.Add(Direction.North, New List(Of PlaceInfo))
                        c(Direction.North).Add(p.Position)
                        For i As Integer = 1 To 5
                            c(Direction.North).Add(Me(18 - i))
                        Next
                        c(Direction.North).Add(Me(0))
                    Case Else
                        Throw New Exception
                End Select
            ' Corner 24/60, joining spoke 4 (19-24) with runs 55-60 and 61-66. SouthWest means the
            ' piece came out along spoke 4.
            Case 24, 60
                Select Case p.Direction
                    Case Direction.SouthWest
                        c.Add(Direction.North, New List(Of PlaceInfo))
                        c(Direction.North).Add(p.Position)
                        For i As Integer = 1 To 6
                            c(Direction.North).Add(Me(i + 60))
                        Next
                        c.Add(Direction.SouthEast, New List(Of PlaceInfo))
                        c(Direction.SouthEast).Add(p.Position)
                        For i As Integer = 1 To 6
                            ' 60 - i gives 59 down to 54, which walks run 55-60 backward.
                            c(Direction.SouthEast).Add(Me(60 - i))
                        Next
                    Case Direction.NorthWest
                        c.Add(Direction.North, New List(Of PlaceInfo))
                        c(Direction.North).Add(p.Position)
                        For i As Integer = 1 To 6
                            c(Direction.North).Add(Me(i + 60))
                        Next
                        c.Add(Direction.NorthEast, New List(Of PlaceInfo))
                        c(Direction.NorthEast).Add(p.Position)
                        For i As Integer = 1 To 5
                            ' 24 - i gives 23 down to 19, and then the hub.
                            c(Direction.NorthEast).Add(Me(24 - i))
                        Next
                        c(Direction.NorthEast).Add(Me(0))
                    Case Direction.South
                        c.Add(Direction.SouthEast, New List(Of PlaceInfo))
                        c(Direction.SouthEast).Add(p.Position)
                        For i As Integer = 1 To 6
                            c(Direction.SouthEast).Add(Me(60 - i))
                        Next
                        c.Add(Direction.NorthEast, New List(Of PlaceInfo))
                        c(Direction.NorthEast).Add(p.Position)
                        For i As Integer = 1 To 5
                            c(Direction.NorthEast).Add(Me(24 - i))
                        Next
                        c(Direction.NorthEast).Add(Me(0))
                    Case Else
                        Throw New Exception
                End Select
            ' Corner 30/66, joining spoke 5 (25-30) with runs 61-66 and 67-72. North means the
            ' piece arrived along run 61-66, SouthWest that it arrived backward along run 67-72,
            ' and NorthWest that it came out along spoke 5.
            Case 30, 66
                Select Case p.Direction
                    Case Direction.North
                        c.Add(Direction.NorthEast, New List(Of PlaceInfo))
                        c(Direction.NorthEast).Add(p.Position)
                        For i As Integer = 1 To 6
                            c(Direction.NorthEast).Add(Me(i + 66))
                        Next
                        c.Add(Direction.SouthEast, New List(Of PlaceInfo))
                        c(Direction.SouthEast).Add(p.Position)
                        For i As Integer = 1 To 5
                            ' 30 - i gives 29 down to 25, and then the hub: spoke 5 walked inward.
                            c(Direction.SouthEast).Add(Me(30 - i))
                        Next
                        c(Direction.SouthEast).Add(Me(0))
                    Case Direction.SouthWest
                        c.Add(Direction.South, New List(Of PlaceInfo))
                        c(Direction.South).Add(p.Position)
                        For i As Integer = 1 To 6
                            ' 66 - i gives 65 down to 60, which walks run 61-66 backward.
                            c(Direction.South).Add(Me(66 - i))
                        Next
                        c.Add(Direction.SouthEast, New List(Of PlaceInfo))
                        c(Direction.SouthEast).Add(p.Position)
                        For i As Integer = 1 To 5
                            c(Direction.SouthEast).Add(Me(30 - i))
                        Next
                        c(Direction.SouthEast).Add(Me(0))
                    Case Direction.NorthWest
                        c.Add(Direction.NorthEast, New List(Of PlaceInfo))
                        c(Direction.NorthEast).Add(p.Position)
                        For i As Integer = 1 To 6
                            c(Direction.NorthEast).Add(Me(i + 66))
                        Next
                        c.Add(Direction.South, New List(Of PlaceInfo))
                        c(Direction.South).Add(p.Position)
                        For i As Integer = 1 To 6
                            c(Direction.South).Add(Me(66 - i))
                        Next
                    Case Else
                        Throw New Exception
                End Select
            ' Corner 36/72, joining spoke 6 (31-36) with runs 67-72 and 37-42. North means the
            ' piece came out along spoke 6, NorthEast that it arrived along run 67-72, and
            ' NorthWest that it arrived backward along run 37-42.
            Case 36, 72
                Select Case p.Direction
                    Case Direction.North
                        c.Add(Direction.SouthEast, New List(Of PlaceInfo))
                        c(Direction.SouthEast).Add(p.Position)
                        For i As Integer = 1 To 6
                            ' i + 36 gives 37-42, because the run leaving this corner is numbered
                            ' from 37 while the run arriving here ends at 72.
                            c(Direction.SouthEast).Add(Me(i + 36))
                        Next
                        c.Add(Direction.SouthWest, New List(Of PlaceInfo))
                        c(Direction.SouthWest).Add(p.Position)
                        For i As Integer = 1 To 6
                            ' 72 - i gives 71 down to 66; 72 itself is skipped because it is this
                            ' corner.
                            c(Direction.SouthWest).Add(Me(72 - i))
                        Next
                    Case Direction.NorthEast
                        c.Add(Direction.SouthEast, New List(Of PlaceInfo))
                        c(Direction.SouthEast).Add(p.Position)
                        For i As Integer = 1 To 6
                            c(Direction.SouthEast).Add(Me(i + 36))
                        Next
                        c.Add(Direction.South, New List(Of PlaceInfo))
                        c(Direction.South).Add(p.Position)
                        For i As Integer = 1 To 5
                            ' 36 - i gives 35 down to 31, and then the hub: spoke 6 walked inward.
                            c(Direction.South).Add(Me(36 - i))
                        Next
                        c(Direction.South).Add(Me(0))
                    Case Direction.NorthWest
                        c.Add(Direction.SouthWest, New List(Of PlaceInfo))
                        c(Direction.SouthWest).Add(p.Position)
                        For i As Integer = 1 To 6
                            c(Direction.SouthWest).Add(Me(72 - i))
                        Next
                        c.Add(Direction.South, New List(Of PlaceInfo))
                        c(Direction.South).Add(p.Position)
                        For i As Integer = 1 To 5
                            c(Direction.South).Add(Me(36 - i))
                        Next
                        c(Direction.South).Add(Me(0))
                    Case Else
                        Throw New Exception
                End Select
            ' Inside spoke 1. NorthEast means moving outward toward corner 6 and SouthWest means
            ' moving inward toward the hub; any other facing throws.
            Case 1 To 5
                Select Case p.Direction

                    Case Direction.NorthEast
                        Dim l As New List(Of PlaceInfo)
                        ' Shared prefix from the current place through corner 6; index 4 gives [4,
                        ' 5, 6].
                        For i As Integer = p.Position.Index To 6
                            l.Add(Me(i))
                        Next
                        ' If the move stops at or before the corner, one list in the current
                        ' direction is enough. For example, index 2 and d 4 give 6 <= 6, so the
                        ' only list is [2, 3, 4, 5, 6] with the corner at entry 4. The list still
                        ' runs to the corner even when d is smaller.
                        If p.Position.Index + d <= 6 Then
                            ' A copy of l is stored so that each branch owns its list, and
                            ' appending to one branch never touches another.
                            c.Add(Direction.NorthEast, New List(Of PlaceInfo)(l))
                        Else
                            ' Past the corner the piece may turn either way along the ring. For
                            ' example, index 4 and d 5 give 9 > 6. South becomes [4, 5, 6, 43, 44,
                            ' 45, 46, 47, 48] with 46 at entry 5, and NorthWest becomes [4, 5, 6,
                            ' 41, 40, 39, 38, 37, 36] with 39 at entry 5.
                            c.Add(Direction.South, New List(Of PlaceInfo)(l))
                            For i As Integer = 43 To 48
                                c(Direction.South).Add(Me(i))
                            Next
                            c.Add(Direction.NorthWest, New List(Of PlaceInfo)(l))
                            For i As Integer = 41 To 36 Step -1
                                c(Direction.NorthWest).Add(Me(i))
                            Next
                        End If
                    Case Direction.SouthWest
                        Dim l As New List(Of PlaceInfo)
                        ' Inward prefix from the current place down to 1, then the hub; index 3
                        ' gives [3, 2, 1, 0].
                        For i As Integer = p.Position.Index To 1 Step -1
                            l.Add(Me(i))
                        Next
                        l.Add(Me(0))
                        ' Index minus d of at least 0 means the move ends on the spoke or exactly
                        ' on the hub. For example, index 3 and d 3 stop at entry 3, the hub, and
                        ' only this list is returned.
                        If p.Position.Index - d >= 0 Then
                            c.Add(Direction.SouthWest, New List(Of PlaceInfo)(l))
                        Else
                            ' Otherwise the piece passes through the hub and may take any of the
                            ' five other spokes, but not back along spoke 1. For example, index 3
                            ' and d 5 give SouthEast as [3, 2, 1, 0, 7, 8, 9, 10, 11, 12], with 8
                            ' at entry 5.
                            c.Add(Direction.SouthEast, New List(Of PlaceInfo)(l))
                            For i As Integer = 7 To 12
                                c(Direction.SouthEast).Add(Me(i))
                            Next
                            c.Add(Direction.South, New List(Of PlaceInfo)(l))
                            For i As Integer = 13 To 18
                                c(Direction.South).Add(Me(i))
                            Next
                            ' SouthWest here means spoke 4 (19-24). It is the same key used for
                            ' inward travel in the straight case, which was not taken, so the key
                            ' is still free.
                            c.Add(Direction.SouthWest, New List(Of PlaceInfo)(l))
                            For i As Integer = 19 To 24
                                c(Direction.SouthWest).Add(Me(i))
                            Next
                            c.Add(Direction.NorthWest, New List(Of PlaceInfo)(l))
                            For i As Integer = 25 To 30
                                c(Direction.NorthWest).Add(Me(i))
                            Next
                            c.Add(Direction.North, New List(Of PlaceInfo)(l))
                            For i As Integer = 31 To 36
                                c(Direction.North).Add(Me(i))
                            Next
                        End If
                    Case Else
                        Throw New Exception
                End Select
            ' Inside spoke 2. SouthEast means moving outward toward corner 12 and NorthWest means
            ' moving inward toward the hub.
            Case 7 To 11
                Select Case p.Direction
                    Case Direction.SouthEast
                        Dim l As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 12
                            l.Add(Me(i))
                        Next
                        ' If the move ends at or before corner 12 there is one SouthEast list.
                        ' Otherwise there are two ring lists: 49-54 ahead and 47 down to 42
                        ' backward.
                        If p.Position.Index + d <= 12 Then
                            c.Add(Direction.SouthEast, New List(Of PlaceInfo)(l))
                        Else
                            c.Add(Direction.SouthWest, New List(Of PlaceInfo)(l))
                            For i As Integer = 49 To 54
                                c(Direction.SouthWest).Add(Me(i))
                            Next
                            c.Add(Direction.North, New List(Of PlaceInfo)(l))
                            For i As Integer = 47 To 42 Step -1
                                c(Direction.North).Add(Me(i))
                            Next
                        End If
                    Case Direction.NorthWest
                        Dim l As New List(Of PlaceInfo)
                        ' The inward prefix runs down to 7, the spoke's first place, and then to
                        ' the hub.
                        For i As Integer = p.Position.Index To 7 Step -1
                            l.Add(Me(i))
                        Next
                        l.Add(Me(0))
                        ' 6 is the index just below this spoke, so index minus d of at least 6
                        ' means d is no more than the steps to the hub. For example, index 9 and d
                        ' 3 give 6 >= 6, and the list [9, 8, 7, 0] ends on the hub at entry 3.
                        If p.Position.Index - d >= 6 Then
                            c.Add(Direction.NorthWest, New List(Of PlaceInfo)(l))
                        Else
                            ' Through the hub, the five spokes other than spoke 2 open, each added
                            ' after the hub: South 13-18, SouthWest 19-24, NorthWest 25-30, North
                            ' 31-36 and NorthEast 1-6.
                            c.Add(Direction.South, New List(Of PlaceInfo)(l))
                            For i As Integer = 13 To 18
                                c(Direction.South).Add(Me(i))
                            Next
                            c.Add(Direction.SouthWest, New List(Of PlaceInfo)(l))
                            For i As Integer = 19 To 24
                                c(Direction.SouthWest).Add(Me(i))
                            Next
                            c.Add(Direction.NorthWest, New List(Of PlaceInfo)(l))
                            For i As Integer = 25 To 30
                                c(Direction.NorthWest).Add(Me(i))
                            Next
                            c.Add(Direction.North, New List(Of PlaceInfo)(l))
                            For i As Integer = 31 To 36
                                c(Direction.North).Add(Me(i))
                            Next
                            c.Add(Direction.NorthEast, New List(Of PlaceInfo)(l))
                            For i As Integer = 1 To 6
                                c(Direction.NorthEast).Add(Me(i))
                            Next
                        End If
                    Case Else
                        Throw New Exception
                End Select
            ' Inside spoke 3. North means moving inward toward the hub and South means moving
            ' outward toward corner 18.
            Case 13 To 17
                Select Case p.Direction
                    Case Direction.North
                        Dim l As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 13 Step -1
                            l.Add(Me(i))
                        Next
                        l.Add(Me(0))
                        ' 12 is just below this spoke's first index, 13, so index minus d of at
                        ' least 12 keeps the move on the spoke or at the hub. For example, index
                        ' 15 and d 3 land on entry 3 of [15, 14, 13, 0], which is the hub.
                        If p.Position.Index - d >= 12 Then
                            c.Add(Direction.North, New List(Of PlaceInfo)(l))
                        Else
                            ' Past the hub every spoke except spoke 3 opens, in the order
                            ' SouthWest, NorthWest, North, NorthEast, SouthEast.
                            c.Add(Direction.SouthWest, New List(Of PlaceInfo)(l))
                            For i As Integer = 19 To 24
                                c(Direction.SouthWest).Add(Me(i))
                            Next
                            c.Add(Direction.NorthWest, New List(Of PlaceInfo)(l))
                            For i As Integer = 25 To 30
                                c(Direction.NorthWest).Add(Me(i))
                            Next
                            c.Add(Direction.North, New List(Of PlaceInfo)(l))
                            For i As Integer = 31 To 36
                                c(Direction.North).Add(Me(i))
                            Next
                            c.Add(Direction.NorthEast, New List(Of PlaceInfo)(l))
                            For i As Integer = 1 To 6
                                c(Direction.NorthEast).Add(Me(i))
                            Next
                            c.Add(Direction.SouthEast, New List(Of PlaceInfo)(l))
                            For i As Integer = 7 To 12
                                c(Direction.SouthEast).Add(Me(i))
                            Next
                        End If
                    Case Direction.South
                        Dim l As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 18
                            l.Add(Me(i))
                        Next
                        ' Moving outward, a move that ends at or before corner 18 gives one South
                        ' list. Past the corner, NorthWest goes on along 55-60 and NorthEast runs
                        ' 53 down to 48. For example, index 16 and d 4 give NorthWest as [16, 17,
                        ' 18, 55, 56, ...], with 56 at entry 4.
                        If p.Position.Index + d <= 18 Then
                            c.Add(Direction.South, New List(Of PlaceInfo)(l))
                        Else
                            c.Add(Direction.NorthWest, New List(Of PlaceInfo)(l))
                            For i As Integer = 55 To 60
                                c(Direction.NorthWest).Add(Me(i))
                            Next
                            c.Add(Direction.NorthEast, New List(Of PlaceInfo)(l))
                            For i As Integer = 53 To 48 Step -1
                                c(Direction.NorthEast).Add(Me(i))
                            Next
                        End If
                    Case Else
                        Throw New Exception
                End Select
            ' Inside spoke 4. NorthEast means moving inward toward the hub and SouthWest means
            ' moving outward toward corner 24.
            Case 19 To 23
                Select Case p.Direction
                    Case Direction.NorthEast
                        Dim l As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 19 Step -1
                            l.Add(Me(i))
                        Next
                        l.Add(Me(0))
                        ' The same hub test uses 18, the index just below 19. Past the hub all
                        ' spokes except spoke 4 open, each after the prefix [index ... 19, 0].
                        If p.Position.Index - d >= 18 Then
                            c.Add(Direction.NorthEast, New List(Of PlaceInfo)(l))
                        Else
                            c.Add(Direction.NorthWest, New List(Of PlaceInfo)(l))
                            For i As Integer = 25 To 30
                                c(Direction.NorthWest).Add(Me(i))
                            Next
                            c.Add(Direction.North, New List(Of PlaceInfo)(l))
                            For i As Integer = 31 To 36
                                c(Direction.North).Add(Me(i))
                            Next
                            c.Add(Direction.NorthEast, New List(Of PlaceInfo)(l))
                            For i As Integer = 1 To 6
                                c(Direction.NorthEast).Add(Me(i))
                            Next
                            c.Add(Direction.SouthEast, New List(Of PlaceInfo)(l))
                            For i As Integer = 7 To 12
                                c(Direction.SouthEast).Add(Me(i))
                            Next
                            c.Add(Direction.South, New List(Of PlaceInfo)(l))
                            For i As Integer = 13 To 18
                                c(Direction.South).Add(Me(i))
                            Next
                        End If
                    Case Direction.SouthWest
                        Dim l As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 24
                            l.Add(Me(i))
                        Next
                        ' Moving outward past corner 24, North goes on along run 61-66 and
                        ' SouthEast runs 59 down to 54.
                        If p.Position.Index + d <= 24 Then
                            c.Add(Direction.SouthWest, New List(Of PlaceInfo)(l))
                        Else
                            c.Add(Direction.North, New List(Of PlaceInfo)(l))
                            For i As Integer = 61 To 66
                                c(Direction.North).Add(Me(i))
                            Next
                            c.Add(Direction.SouthEast, New List(Of PlaceInfo)(l))
                            For i As Integer = 59 To 54 Step -1
                                c(Direction.SouthEast).Add(Me(i))
                            Next
                        End If
                    Case Else
                        Throw New Exception
                End Select
            ' Inside spoke 5. Here NorthWest means moving outward toward corner 30 and SouthEast
            ' means moving inward.
            Case 25 To 29
                Select Case p.Direction
                    Case Direction.NorthWest
                        Dim l As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 30
                            l.Add(Me(i))
                        Next
                        ' Past corner 30, NorthEast follows run 67-72 and South runs 65 down to
                        ' 60. For example, index 28 and d 4 give 32 > 30, and NorthEast is [28,
                        ' 29, 30, 67, 68, 69, 70, 71, 72] with 68 at entry 4.
                        If p.Position.Index + d <= 30 Then
                            c.Add(Direction.NorthWest, New List(Of PlaceInfo)(l))
                        Else
                            c.Add(Direction.NorthEast, New List(Of PlaceInfo)(l))
                            For i As Integer = 67 To 72
                                c(Direction.NorthEast).Add(Me(i))
                            Next
                            c.Add(Direction.South, New List(Of PlaceInfo)(l))
                            For i As Integer = 65 To 60 Step -1
                                c(Direction.South).Add(Me(i))
                            Next
                        End If
                    Case Direction.SouthEast
                        Dim l As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 25 Step -1
                            l.Add(Me(i))
                        Next
                        l.Add(Me(0))
                        ' 24 is the index just below 25. Past the hub all spokes except spoke 5
                        ' open, each after the prefix [index ... 25, 0].
                        If p.Position.Index - d >= 24 Then
                            c.Add(Direction.SouthEast, New List(Of PlaceInfo)(l))
                        Else
                            c.Add(Direction.North, New List(Of PlaceInfo)(l))
                            For i As Integer = 31 To 36
                                c(Direction.North).Add(Me(i))
                            Next
                            c.Add(Direction.NorthEast, New List(Of PlaceInfo)(l))
                            For i As Integer = 1 To 6
                                c(Direction.NorthEast).Add(Me(i))
                            Next
                            c.Add(Direction.SouthEast, New List(Of PlaceInfo)(l))
                            For i As Integer = 7 To 12
                                c(Direction.SouthEast).Add(Me(i))
                            Next
                            c.Add(Direction.South, New List(Of PlaceInfo)(l))
                            For i As Integer = 13 To 18
                                c(Direction.South).Add(Me(i))
                            Next
                            c.Add(Direction.SouthWest, New List(Of PlaceInfo)(l))
                            For i As Integer = 19 To 24
                                c(Direction.SouthWest).Add(Me(i))
                            Next
                        End If
                    Case Else
                        Throw New Exception
                End Select
            ' Inside spoke 6. North means moving outward toward corner 36 and South means moving
            ' inward.
            Case 31 To 35
                Select Case p.Direction
                    Case Direction.North
                        Dim l As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 36
                            l.Add(Me(i))
                        Next
                        ' Past corner 36, SouthEast follows run 37-42 and SouthWest runs 71 down
                        ' to 66. It skips 72 because that is the corner already ending the prefix.
                        If p.Position.Index + d <= 36 Then
                            c.Add(Direction.North, New List(Of PlaceInfo)(l))
                        Else
                            c.Add(Direction.SouthEast, New List(Of PlaceInfo)(l))
                            For i As Integer = 37 To 42
                                c(Direction.SouthEast).Add(Me(i))
                            Next
                            c.Add(Direction.SouthWest, New List(Of PlaceInfo)(l))
                            For i As Integer = 71 To 66 Step -1
                                c(Direction.SouthWest).Add(Me(i))
                            Next
                        End If
                    Case Direction.South
                        Dim l As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 31 Step -1
                            l.Add(Me(i))
                        Next
                        l.Add(Me(0))
                        ' 30 is the index just below 31. Past the hub every spoke except spoke 6
                        ' opens, from NorthEast round to NorthWest.
                        If p.Position.Index - d >= 30 Then
                            c.Add(Direction.South, New List(Of PlaceInfo)(l))
                        Else
                            c.Add(Direction.NorthEast, New List(Of PlaceInfo)(l))
                            For i As Integer = 1 To 6
                                c(Direction.NorthEast).Add(Me(i))
                            Next
                            c.Add(Direction.SouthEast, New List(Of PlaceInfo)(l))
                            For i As Integer = 7 To 12
                                c(Direction.SouthEast).Add(Me(i))
                            Next
                            c.Add(Direction.South, New List(Of PlaceInfo)(l))
                            For i As Integer = 13 To 18
                                c(Direction.South).Add(Me(i))
                            Next
                            c.Add(Direction.SouthWest, New List(Of PlaceInfo)(l))
                            For i As Integer = 19 To 24
                                c(Direction.SouthWest).Add(Me(i))
                            Next
                            c.Add(Direction.NorthWest, New List(Of PlaceInfo)(l))
                            For i As Integer = 25 To 30
                                c(Direction.NorthWest).Add(Me(i))
                            Next
                        End If
                    Case Else
                        Throw New Exception
                End Select
            ' Inside ring run 37-42. SouthEast means heading toward corner 42 (the same corner as
            ' 6) and NorthWest means heading toward corner 36.
            Case 37 To 41
                Select Case p.Direction
                    Case Direction.SouthEast
                        Dim l As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 42
                            l.Add(Me(i))
                        Next
                        ' Past corner 42 the piece may go on along run 43-48 or turn inward down
                        ' spoke 1. For example, index 40 and d 4 give 44 > 42. South is [40, 41,
                        ' 42, 43, 44, 45, 46, 47, 48] with 44 at entry 4, and SouthWest is [40,
                        ' 41, 42, 5, 4, 3, 2, 1, 0] with 4 at entry 4.
                        If p.Position.Index + d <= 42 Then
                            c.Add(Direction.SouthEast, New List(Of PlaceInfo)(l))
                        Else
                            c.Add(Direction.South, New List(Of PlaceInfo)(l))
                            For i As Integer = 43 To 48
                                c(Direction.South).Add(Me(i))
                            Next
                            c.Add(Direction.SouthWest, New List(Of PlaceInfo)(l))
                            ' The list runs 5 down to 1 and then to the hub. Place 6 is left out
                            ' because 42 already stands for that corner in the prefix.
                            For i As Integer = 5 To 1 Step -1
                                c(Direction.SouthWest).Add(Me(i))
                            Next
                            c(Direction.SouthWest).Add(Me(0))
                        End If
                    Case Direction.NorthWest
                        Dim l As New List(Of PlaceInfo)
                        ' Ring prefixes end at the corner with no hub added, unlike spoke
                        ' prefixes.
                        For i As Integer = p.Position.Index To 36 Step -1
                            l.Add(Me(i))
                        Next
                        ' Index minus d of at least 36 means the move stops at or before corner
                        ' 36.
                        If p.Position.Index - d >= 36 Then
                            c.Add(Direction.NorthWest, New List(Of PlaceInfo)(l))
                        Else
                            c.Add(Direction.SouthWest, New List(Of PlaceInfo)(l))
                            ' SouthWest follows run 67-72 backward starting from 71, because 72 is
                            ' the same corner as 36.
                            For i As Integer = 71 To 66 Step -1
                                c(Direction.SouthWest).Add(Me(i))
                            Next
                            c.Add(Direction.South, New List(Of PlaceInfo)(l))
                            ' Inward down spoke 6 from the corner: 35 to 31, and then the hub.
                            For i As Integer = 35 To 31 Step -1
                                c(Direction.South).Add(Me(i))
                            Next
                            c(Direction.South).Add(Me(0))
                        End If
                    Case Else
                        Throw New Exception
                End Select
            ' Inside ring run 43-48. North means heading toward corner 42 and South means heading
            ' toward corner 48.
            Case 43 To 47
                Select Case p.Direction
                    Case Direction.North
                        Dim l As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 42 Step -1
                            l.Add(Me(i))
                        Next
                        ' A move that stops at or before 42 keeps one North list. Past the corner,
                        ' NorthWest runs 41 down to 36 and SouthWest goes inward from 5 down to 1
                        ' and then to the hub.
                        If p.Position.Index - d >= 42 Then
                            c.Add(Direction.North, New List(Of PlaceInfo)(l))
                        Else
                            c.Add(Direction.NorthWest, New List(Of PlaceInfo)(l))
                            For i As Integer = 41 To 36 Step -1
                                c(Direction.NorthWest).Add(Me(i))
                            Next
                            c.Add(Direction.SouthWest, New List(Of PlaceInfo)(l))
                            For i As Integer = 5 To 1 Step -1
                                c(Direction.SouthWest).Add(Me(i))
                            Next
                            c(Direction.SouthWest).Add(Me(0))
                        End If
                    Case Direction.South
                        Dim l As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 48
                            l.Add(Me(i))
                        Next
                        ' Past corner 48, SouthWest goes on along 49-54 and NorthWest goes inward
                        ' down spoke 2, from 11 to 7 and then to the hub. For example, index 46
                        ' and d 3 give 49 > 48, and SouthWest is [46, 47, 48, 49, ...] with 49 at
                        ' entry 3.
                        If p.Position.Index + d <= 48 Then
                            c.Add(Direction.South, New List(Of PlaceInfo)(l))
                        Else
                            c.Add(Direction.SouthWest, New List(Of PlaceInfo)(l))
                            For i As Integer = 49 To 54
                                c(Direction.SouthWest).Add(Me(i))
                            Next
                            c.Add(Direction.NorthWest, New List(Of PlaceInfo)(l))
                            For i As Integer = 11 To 7 Step -1
                                c(Direction.NorthWest).Add(Me(i))
                            Next
                            c(Direction.NorthWest).Add(Me(0))
                        End If
                    Case Else
                        Throw New Exception
                End Select
            ' Inside ring run 49-54. SouthWest means heading toward corner 54 and NorthEast means
            ' heading back toward corner 48.
            Case 49 To 53
                Select Case p.Direction
                    Case Direction.SouthWest
                        Dim l As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 54
                            l.Add(Me(i))
                        Next
                        ' Past corner 54, NorthWest goes on along run 55-60 and North goes inward,
                        ' from 17 to 13 and then to the hub.
                        If p.Position.Index + d <= 54 Then
                            c.Add(Direction.SouthWest, New List(Of PlaceInfo)(l))
                        Else
                            c.Add(Direction.NorthWest, New List(Of PlaceInfo)(l))
                            For i As Integer = 55 To 60
                                c(Direction.NorthWest).Add(Me(i))
                            Next
                            c.Add(Direction.North, New List(Of PlaceInfo)(l))
                            For i As Integer = 17 To 13 Step -1
                                c(Direction.North).Add(Me(i))
                            Next
                            c(Direction.North).Add(Me(0))
                        End If
                    Case Direction.NorthEast
                        Dim l As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 48 Step -1
                            l.Add(Me(i))
                        Next
                        ' Going back past corner 48, North runs 47 down to 42 and NorthWest goes
                        ' inward down spoke 2.
                        If p.Position.Index - d >= 48 Then
                            c.Add(Direction.NorthEast, New List(Of PlaceInfo)(l))
                        Else
                            c.Add(Direction.North, New List(Of PlaceInfo)(l))
                            For i As Integer = 47 To 42 Step -1
                                c(Direction.North).Add(Me(i))
                            Next
                            c.Add(Direction.NorthWest, New List(Of PlaceInfo)(l))
                            For i As Integer = 11 To 7 Step -1
                                c(Direction.NorthWest).Add(Me(i))
                            Next
                            c(Direction.NorthWest).Add(Me(0))
                        End If
                    Case Else
                        Throw New Exception
                End Select
            ' Inside ring run 55-60. NorthWest means heading toward corner 60 and SouthEast means
            ' heading back toward corner 54.
            Case 55 To 59
                Select Case p.Direction
                    Case Direction.NorthWest
                        Dim l As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 60
                            l.Add(Me(i))
                        Next
                        ' Past corner 60, North goes on along run 61-66 and NorthEast goes inward,
                        ' from 23 to 19 and then to the hub.
                        If p.Position.Index + d <= 60 Then
                            c.Add(Direction.NorthWest, New List(Of PlaceInfo)(l))
                        Else
                            c.Add(Direction.North, New List(Of PlaceInfo)(l))
                            For i As Integer = 61 To 66
                                c(Direction.North).Add(Me(i))
                            Next
                            c.Add(Direction.NorthEast, New List(Of PlaceInfo)(l))
                            For i As Integer = 23 To 19 Step -1
                                c(Direction.NorthEast).Add(Me(i))
                            Next
                            c(Direction.NorthEast).Add(Me(0))
                        End If
                    Case Direction.SouthEast
                        Dim l As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 54 Step -1
                            l.Add(Me(i))
                        Next
                        ' Going back past corner 54, NorthEast runs 53 down to 48 and North goes
                        ' inward down spoke 3.
                        If p.Position.Index - d >= 54 Then
                            c.Add(Direction.SouthEast, New List(Of PlaceInfo)(l))
                        Else
                            c.Add(Direction.NorthEast, New List(Of PlaceInfo)(l))
                            For i As Integer = 53 To 48 Step -1
                                c(Direction.NorthEast).Add(Me(i))
                            Next
                            c.Add(Direction.North, New List(Of PlaceInfo)(l))
                            For i As Integer = 17 To 13 Step -1
                                c(Direction.North).Add(Me(i))
                            Next
                            c(Direction.North).Add(Me(0))
                        End If
                    Case Else
                        Throw New Exception
                End Select
            ' Inside ring run 61-66. North means heading toward corner 66 and South means heading
            ' back toward corner 60.
            Case 61 To 65
                Select Case p.Direction
                    Case Direction.North
                        Dim l As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 66
                            l.Add(Me(i))
                        Next
                        ' Past corner 66, NorthEast goes on along run 67-72 and SouthEast goes
                        ' inward, from 29 to 25 and then to the hub.
                        If p.Position.Index + d <= 66 Then
                            c.Add(Direction.North, New List(Of PlaceInfo)(l))
                        Else
                            c.Add(Direction.NorthEast, New List(Of PlaceInfo)(l))
                            For i As Integer = 67 To 72
                                c(Direction.NorthEast).Add(Me(i))
                            Next
                            c.Add(Direction.SouthEast, New List(Of PlaceInfo)(l))
                            For i As Integer = 29 To 25 Step -1
                                c(Direction.SouthEast).Add(Me(i))
                            Next
                            c(Direction.SouthEast).Add(Me(0))
                        End If
                    Case Direction.South
                        Dim l As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 60 Step -1
                            l.Add(Me(i))
                        Next
                        ' Going back past corner 60, SouthEast runs 59 down to 54 and NorthEast
                        ' goes inward down spoke 4.
                        If p.Position.Index - d >= 60 Then
                            c.Add(Direction.South, New List(Of PlaceInfo)(l))
                        Else
                            c.Add(Direction.SouthEast, New List(Of PlaceInfo)(l))
                            For i As Integer = 59 To 54 Step -1
                                c(Direction.SouthEast).Add(Me(i))
                            Next
                            c.Add(Direction.NorthEast, New List(Of PlaceInfo)(l))
                            For i As Integer = 23 To 19 Step -1
                                c(Direction.NorthEast).Add(Me(i))
                            Next
                            c(Direction.NorthEast).Add(Me(0))
                        End If
                    Case Else
                        Throw New Exception
                End Select
            ' Inside ring run 67-72. NorthEast means heading toward corner 72 and SouthWest means
            ' heading back toward corner 66.
            Case 67 To 71
                Select Case p.Direction
                    Case Direction.NorthEast
                        Dim l As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 72
                            l.Add(Me(i))
                        Next
                        ' Past corner 72, SouthEast goes on along run 37-42 and South goes inward
                        ' down spoke 6. As at corner 36/72, the next run is numbered from 37.
                        If p.Position.Index + d <= 72 Then
                            c.Add(Direction.NorthEast, New List(Of PlaceInfo)(l))
                        Else
                            c.Add(Direction.SouthEast, New List(Of PlaceInfo)(l))
                            For i As Integer = 37 To 42
                                c(Direction.SouthEast).Add(Me(i))
                            Next
                            c.Add(Direction.South, New List(Of PlaceInfo)(l))
                            ' The list runs 35 down to 31 and then to the hub; 36 is skipped
                            ' because 72 is that corner.
                            For i As Integer = 35 To 31 Step -1
                                c(Direction.South).Add(Me(i))
                            Next
                            c(Direction.South).Add(Me(0))
                        End If
                    Case Direction.SouthWest
                        Dim l As New List(Of PlaceInfo)
                        For i As Integer = p.Position.Index To 66 Step -1
                            l.Add(Me(i))
                        Next
                        ' Going back past corner 66, South runs 65 down to 60 and SouthEast goes
                        ' inward down spoke 5.
                        If p.Position.Index - d >= 66 Then
                            c.Add(Direction.SouthWest, New List(Of PlaceInfo)(l))
                        Else
                            c.Add(Direction.South, New List(Of PlaceInfo)(l))
                            For i As Integer = 65 To 60 Step -1
                                c(Direction.South).Add(Me(i))
                            Next
                            c.Add(Direction.SouthEast, New List(Of PlaceInfo)(l))
                            For i As Integer = 29 To 25 Step -1
                                c(Direction.SouthEast).Add(Me(i))
                            Next
                            c(Direction.SouthEast).Add(Me(0))
                        End If
                    Case Else
                        Throw New Exception
                End Select
            ' Every index from 0 to 72 is matched above, so only an index outside the table
            ' reaches this throw.
            Case Else
                Throw New Exception
        End Select
        ' The number of keys depends on the case. The hub gives six and a corner gives two. A move
        ' that stops at or before the next turning point gives one, passing a corner gives two,
        ' and passing the hub gives five. Lists are not cut at d; where entry d exists, it is the
        ' place d steps away.
        Return c
    End Function
End Class
