''' <summary>
''' Computer opponent that scores each candidate path to choose a direction and decides buys and
''' takeovers by price and by stores already held in the area. It also picks stores to raise and
''' chooses what to sell while cash is negative. The single-square Estimate feeds the path Estimate,
''' which Movement compares across directions. Its name is the circled digit of its id, so id 2 is
''' ②.
''' </summary>
Public Class ComPlayerInfo
    Inherits PlayerInfo

    Public Sub New(ByVal id As Integer, ByVal ncp As Integer)
        MyBase.New(id, ChrW(AscW("①") + id - 1), ncp)
    End Sub

    ''' <summary>
    ''' Returns the key with the highest path score; strict &gt; keeps the first key on ties, and an
    ''' empty dictionary yields None.
    ''' </summary>
    Public Overrides Function Movement(ByVal nomination As System.Collections.Generic.Dictionary(Of BoardGame.Direction, System.Collections.Generic.IList(Of PlaceInfo)), ByVal dice As Integer, ByVal salary As Integer) As BoardGame.Direction
        Dim dir As BoardGame.Direction = BoardGame.Direction.None
        Dim value As Double = Double.NegativeInfinity
        For Each key As BoardGame.Direction In nomination.Keys
            Dim v As Double = Estimate(nomination(key), dice, salary)
            If v > value Then
                dir = key
                value = v
            End If
        Next
        Return dir
    End Function

    ''' <summary>
    ''' Start pays salary only once checkpoints 1..NCheckPoint are all recorded, and a checkpoint
    ''' pays only if not yet recorded. An affordable unowned store scores price×5/(5 − own stores in
    ''' its area), e.g. 100 with 2 held gives ≈166.7. The player's own store scores 0, and another
    ''' player's store scores minus its fee.
    ''' </summary>
    Public Overloads Overrides Function Estimate(ByVal p As PlaceInfo, ByVal salary As Integer) As Double
        If TypeOf p Is StartingPointInfo Then
            For i As Integer = 1 To Me.NCheckPoint
                If Not CheckPoint(i) Then Return 0
            Next
            Return salary
        ElseIf TypeOf p Is CheckPointInfo Then
            With CType(p, CheckPointInfo)
                If CheckPoint(.CheckPoint) Then Return 0 Else Return salary
            End With
        ElseIf TypeOf p Is StoreInfo Then
            With CType(p, StoreInfo)
                If IsNothing(.Owner) Then
                    If .Price > Me.Money Then Return 0
                    Return .Price * 5 / (5 - .Area.NStores(Me))

                ElseIf .Owner.Index.Equals(Me.Index) Then
                    Return 0
                Else
                    Return -.Fee
                End If
            End With
        Else
            Throw New Exception
        End If
    End Function
    ''' <summary>
    ''' p(0) is skipped. Stores passed before landing (1 to dice−1) subtract their score weighted by
    ''' Probability(i), while start and checkpoints always add in full. From the landing square on,
    ''' stores are weighted by Probability(i − dice): with dice = 3, p(3) counts fully, p(4) counts
    ''' 1/6 and p(5) counts 7/36.
    ''' </summary>
    Public Overloads Overrides Function Estimate(ByVal p As System.Collections.Generic.IList(Of PlaceInfo), ByVal dice As Integer, ByVal salary As Integer) As Double
        Dim v As Double = 0
        For i As Integer = 1 To dice - 1
            If TypeOf (p(i)) Is StoreInfo Then
                v -= BoardGame.Probability(i) * Me.Estimate(p(i), salary)
            Else
                v += Me.Estimate(p(i), salary)
            End If
        Next
        For i As Integer = dice To p.Count - 1
            If TypeOf (p(i)) Is StoreInfo Then
                v += BoardGame.Probability(i - dice) * Me.Estimate(p(i), salary)
            Else
                v += Me.Estimate(p(i), salary)
            End If
        Next
        Return v
    End Function

    ''' <summary>
    ''' Another player's store is taken over only when cash reaches 4×price×(5 − own stores in its
    ''' area); price 100 with one held needs 1600. The player's own stores are left alone.
    ''' </summary>
    Public Overrides Sub Buy(ByVal s As StoreInfo)
        If IsNothing(s.Owner) Then
            If s.Price <= Me.Money Then
                s.Bought(Me)
            End If
        Else
            If s.Owner.Index.Equals(Me.Index) Then Exit Sub
            If 4 * s.Price * (5 - s.Area.NStores(Me)) > Me.Money Then Exit Sub
            MsgBox(Me.Name & "さんは" & s.Name & "を乗っ取った！", vbOKOnly, String.Empty)
            s.Bought(Me)
        End If
    End Sub

    ''' <summary>
    ''' Raises at most one store by one level, spending only cash above expense. It keeps the best
    ''' fee-to-price ratio, compared by cross-multiplying, and the earlier store stays on ties.
    ''' </summary>
    Public Overloads Overrides Sub Increase(Optional ByVal expense As Integer = 0)
        Dim s As StoreInfo = Nothing
        For Each ss As StoreInfo In Stores
            ' ディールそれぞれの増資状況
            If ss.Level < ss.MaxLevel And ss.IncreaseCost <= Me.Money - expense Then
                If IsNothing(s) Then
                    s = ss
                ElseIf ss.Fee * s.Price > s.Fee * ss.Price Then
                    s = ss
                End If
            End If
        Next
        If Not IsNothing(s) Then
            MsgBox(Name & "さんは" & s.Name & "に増資した", vbOKOnly, String.Empty)
            s.Increased()
        End If
    End Sub
    ''' <summary>
    ''' With two or more other unfinished stores and enough cash for one level on all of them, each
    ''' unfinished store rises one level. Otherwise s goes straight to MaxLevel if two or more
    ''' levels remain and are affordable (level 1 of 3 at cost 50 needs 100), or else rises one
    ''' level.
    ''' </summary>
    Public Overloads Overrides Sub Increase(ByVal s As StoreInfo)
        With s.Area.GetStores(Me)
            Dim others As Integer = 0
            Dim cost As Integer = 0
            For Each store As StoreInfo In .AsEnumerable
                If store.Level < store.MaxLevel Then
                    cost += store.IncreaseCost
                    ' others counts unfinished stores other than s, while cost covers all
                    ' unfinished ones including s.
                    If Not store.Index.Equals(s.Index) Then
                    others += 1
                    End If
                End If
            Next
            If others > 1 And cost <= Money Then
                ' 1階のエリア増資
                MsgBox(Name & "さんは第" & s.Area.Index & "エリアに増資した", vbOKOnly, String.Empty)
                For Each store As StoreInfo In .AsEnumerable
                    If store.Level < store.MaxLevel Then store.Increased()
                Next
            ElseIf s.Level < s.MaxLevel Then
                ' フル増資
                If s.MaxLevel - s.Level > 1 And s.IncreaseCost * (s.MaxLevel - s.Level) <= Me.Money Then
                    MsgBox(Name & "さんは" & s.Name & "にフル増資した", vbOKOnly, String.Empty)
                    s.Increased(s.MaxLevel - s.Level)
                ElseIf s.IncreaseCost <= Money Then
                MsgBox(Name & "さんは" & s.Name & "に増資した", vbOKOnly, String.Empty)
                    s.Increased()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Sells one store per pass, preferring the area with the fewest own stores. Among ties, a sale
    ''' that clears the debt wins, the smallest such sale first; if none clears it, the largest sale
    ''' is chosen. With cash −30 and sale prices 20, 50 and 80, it sells the 50 store.
    ''' </summary>
    Public Overrides Sub Sell()
        While Me.Money < 0 And Me.Stores.Count > 0
            Dim target As StoreInfo = Nothing
            For Each s As StoreInfo In Me.Stores
                If IsNothing(target) Then
                    target = s
                ElseIf s.Area.NStores(Me) < target.Area.NStores(Me) Then
                    ' 支店数を最優先
                    target = s
                ElseIf s.Area.NStores(Me) = target.Area.NStores(Me) Then
                    If s.SellPrice + Me.Money >= 0 And target.SellPrice + Me.Money < 0 Then
                        ' 赤字にならない店を優先
                        target = s
                    ElseIf s.SellPrice + Me.Money < 0 And target.SellPrice + Me.Money < 0 And s.SellPrice > target.SellPrice Then
                        target = s
                    ElseIf s.SellPrice + Me.Money >= 0 And target.SellPrice + Me.Money >= 0 And s.SellPrice < target.SellPrice Then
                        target = s
                    End If
                End If
            Next
            MsgBox(Name & "さんは" & target.Name & "を売却した", vbOKOnly, String.Empty)
            target.Sold()
        End While
    End Sub

End Class
