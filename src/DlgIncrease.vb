Public Class DlgIncrease
    Inherits DlgStores

#Region " コンポーネント "
    Public Overrides ReadOnly Property Title As String
        Get
            Return "増資する店舗を選択してください"
        End Get
    End Property

    Public Overrides ReadOnly Property LastHeaderText As String
        Get
            Return "増資額"
        End Get
    End Property

    ''' <summary>
    ''' Fills the last column with the shop's increase cost.
    ''' </summary>
    Public Overrides Function LastSubItem(s As StoreInfo) As Integer
        Return s.IncreaseCost
    End Function

    ''' <summary>
    ''' Lists the stores below their max level whose increase the player can pay.
    ''' </summary>
    Public Overrides Function IsValid(s As StoreInfo) As Boolean
        Return s.Level < s.MaxLevel AndAlso s.IncreaseCost <= Player.Money
    End Function
#End Region

#Region " コンストラクタ "
    Public Sub New(p As ManPlayerInfo)
        MyBase.New(p)
    End Sub
#End Region
End Class
