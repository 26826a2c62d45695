' A store place, tied to one area, whose value sets its price, upgrade cost, sale price and fee.
' It is bought, upgraded, charged for and sold through Execute, Bought, Increased and Sold. Each
' change of Owner updates both players' store lists and asset labels. Because a fee depends on how
' many stores of the area the owner holds, changing Owner also refreshes the fee labels of the
' area's other stores.
Partial Public Class StoreInfo
    Inherits PlaceInfo

    Private _area As AreaInfo
    Private _value As Integer
    Private _level As Integer
    Private _owner As PlayerInfo

    Public Sub New(ByVal id As Integer, ByVal x As Integer, ByVal y As Integer, ByVal value As Integer, ByVal area As AreaInfo)
        MyBase.New(id, id.ToString, x, y)
        _value = value
        _area = area
        ' The area keeps this store, which Owner and MaxLevel later read back through _area.
        _area.Add(Me)
        Label1.ForeColor = My.Forms.BoardGame.ForeColors(area.Index)
        Label2.BackColor = My.Forms.BoardGame.BackColors(area.Index)
        Label2.Text = Price.ToString
    End Sub

    ReadOnly Property Area() As AreaInfo
        Get
            Return _area
        End Get
    End Property
    
    ReadOnly Property Level() As Integer
        Get
            Return _level
        End Get
    End Property

    Public Property Owner() As PlayerInfo
        Get
            Return _owner
        End Get
        Set(ByVal value As PlayerInfo)
            ' The old owner is kept so that the store can be taken off it and its area fee labels
            ' can be refreshed.
            Dim oldOwner As PlayerInfo = _owner
            _owner = value
            If Not IsNothing(oldOwner) Then
                oldOwner.RemoveStore(Me)
                oldOwner.LabelAssets.Text = oldOwner.TotalAssets.ToString
            End If
            If Not IsNothing(value) Then
                Label1.BackColor = My.Forms.BoardGame.PlayerBackColors(value.Index)
                value.AddStore(Me)
                value.LabelAssets.Text = value.TotalAssets.ToString
            Else
                Label1.BackColor = My.Forms.BoardGame.PlayerBackColors(0)
                ' An unowned store shows its price, while an owned one shows a fee.
                Label2.Text = Price.ToString
            End If

            ' Area store indices 1 to 5 are scanned, and only stores of the old or new owner
            ' change their fee label, since NStores for those two players has just changed.
            For i As Integer = 1 To 5
                Dim store As StoreInfo = _area(i)
                If Not IsNothing(store.Owner) Then
                    If Not IsNothing(oldOwner) Then
                        If store.Owner.Index.Equals(oldOwner.Index) Then
                            store.Label2.Text = store.Fee.ToString
                        End If
                    End If
                    If Not IsNothing(value) Then
                        If store.Owner.Index.Equals(value.Index) Then
                            store.Label2.Text = store.Fee.ToString
                        End If
                    End If
                End If
            Next

        End Set
    End Property

    ReadOnly Property MaxLevel() As Integer
        Get
            If IsNothing(Owner) Then
                Return 0
            Else
                ' For example, an owner at level 2 holding 3 stores in this area can raise the
                ' store to level 5.
                Return Owner.Level + _area.NStores(Owner)
            End If
        End Get
    End Property


    ReadOnly Property Price() As Integer
        Get
            ' For example, with _value 30 and level 0, Price is 320 * 1 = 320.
            Return IncreaseCost * (_level + 1)
        End Get
    End Property


    ReadOnly Property Fee() As Integer
        Get
            If IsNothing(Owner) Then
                Return 4 * _value * _level
            Else
                ' Owning more stores in the area shrinks the divisor. For example, _value 30,
                ' level 2 and 3 stores give Floor(20 * 30 * 2 / 3) = 400.
                Return CInt(Math.Floor(20.0 * _value * _level / (6 - _area.NStores(Owner))))
            End If
        End Get
    End Property


    ''' <summary>
    ''' For example, with _value = 30 the cost is 320, the price at level 2 is 960, and
    ''' SellPrice is 480, always half of Price.
    ''' </summary>
    ReadOnly Property IncreaseCost() As Integer
        Get
            Return 10 * (_value + 2)
        End Get
    End Property


    ReadOnly Property SellPrice() As Integer
        Get
            Return 5 * (_value + 2) * (_level + 1)
        End Get
    End Property


    Public Overrides Sub Execute(ByVal p As PlayerInfo)
        If IsNothing(Owner) Then
            If p.Money >= Price Then
                p.Buy(Me)
            End If
        Else
            If p.Index.Equals(Owner.Index) Then
                ' The owner upgrades only when below MaxLevel and able to pay one IncreaseCost.
                If Level < MaxLevel And p.Money >= IncreaseCost Then
                    p.Increase(Me)
                End If
            Else
                MsgBox(p.Name & "さんは" & Owner.Name & "さんに" & Fee & "支払う。", , Name)
                p.Money -= Fee
                Owner.Money += Fee
                ' After paying the fee, a visitor can take over the store only when holding at
                ' least twice the Price.
                If p.Money >= 2 * Price Then
                    p.Buy(Me)
                End If
            End If
        End If
    End Sub


    Public Sub Bought(ByVal p As PlayerInfo)
        If IsNothing(Owner) Then
            ' Money moves before Owner is reassigned, so that in the else branch Owner is still
            ' the previous owner, who receives one Price.
            p.Money -= Price
        Else
            p.Money -= 2 * Price
            Owner.Money += Price
        End If
        Owner = p
    End Sub


    Public Sub Increased(Optional ByVal i As Integer = 1)
        ' The cost is IncreaseCost * i, whatever the current level. The labels are refreshed after
        ' _level changes.
        Owner.Money -= IncreaseCost * i
        _level += i
        Owner.LabelAssets.Text = Owner.TotalAssets.ToString
        Label2.Text = Fee.ToString
    End Sub

    Public Sub Sold()
        Dim p As PlayerInfo = Owner
        Owner = Nothing
        ' SellPrice uses the current _level, which Sold leaves unchanged.
        p.Money += SellPrice
    End Sub
End Class
