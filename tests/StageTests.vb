''' <summary>
''' Checks how stages 1 to 7 are built and which routes they offer; each stage is loaded by type
''' name through NewStage. The first test reads MapData rows: a third column of 0 is the start, a
''' negative value is a check point numbered by its absolute value, and a positive value is a store.
''' Stores grouped by Area must give areas 1 to NAreas with five stores each, indexed in map order.
''' A small custom stage checks that a store on the last row completes the last area. The last test
''' walks breadth-first over every place and heading reachable from the start.
''' </summary>
Public Class StageTests

    Public Shared ReadOnly Property Stages As TheoryData(Of Integer)
        Get
            ' Each number must match a type named BoardGame.StageN.
            Return New TheoryData(Of Integer) From {1, 2, 3, 4, 5, 6, 7}
        End Get
    End Property

    <Theory, MemberData(NameOf(Stages))>
    Public Sub EachStageBuildsItsPlacesAndFiveStoresInEveryArea(n As Integer)
        Dim stage As StageInfo = NewStage(n)
        Dim map As Integer(,) = stage.MapData
        For i As Integer = 0 To map.GetLength(0) - 1
            ' Row i of the map describes place i, so stage(i) is compared with that row's kind.
            If map(i, 2) = 0 Then
                Assert.IsType(Of StartingPointInfo)(stage(i))
            ElseIf map(i, 2) < 0 Then
                Assert.Equal(-map(i, 2), CType(stage(i), CheckPointInfo).CheckPoint)
            Else
                Assert.IsType(Of StoreInfo)(stage(i))
            End If
        Next
        ' GroupBy keeps the stores in their source order within each group, so area(k - 1) is the
        ' k-th store in map order, which is matched against AreaInfo's 1-based indexer.
        Dim areas = stage.Places.OfType(Of StoreInfo)().GroupBy(Function(s) s.Area).ToList()
        ' The sorted indexes must be exactly 1 to NAreas, with no gaps or repeats.
        Assert.Equal(Enumerable.Range(1, stage.NAreas), areas.Select(Function(g) g.Key.Index).OrderBy(Function(a) a))
        For Each area In areas
            Assert.Equal(5, area.Count())
            For k As Integer = 1 To 5
                Assert.Same(area(k - 1), area.Key(k))
            Next
        Next
    End Sub

    ''' <summary> Seven rows, as one area: the start, ① and five stores, the last on row 6. </summary>
    Private Class OneAreaStage : Inherits StageInfo
        Public Overrides ReadOnly Property Index As Integer
            Get
                Return 8
            End Get
        End Property

        Public Overrides ReadOnly Property MapData As Integer(,)
            Get
                ' Row 0 is the start, row 1 is check point ① (-1), and rows 2 to 6 are five
                ' stores, just enough to fill one area.
                Return {{0, 0, 0}, {1, 0, -1}, {2, 0, 10}, {3, 0, 10}, {4, 0, 10}, {5, 0, 10}, {6, 0, 10}}
            End Get
        End Property

        Public Overrides Function Nomination(p As PlayerInfo, d As Integer) As Dictionary(Of Direction, IList(Of PlaceInfo))
            ' No move is made on this stage, so no routes are needed.
            Return Nothing
        End Function
    End Class

    <Fact>
    Public Sub AStoreOnTheLastRowOfAMapJoinsTheLastArea()
        Dim stage As New OneAreaStage()
        ' Rows 2 to 6 form the single area, with row 2 as its first store and row 6 as its fifth.
        Assert.Equal(1, stage.NAreas)
        Dim area As AreaInfo = Store(stage, 6).Area
        Assert.Equal(1, area.Index)
        Assert.Same(Store(stage, 2), area(1))
        Assert.Same(Store(stage, 6), area(5))
    End Sub

    ''' <summary>
    ''' From the start, every place and heading a move can end on offers, for every roll, routes
    ''' that start on that place and reach at least dice places on.
    ''' </summary>
    <Theory, MemberData(NameOf(Stages))>
    Public Sub EveryReachablePlaceAndHeadingOffersRoutesLongEnoughForTheRoll(n As Integer)
        Dim stage As StageInfo = NewStage(n)
        Dim p As ComPlayerInfo = Com(1, stage, 0)
        ' Keys of the form "index heading" make Add fail on a repeat, so each state is expanded
        ' once and the loop ends.
        Dim seen As New HashSet(Of String)
        Dim todo As New Queue(Of KeyValuePair(Of PlaceInfo, Direction))
        todo.Enqueue(New KeyValuePair(Of PlaceInfo, Direction)(stage(0), Direction.None))
        While todo.Count > 0
            Dim state = todo.Dequeue()
            If Not seen.Add(state.Key.Index & " " & state.Value) Then Continue While
            For dice As Integer = 1 To MAX_DICE
                p.Position = state.Key
                p.Direction = state.Value
                Dim routes = stage.Nomination(p, dice)
                Assert.NotEmpty(routes)
                For Each route In routes
                    ' route.Value(0) is the current place, so a roll of 3 needs at least four
                    ' places for route.Value(3) to be the landing.
                    Assert.True(route.Value.Count > dice, $"stage {n}, place {state.Key.Index}, {state.Value}, dice {dice}")
                    Assert.Same(state.Key, route.Value(0))
                    Dim landing As PlaceInfo = route.Value(dice)
                    ' A landing on the start resets the heading to None, matching what a move onto
                    ' the start does; any other landing keeps the route's heading.
                    todo.Enqueue(New KeyValuePair(Of PlaceInfo, Direction)(landing, If(TypeOf landing Is StartingPointInfo, Direction.None, route.Key)))
                Next
            Next
        End While
    End Sub

End Class
