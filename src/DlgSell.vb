''' <summary>
''' Specializes the DlgStores selection dialog for choosing a store to sell, supplying its own title
''' and last column header, returning False for CancelButtonEnabled, and filling the last column
''' with each store's SellPrice.
''' </summary>
Public Class DlgSell
    Inherits DlgStores

#Region " コンポーネント "
    Public Overrides ReadOnly Property Title As String
        Get
            Return "売却する店舗を選択してください"
        End Get
    End Property

    Public Overrides ReadOnly Property LastHeaderText As String
        Get
            Return "売却価格"
        End Get
    End Property

    Protected Overrides ReadOnly Property CancelButtonEnabled As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Function LastSubItem(s As StoreInfo) As Integer
        Return s.SellPrice
    End Function
#End Region

#Region " コンストラクタ "
    Public Sub New(p As ManPlayerInfo)
        MyBase.New(p)
    End Sub
#End Region
End Class
