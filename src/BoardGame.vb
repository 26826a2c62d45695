' Runs a five-player board game on a Windows form. A shared constructor precomputes landing odds
' for repeated rolls of one die. The Shown handler builds an info grid, asks for a stage through
' SelectStage, and creates players and places in SetMap. It then loops over turns until one player
' goes bankrupt. Each turn attaches PlayerPositionChanged to the current player only, rolls the
' die, lets the stage move the player, and forces sales while cash is negative. Players live in a
' 1-based array, and SetMap needs _stage to be assigned first.
Option Explicit On

Imports System.ComponentModel

Public Class BoardGame
    Public Const MAX_DICE As Integer = 6
    Public Const N_PLAYERS As Integer = 5

    ''' <summary>
    ''' Pip pictures for die faces 1 to 6, each three rows of full-width characters joined by CRLF;
    ''' index 0 is Nothing so a roll of 1 to 6 indexes the array directly.
    ''' </summary>
    Public DICE_TEXT() As String = { _
        Nothing, _
        "　　　" & vbCrLf & "　●　" & vbCrLf & "　　　", _
        "●　　" & vbCrLf & "　　　" & vbCrLf & "　　●", _
        "●　　" & vbCrLf & "　●　" & vbCrLf & "　　●", _
        "●　●" & vbCrLf & "　　　" & vbCrLf & "●　●", _
        "●　●" & vbCrLf & "　●　" & vbCrLf & "●　●", _
        "●　●" & vbCrLf & "●　●" & vbCrLf & "●　●"}

    ' プレイヤー順位色
    Public PlayerForeColors() As Color _
        = { _
            Color.FromArgb(255, 255, 255), _
            Color.FromArgb(255, 0, 0), _
            Color.FromArgb(255, 0, 255), _
            Color.FromArgb(0, 0, 255), _
            Color.FromArgb(0, 255, 255), _
            Color.FromArgb(0, 255, 0), _
            Color.FromArgb(255, 255, 0)}
    ''' <summary>
    ''' Seven entries, each a paler version of the PlayerForeColors entry at the same index (255,0,0
    ''' becomes 255,153,153), with white at index 0.
    ''' </summary>
    Public PlayerBackColors() As Color _
        = { _
            Color.FromArgb(255, 255, 255), _
            Color.FromArgb(255, 153, 153), _
            Color.FromArgb(255, 153, 255), _
            Color.FromArgb(153, 153, 255), _
            Color.FromArgb(153, 255, 255), _
            Color.FromArgb(153, 255, 153), _
            Color.FromArgb(255, 255, 153)}

    ' プレース色
    Public ForeColors() As Color _
        = { _
            Color.FromArgb(0, 0, 0), _
            Color.FromArgb(0, 255, 255), _
            Color.FromArgb(0, 0, 255), _
            Color.FromArgb(255, 0, 255), _
            Color.FromArgb(255, 0, 0), _
            Color.FromArgb(255, 255, 0), _
            Color.FromArgb(0, 255, 0), _
            Color.FromArgb(0, 128, 255), _
            Color.FromArgb(128, 0, 255), _
            Color.FromArgb(255, 0, 128), _
            Color.FromArgb(255, 128, 0), _
            Color.FromArgb(128, 255, 0), _
            Color.FromArgb(0, 255, 128)}

    ''' <summary>
    ''' Thirteen entries, the same count as ForeColors, with white at index 0 and pastel shades
    ''' after it.
    ''' </summary>
    Public BackColors() As Color _
        = { _
            Color.FromArgb(255, 255, 255), _
            Color.FromArgb(255, 204, 204), _
            Color.FromArgb(255, 255, 204), _
            Color.FromArgb(204, 255, 204), _
            Color.FromArgb(204, 255, 255), _
            Color.FromArgb(204, 204, 255), _
            Color.FromArgb(255, 204, 255), _
            Color.FromArgb(255, 204, 153), _
            Color.FromArgb(204, 255, 153), _
            Color.FromArgb(153, 255, 204), _
            Color.FromArgb(153, 204, 255), _
            Color.FromArgb(204, 153, 255), _
            Color.FromArgb(255, 153, 204)}

    ''' <summary>
    ''' None is the heading SetMap gives every player at the start; the other eight values run
    ''' clockwise from North.
    ''' </summary>
    Public Enum Direction As Integer
        None = 0
        North = 1
        NorthEast = 2
        East = 3
        SouthEast = 4
        South = 5
        SouthWest = 6
        West = 7
        NorthWest = 8
    End Enum

    ''' <summary>
    ''' Entry n is the chance that a running total of fair rolls of one die hits exactly n; the
    ''' valid indices are 0 to 36.
    ''' </summary>
    Private Shared _probabilities() As Double

    ''' <summary> サイコロの目の確率 </summary>
    Public Shared Property Probabilities() As Double()
        Get
            Return _probabilities
        End Get
        Set(ByVal value As Double())
            _probabilities = value
        End Set
    End Property
    ''' <summary>
    ''' Indices outside 0..36 raise IndexOutOfRangeException; ComPlayerInfo.Estimate indexes this by
    ''' squares counted along a path.
    ''' </summary>
    Public Shared ReadOnly Property Probability(ByVal idx As Integer) As Double
        Get
            Return _probabilities(idx)
        End Get
    End Property

    ''' <summary>
    ''' Uses the recurrence P(j) = (P(j-1)+…+P(j-6))/6 with P(0)=1, and terms below index 0 are
    ''' skipped. For example P(1)=1/6 and P(2)=(1/6+1)/6=7/36. Because it is a shared constructor,
    ''' it runs before any shared member is first used.
    ''' </summary>
    Shared Sub New()
        ReDim _probabilities(36)
        _probabilities(0) = 1
        For j As Integer = 1 To UBound(_probabilities)
            _probabilities(j) = 0
            ' i:サイコロ目
            For i As Integer = -1 * MAX_DICE To -1
                If j + i >= 0 Then
                    _probabilities(j) += _probabilities(j + i) / MAX_DICE
                End If
            Next
        Next
    End Sub

    ' ステージ
    Private _stage As StageInfo

    ' プレース
    Private _places() As PlaceInfo
    ' プレイヤー
    Private _players() As PlayerInfo
    ' プレース表示内容
    Private _label(,) As Label

    ''' <summary> フォームロード </summary>
    Private Sub BoardGame_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        ' 乱数初期化
        Randomize()
        Try
            ' The label array mirrors TableLayoutPanel1 cell for cell; PlayerPositionChanged
            ' writes rows 0 to 3 of columns 0 and 1, so the panel needs at least that many.
            ReDim _label(TableLayoutPanel1.RowCount - 1, TableLayoutPanel1.ColumnCount - 1)
            For i As Integer = 0 To _label.GetLength(0) - 1
                For j As Integer = 0 To _label.GetLength(1) - 1
                    _label(i, j) = New Label With { _
                        .Dock = DockStyle.Fill, _
                        .Padding = New Padding(3), _
                        .Margin = New Padding(3), _
                        .AutoSize = True}
                    ' Row 0 and column 0 hold captions and stay left-aligned, while every other
                    ' cell holds a value and is right-aligned.
                    If i > 0 And j > 0 Then
                        _label(i, j).TextAlign = ContentAlignment.MiddleRight
                    Else
                        _label(i, j).TextAlign = ContentAlignment.MiddleLeft
                    End If
                    ' Controls.Add takes the column before the row, which is the reverse of the
                    ' array's (row, column) order.
                    TableLayoutPanel1.Controls.Add(_label(i, j), j, i)
                Next
            Next

            ' 開始前
            Dim frm As New SelectStage
            frm.ShowDialog()
            ' Any result other than OK skips the game and falls through to Finally, which closes
            ' the form.
            If frm.DialogResult = DialogResult.OK Then
                _stage = frm.Stage
                Me.SetMap(frm.UserName)
                Me.Show()
                ' Ends only by GoTo on bankruptcy or by an exception, and both paths leave through
                ' Finally.
                While True
                    For i As Integer = 1 To N_PLAYERS
                        ' The handler is attached for this turn only and detached afterwards, so
                        ' only the active player's moves update the place grid.
                        AddHandler _players(i).PositionChanged, AddressOf PlayerPositionChanged
                        ' ポジション表示
                        PlayerPositionChanged(_players(i), New EventArgs)
                        ' サイコロ
                        Dim dice As Integer = 1 + CInt(Int(Rnd() * MAX_DICE))
                        ' Shows the roll as a pip picture; movement waits until the box is
                        ' dismissed.
                        MsgBox(DICE_TEXT(dice), vbOKOnly, _players(i).Name & "さんの番です。")
                        ' 移動
                        _stage.Movement(_players(i), dice)
                        Dim p As PlayerInfo = _players(i)
                        ' 資産調整
                        While p.Money < 0 And p.Stores.Count > 0
                            ' ComPlayerInfo.Sell loops on this same condition itself, so for a
                            ' computer player this outer loop runs once; it repeats Sell for any
                            ' player whose Sell returns while cash is still negative and stores
                            ' remain.
                            p.Sell()
                        End While
                        ' 破産？
                        If p.TotalAssets < 0 Then
                            ' Picks the winner from the other four, starting after the bankrupt
                            ' player and wrapping: for Index 4, k runs 5, 1, 2, 3. Strict > keeps
                            ' the earliest one in that order on ties, and max starts at the
                            ' bankrupt player's negative assets.
                            Dim max As Integer = p.TotalAssets
                            Dim midx As Integer = p.Index
                            For j As Integer = 1 To N_PLAYERS - 1
                                Dim k As Integer = p.Index + j
                                If k > N_PLAYERS Then k -= N_PLAYERS
                                If _players(k).TotalAssets > max Then
                                    midx = k
                                    max = _players(k).TotalAssets
                                End If
                            Next
                            MsgBox(_players(midx).Name & "さんの優勝！", vbOKOnly, p.Name & "さんは破産しました。")
                            ' Detaches here because the jump skips the normal detach at the end of
                            ' the turn.
                            RemoveHandler _players(i).PositionChanged, AddressOf PlayerPositionChanged
                            GoTo afterStory
                        End If
                        p = Nothing
                        RemoveHandler _players(i).PositionChanged, AddressOf PlayerPositionChanged
                    Next
                End While
            End If
afterStory:
            ' Leaves the Try normally so that Finally closes the form.
            Exit Try
        Catch ex As Exception
            ' Any exception during setup or play is shown with its full text before the form
            ' closes.
            MsgBox(ex.ToString, MsgBoxStyle.Critical, Err.Description)
        Finally
            Me.Close()
        End Try
    End Sub

    ''' <summary> ポジション変更時のイベントハンドラ </summary>
    Public Sub PlayerPositionChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' 移動元ポジション
        Dim p As PlaceInfo = CType(sender, PlayerInfo).Position
        ' Row 0 shows the place name and, for a store, its owner; rows 1 to 3 each pair a caption
        ' with a value.
        _label(0, 0).Text = p.Name
        ' Start and checkpoint squares have no owner, level or prices, so the detail rows are
        ' blanked.
        If TypeOf p Is StartingPointInfo Or TypeOf p Is CheckPointInfo Then
            _label(0, 1).Text = "　　"
            _label(1, 0).Text = String.Empty
            _label(1, 1).Text = String.Empty
            _label(2, 0).Text = String.Empty
            _label(2, 1).Text = String.Empty
            _label(3, 0).Text = String.Empty
            _label(3, 1).Text = String.Empty
        ElseIf TypeOf p Is StoreInfo Then
            Dim s As StoreInfo = CType(p, StoreInfo)
            ' An unowned store shows an empty owner cell.
            If IsNothing(s.Owner) Then _label(0, 1).Text = String.Empty Else _label(0, 1).Text = s.Owner.Name
            _label(1, 0).Text = "レベル"
            ' The level is shown as current／max, for example 2／5.
            _label(1, 1).Text = s.Level & "／" & s.MaxLevel
            _label(2, 0).Text = "価格"
            _label(2, 1).Text = s.Price.ToString
            _label(3, 0).Text = "料金"
            _label(3, 1).Text = s.Fee.ToString
        Else
            ' Any other place type throws; since the calls come from inside the turn loop, this
            ' ends the game through the Shown handler's Catch.
            Throw New Exception
        End If
    End Sub

    ''' <summary> マップ生成 </summary>
    Public Sub SetMap(ByVal nm As String)
        ' プレイヤー順番
        Dim playerOrder As Integer = 1 + CInt(Int(Rnd() * N_PLAYERS))
        MsgBox("あなたは" & playerOrder & "番手です", vbOKOnly, String.Empty)
        ' Six slots with index 0 left empty, so each player's array index equals the id passed to
        ' its constructor.
        ReDim _players(N_PLAYERS)

        ' プレイヤー生成
        For i As Integer = 1 To N_PLAYERS
            If playerOrder.Equals(i) Then
                ' Only the seat matching playerOrder gets the entered name; computer players are
                ' named from their id.
                _players(i) = New ManPlayerInfo(i, nm, _stage.NCheckPoints)
            Else
                _players(i) = New ComPlayerInfo(i, _stage.NCheckPoints)
            End If
            ' Player labels are added before place labels; in WinForms, earlier-added controls sit
            ' in front in the z-order, so tokens draw over places and Label2 draws over Label1.
            Me.Controls.Add(_players(i).Label0)
        Next
        ' プレース
        _places = _stage.Places
        ' プレース表示
        For i As Integer = 0 To _places.Length - 1
            Me.Controls.Add(_places(i).Label2)
            Me.Controls.Add(_places(i).Label1)
        Next
        ' プレイヤー表示
        For i As Integer = 1 To N_PLAYERS
            With _players(i)
                .Money = _stage.InitMoney
                ' Every player starts on _places(0) with no heading, and this happens before
                ' PlayerPositionChanged is attached.
                .Position = _places(0)
                .Direction = Direction.None
                ' Row i of TableLayoutPanel2 belongs to player i, and row 0 is left free.
                TableLayoutPanel2.Controls.Add(.LabelName, 0, i)
                TableLayoutPanel2.Controls.Add(.LabelMoney, 1, i)
                TableLayoutPanel2.Controls.Add(.LabelAssets, 2, i)
                TableLayoutPanel2.Controls.Add(.LabelCheckPoint, 3, i)
            End With
        Next
    End Sub

End Class
