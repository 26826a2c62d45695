''' <summary>
''' Tests the two investment dialogs. DlgIncrease's filter is read through NValidStores without
''' showing the form, and a landing is then driven by an Answerer that picks the first row. The
''' theory clicks each DlgIncreaseArea button by its name and checks the levels and the money
''' charged. The last test builds DlgIncreaseArea without showing it and reads which buttons its
''' constructor enabled.
''' </summary>
Public Class DialogTests

    ''' <summary> The person holds 1 and 2 in area 1 (max level 2), with 2 already at its max. </summary>
    <Fact>
    Public Sub DlgIncreaseListsTheStoresThePersonCanRaiseAndOKRaisesTheChosenOne()
        Dim stage As StageInfo = NewStage(1)
        Dim p As ManPlayerInfo = Man(1, stage, 5000)
        Dim s1 As StoreInfo = Store(stage, 1)
        Dim s2 As StoreInfo = Store(stage, 2)
        s1.Bought(p)
        s2.Bought(p)
        ' Two levels put s2 at the max level of 2, so IsValid drops it by Level < MaxLevel and
        ' only s1 is listed.
        s2.Increased(2)
        Using f As New DlgIncrease(p)
            Assert.Equal(1, f.NValidStores)
        End Using
        ' One short of s1's cost fails IncreaseCost <= Money, so nothing is left to list.
        p.Money = s1.IncreaseCost - 1
        Using f As New DlgIncrease(p)
            Assert.Equal(0, f.NValidStores)
        End Using

        p.Money = 5000
        ' The test expects landing on place 6 to show DlgIncrease; ChooseFirst selects its first
        ' row, which is s1 because s1 is the only valid store.
        Using New Answerer(AddressOf Answerer.ChooseFirst)
            Land(p, stage(6))
        End Using
        Assert.Equal(1, s1.Level)
        Assert.Equal(5000 - s1.IncreaseCost, p.Money)
    End Sub

    ''' <summary>
    ''' The person holds 1, 2 and 3 in area 1 (max level 3), with 3 already at its max, and lands on 1.
    ''' </summary>
    <Theory>
    <InlineData("Area_Button", 1, 1)>
    <InlineData("Full_Button", 3, 0)>
    <InlineData("One_Button", 1, 0)>
    <InlineData("Cancel_Button", 0, 0)>
    Public Sub EachDlgIncreaseAreaChoiceRaisesItsStoresAndChargesTheirCost(choice As String, level1 As Integer, level2 As Integer)
        Dim stage As StageInfo = NewStage(1)
        Dim p As ManPlayerInfo = Man(1, stage, 5000)
        Dim stores As StoreInfo() = {Store(stage, 1), Store(stage, 2), Store(stage, 3)}
        For Each s As StoreInfo In stores
            s.Bought(p)
        Next
        ' With store 3 at its max, the dialog's area list (Level < MaxLevel) holds only stores 1
        ' and 2, so Area_Button raises just those two.
        stores(2).Increased(3)
        Dim money As Integer = p.Money
        ' PerformClick runs the button's handler, which sets DialogResult and closes the form, so
        ' the Answerer only has to return True.
        Using New Answerer(Function(f)
                               Answerer.Find(Of Button)(f, choice).PerformClick()
                               Return True
                           End Function)
            Land(p, stores(0))
        End Using
        Assert.Equal(level1, stores(0).Level)
        Assert.Equal(level2, stores(1).Level)
        Assert.Equal(3, stores(2).Level)
        ' For example, Full_Button charges three times store 1's cost, Area_Button charges one
        ' cost each for stores 1 and 2, and Cancel_Button charges nothing.
        Assert.Equal(money - level1 * stores(0).IncreaseCost - level2 * stores(1).IncreaseCost, p.Money)
    End Sub

    <Fact>
    Public Sub ADlgIncreaseAreaChoiceIsEnabledOnlyWhenTheMoneyCoversIt()
        Dim stage As StageInfo = NewStage(1)
        Dim p As ManPlayerInfo = Man(1, stage, 5000)
        Dim s1 As StoreInfo = Store(stage, 1)
        s1.Bought(p)
        Store(stage, 2).Bought(p)
        ' Money equal to one increase covers One_Button only. Area_Button needs both stores'
        ' costs, and Full_Button needs the cost times MaxLevel, which is 2 once two stores in the
        ' area are held.
        p.Money = s1.IncreaseCost
        Using f As New DlgIncreaseArea(p, s1)
            Assert.False(Answerer.Find(Of Button)(f, "Area_Button").Enabled)
            Assert.False(Answerer.Find(Of Button)(f, "Full_Button").Enabled)
            Assert.True(Answerer.Find(Of Button)(f, "One_Button").Enabled)
        End Using
    End Sub

End Class
