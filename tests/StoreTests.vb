''' <summary>
''' Checks store ownership and money flow on Stage1. Computer players decide without dialogs, and
''' one person sells through DlgSell. Landing runs the store: a computer buys it when unowned and
''' affordable, a rival pays the fee, a rich player takes it over, and an owner invests. Bought,
''' Increased and Sold are called directly to set up states, and setting Money below zero triggers
''' selling. Answerer instances close the message boxes that would otherwise block.
''' </summary>
Public Class StoreTests

    <Fact>
    Public Sub AComputerPlayerBuysAnUnownedStoreOnlyWhenItCanPay()
        Dim stage As StageInfo = NewStage(1)
        Dim s As StoreInfo = Store(stage, 1)
        ' One short of the price, so the store is left unowned and Label2 still shows the price.
        Dim poor As ComPlayerInfo = Com(1, stage, s.Price - 1)
        Land(poor, s)
        Assert.Null(s.Owner)
        Assert.Equal(s.Price.ToString, s.Label2.Text)

        Dim buyer As ComPlayerInfo = Com(2, stage, 5000)
        Dim price As Integer = s.Price
        Land(buyer, s)
        Assert.Same(buyer, s.Owner)
        Assert.Equal(5000 - price, buyer.Money)
        Assert.Equal(1, s.Area.NStores(buyer))
        ' Once the store is owned, Label2 shows the fee instead of the price.
        Assert.Equal(s.Fee.ToString, s.Label2.Text)
    End Sub

    <Fact>
    Public Sub ARivalPaysTheFeeAndATakeoverPaysTheOldOwnerThePrice()
        Dim stage As StageInfo = NewStage(1)
        Dim s As StoreInfo = Store(stage, 1)
        Dim owner As ComPlayerInfo = Com(1, stage, 5000)
        s.Bought(owner)
        ' The store is raised one level before the fee is read, and the assertion below needs a
        ' positive fee so the transfer shows.
        s.Increased()
        Dim fee As Integer = s.Fee
        Assert.True(fee > 0)
        Using New Answerer()
            ' The rival holds exactly the fee, so it ends at 0.
            Dim rival As ComPlayerInfo = Com(2, stage, fee)
            Dim ownerMoney As Integer = owner.Money
            Land(rival, s)
            Assert.Equal(0, rival.Money)
            Assert.Equal(ownerMoney + fee, owner.Money)
            Assert.Same(owner, s.Owner)

            Dim raider As ComPlayerInfo = Com(3, stage, 100000)
            ownerMoney = owner.Money
            Land(raider, s)
            Assert.Same(raider, s.Owner)
            ' The raider pays the fee and then twice the price, and the owner receives the fee
            ' plus one price; with a fee of 100 and a price of 500, the raider ends at 98900 and
            ' the owner gains 600.
            Assert.Equal(100000 - fee - 2 * s.Price, raider.Money)
            Assert.Equal(ownerMoney + fee + s.Price, owner.Money)
            Assert.Empty(owner.Stores)
        End Using
    End Sub

    <Fact>
    Public Sub FeeAndMaxLevelGrowWithTheStoresHeldInTheArea()
        Dim stage As StageInfo = NewStage(1)
        Dim owner As ComPlayerInfo = Com(1, stage, 5000)
        Dim s1 As StoreInfo = Store(stage, 1)
        s1.Bought(owner)
        s1.Increased()
        Dim fee As Integer = s1.Fee
        ' With one store held in the area, MaxLevel is 1; a second store in the same area raises
        ' it to 2 and raises the fee, which Label2 follows.
        Assert.Equal(1, s1.MaxLevel)
        Store(stage, 2).Bought(owner)
        Assert.Equal(2, s1.MaxLevel)
        Assert.True(s1.Fee > fee)
        Assert.Equal(s1.Fee.ToString, s1.Label2.Text)
        ' Store 7 comes after check point ① at place 6 and lies in another area, so MaxLevel stays
        ' at 2.
        Store(stage, 7).Bought(owner)
        Assert.Equal(2, s1.MaxLevel)
    End Sub

    <Fact>
    Public Sub SoldPaysTheSellPriceBackAndFreesTheStore()
        Dim stage As StageInfo = NewStage(1)
        Dim owner As ComPlayerInfo = Com(1, stage, 5000)
        Dim s As StoreInfo = Store(stage, 1)
        s.Bought(owner)
        Dim money As Integer = owner.Money
        s.Sold()
        Assert.Null(s.Owner)
        Assert.Equal(money + s.SellPrice, owner.Money)
        Assert.Equal(0, s.Area.NStores(owner))
        Assert.Empty(owner.Stores)
    End Sub

    ''' <summary> The store in the area where it holds fewest goes first, and only until money is back. </summary>
    <Fact>
    Public Sub MoneyBelowZeroMakesAComputerPlayerSellFromItsThinnestArea()
        Dim stage As StageInfo = NewStage(1)
        Dim p As ComPlayerInfo = Com(1, stage, 5000)
        ' Stores 1 and 2 share an area, and 7 is alone in its area, making that area the thinnest.
        For Each i As Integer In {1, 2, 7}
            Store(stage, i).Bought(p)
        Next
        Using New Answerer()
            ' Selling store 7 lifts the money to SellPrice - 1, which is no longer below zero, so
            ' the other two stores are kept.
            p.Money = -1
        End Using
        Assert.Null(Store(stage, 7).Owner)
        Assert.Equal(2, p.Stores.Count)
        Assert.Equal(Store(stage, 7).SellPrice - 1, p.Money)
    End Sub

    <Fact>
    Public Sub MoneyBelowZeroMakesThePersonSellTheStoreChosenInDlgSell()
        Dim stage As StageInfo = NewStage(1)
        Dim p As ManPlayerInfo = Man(1, stage, 5000)
        Store(stage, 1).Bought(p)
        Store(stage, 2).Bought(p)
        ' ChooseFirst picks the first row of DlgSell, which the assertions show to be store 1.
        Using New Answerer(AddressOf Answerer.ChooseFirst)
            p.Money = -1
        End Using
        Assert.Null(Store(stage, 1).Owner)
        Assert.Same(p, Store(stage, 2).Owner)
        Assert.Equal(Store(stage, 1).SellPrice - 1, p.Money)
    End Sub

    ''' <summary> Landing on its own store, a computer player raises the whole area one level. </summary>
    <Fact>
    Public Sub AComputerPlayerInvestsInItsAreaOnLandingOnItsOwnStore()
        Dim stage As StageInfo = NewStage(1)
        Dim p As ComPlayerInfo = Com(1, stage, 5000)
        Dim stores As StoreInfo() = {Store(stage, 1), Store(stage, 2), Store(stage, 3)}
        For Each s As StoreInfo In stores
            s.Bought(p)
        Next
        Dim money As Integer = p.Money
        Using New Answerer()
            ' Landing on its own store makes the computer raise all three stores one level, paying
            ' each store's increase cost once.
            Land(p, stores(0))
        End Using
        Assert.All(stores, Sub(s) Assert.Equal(1, s.Level))
        Assert.Equal(money - stores.Sum(Function(s) s.IncreaseCost), p.Money)
    End Sub

End Class
