' Holds a player's money, owned stores, checkpoints, position and heading, and rewrites the
' matching on-screen label in each setter or store change. Moving, valuing, buying, increasing and
' selling stay abstract for subclasses. Setting Money below zero while stores remain calls Sell at
' once, so a debt runs the subclass's selling logic. Execute hands the player to the current
' square's Execute.
Option Strict On
Option Explicit On

Imports System.Text

Public MustInherit Class PlayerInfo

    Public Event PositionChanged(ByVal sender As Object, ByVal e As EventArgs)

    Public MustOverride Function Movement(ByVal nomination As Dictionary(Of Direction, IList(Of PlaceInfo)), ByVal dice As Integer, ByVal salary As Integer) As Direction

    Public MustOverride Function Estimate(ByVal p As PlaceInfo, ByVal salary As Integer) As Double

    Public MustOverride Function Estimate(ByVal p As IList(Of PlaceInfo), ByVal dice As Integer, ByVal salary As Integer) As Double

    Public MustOverride Sub Buy(ByVal s As StoreInfo)

    Public MustOverride Sub Increase(Optional ByVal expense As Integer = 0)

    Public MustOverride Sub Increase(ByVal s As StoreInfo)

    Public MustOverride Sub Sell()

    Public ReadOnly Property Label0 As Label
    Public ReadOnly Property LabelName As Label
    Public ReadOnly Property LabelMoney As Label
    Public ReadOnly Property LabelAssets As Label
    Public ReadOnly Property LabelCheckPoint As Label

    Public ReadOnly Property Index As Integer
    Public ReadOnly Property Name As String

    Public Property Level As Integer

    ''' <summary>
    ''' This equals ncp from the constructor, because the array spans 0..ncp and slot 0 is never
    ''' read here.
    ''' </summary>
    Public ReadOnly Property NCheckPoint As Integer
        Get
            Return UBound(_checkPoint)
        End Get
    End Property

    Private ReadOnly _checkPoint() As Boolean
    Default Public Property CheckPoint(ByVal idx As Integer) As Boolean
        Get
            Return _checkPoint(idx)
        End Get
        Set(ByVal value As Boolean)
            _checkPoint(idx) = value
            LabelCheckPoint.Text = CheckPointString
        End Set
    End Property

    ''' <summary>
    ''' Builds one character per checkpoint 1..ncp: a circled digit when it is reached, and a
    ''' full-width space otherwise. With ncp = 3 and only checkpoint 2 set, the text is a space,
    ''' then ②, then a space. The constructor's initial text of ncp spaces has the same width.
    ''' </summary>
    Private ReadOnly Property CheckPointString As String
        Get
            Dim sb As New StringBuilder()
            For j As Integer = 1 To UBound(_checkPoint)
                If _checkPoint(j) Then
                    sb.Append(ChrW(AscW("①"c) + j - 1))
                Else
                    sb.Append("　")
                End If
            Next
            Return sb.ToString()
        End Get
    End Property

    Private _money As Integer
    Public Property Money As Integer
        Get
            Return _money
        End Get
        Set(ByVal value As Integer)
            _money = value
            LabelMoney.Text = _money.ToString()
            LabelMoney.ForeColor = CType(IIf(_money < 0, Color.Red, Color.Black), Color)
            ' TotalAssets reads Money, so _money must be assigned first. The labels are refreshed
            ' before Sell runs.
            LabelAssets.Text = TotalAssets.ToString()
            If value < 0 AndAlso Stores.Count > 0 Then Sell()
        End Set
    End Property

    ''' <summary>
    ''' Stores are keyed by store Index, so Stores lists them in index order. Adding a store whose
    ''' Index is already present throws ArgumentException, and removing an absent one changes
    ''' nothing.
    ''' </summary>
    Private ReadOnly _stores As SortedList(Of Integer, StoreInfo)
    Public ReadOnly Property Stores As IList(Of StoreInfo)
        Get
            Return _stores.Values
        End Get
    End Property

    Public Sub AddStore(ByVal value As StoreInfo)
        _stores.Add(value.Index, value)
        LabelAssets.Text = TotalAssets.ToString()
    End Sub

    Public Sub RemoveStore(ByVal value As StoreInfo)
        _stores.Remove(value.Index)
        LabelAssets.Text = TotalAssets.ToString()
    End Sub

    Public ReadOnly Property TotalStorePrice As Integer
        Get
            Dim ret As Integer = 0
            For Each s As StoreInfo In _stores.Values
                ret += s.Price
            Next
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Cash plus the price of every owned store: money of -100 with stores worth 300 gives 200,
    ''' shown in black. Reading this property also rewrites the assets label and its color, so any
    ''' read refreshes the display.
    ''' </summary>
    Public ReadOnly Property TotalAssets As Integer
        Get
            TotalAssets = Money + TotalStorePrice
            LabelAssets.Text = TotalAssets.ToString()
            LabelAssets.ForeColor = CType(IIf(TotalAssets < 0, Color.Red, Color.Black), Color)
        End Get
    End Property

    Private _position As PlaceInfo

    Public Property Position As PlaceInfo
        Get
            Return _position
        End Get
        Set(ByVal value As PlaceInfo)
            _position = value
            ' Shifts the token 6 pixels per player index inside the square, so player 1 sits at
            ' the left edge and player 3 sits 12 pixels right, with all tokens 12 pixels down.
            Me.Label0.Left = value.Label1.Left + 6 * (Me.Index - 1)
            Me.Label0.Top = value.Label1.Top + 12
            RaiseEvent PositionChanged(Me, New EventArgs())
        End Set
    End Property

    Private _direction As Direction
    Public Property Direction As Direction
        Get
            Return _direction
        End Get
        Set(ByVal value As Direction)
            _direction = value
        End Set
    End Property

    Sub New(ByVal id As Integer, ByVal nm As String, ByVal ncp As Integer)
        Me.Index = id
        Me.Name = nm
        ' The token label shows the name's first character, in the color that the board form holds
        ' at position id.
        Label0 = New Label() With {.AutoSize = True, .Padding = New Padding(0), .Margin = New Padding(0), .Text = Me.Name.Substring(0, 1), .ForeColor = My.Forms.BoardGame.PlayerForeColors(id)}
        LabelName = New Label() With {.AutoSize = True, .Dock = DockStyle.Fill, .Padding = New Padding(3), .Margin = New Padding(3), .TextAlign = ContentAlignment.MiddleLeft, .Text = Me.Name}
        LabelMoney = New Label() With {.AutoSize = True, .Dock = DockStyle.Fill, .Padding = New Padding(3), .Margin = New Padding(3), .TextAlign = ContentAlignment.MiddleRight}
        LabelAssets = New Label() With {.AutoSize = True, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleRight}
        LabelCheckPoint = New Label() With {.AutoSize = True, .Dock = DockStyle.Fill, .Padding = New Padding(3), .Margin = New Padding(3), .TextAlign = ContentAlignment.MiddleLeft, .Font = New Font("ＭＳ ゴシック", 9.0!), .Text = New String("　"c, ncp)}
        _stores = New SortedList(Of Integer, StoreInfo)()
        ' The array is sized ncp + 1 so checkpoints can be addressed 1..ncp directly.
        ReDim _checkPoint(ncp)
    End Sub

    Public Sub Execute()
        _position.Execute(Me)
    End Sub

End Class
