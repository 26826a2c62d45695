''' <summary>
''' Checks movement on Stage1: passing a check point marks it on the player, the place landed on
''' runs, the start pays out only when every check point is held, and names use circled numbers.
''' Movement is called directly with computer players, so no route dialog is involved.
''' </summary>
Public Class MovementTests

    ''' <summary> From 4 heading south-east, a 3 passes ① at 6 and lands on the store at 7. </summary>
    <Fact>
    Public Sub AMoveMarksTheCheckPointItPassesAndRunsThePlaceItLandsOn()
        Dim stage As StageInfo = NewStage(1)
        Dim p As ComPlayerInfo = Com(1, stage, 5000)
        p.Position = stage(4)
        p.Direction = Direction.SouthEast
        ' Moving 3 from place 4 goes through 5 and 6 to 7. Passing place 6 (①) sets only p(1), and
        ' the computer buys store 7 because 5000 covers its price.
        stage.Movement(p, 3)
        Assert.Same(stage(7), p.Position)
        Assert.Equal(Direction.South, p.Direction)
        Assert.True(p(1))
        Assert.False(p(2))
        Assert.Same(p, Store(stage, 7).Owner)
    End Sub

    ''' <summary> From 34 a 2 lands on the start at 36. </summary>
    <Fact>
    Public Sub TheStartPaysTheSalaryOnlyWhenEveryCheckPointIsHeld()
        Dim stage As StageInfo = NewStage(1)
        Dim held As ComPlayerInfo = Com(1, stage, 1000)
        Dim missing As ComPlayerInfo = Com(2, stage, 1000)
        For i As Integer = 1 To stage.NCheckPoints
            held(i) = True
            ' missing holds every check point except 1.
            missing(i) = i > 1
        Next
        Dim salary As Integer = stage.Salary(held)
        ' An Answerer with no answer closes every modal form; the single title shows that only one
        ' of the two landings opened a message box.
        Using answers As New Answerer()
            For Each p As PlayerInfo In {held, missing}
                p.Position = stage(34)
                p.Direction = Direction.NorthEast
                stage.Movement(p, 2)
                Assert.Same(stage(36), p.Position)
                Assert.Equal(Direction.None, p.Direction)
            Next
            Assert.Single(answers.Titles)
        End Using
        ' Only the player holding every point gains the salary computed beforehand, rises to level
        ' 1 and has all its points cleared.
        Assert.Equal(1000 + salary, held.Money)
        Assert.Equal(1, held.Level)
        Assert.All(Enumerable.Range(1, stage.NCheckPoints), Sub(i) Assert.False(held(i)))
        ' Without check point 1, nothing changes and the points held are kept.
        Assert.Equal(1000, missing.Money)
        Assert.Equal(0, missing.Level)
        Assert.True(missing(2))
    End Sub

    <Fact>
    Public Sub ComputerPlayersAndCheckPointsAreNamedWithCircledNumbers()
        Dim stage As StageInfo = NewStage(1)
        Assert.Equal("③", Com(3, stage, 0).Name)
        Assert.Equal("①", stage(6).Name)
        Assert.Equal("⑤", stage(30).Name)
        Dim p As ComPlayerInfo = Com(1, stage, 0)
        p(2) = True
        ' Each of the five check points takes one full-width slot, filled with its circled number
        ' only when held.
        Assert.Equal("　②　　　", p.LabelCheckPoint.Text)
    End Sub

End Class
