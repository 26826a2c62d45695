Option Strict On
Option Explicit On

''' <summary>
''' An area of five stores, indexed 1 to 5 in the order the stores were made.
''' </summary>
Public Class AreaInfo

    Private ReadOnly _stores As New List(Of StoreInfo)

    Public ReadOnly Property Index As Integer

    Default Public ReadOnly Property Item(ByVal i As Integer) As StoreInfo
        Get
            Return _stores(i - 1)
        End Get
    End Property

    Sub New(ByVal id As Integer)
        Me.Index = id
    End Sub

    Public Sub Add(ByVal s As StoreInfo)
        _stores.Add(s)
    End Sub

    ''' <summary> p が所有する店舗 </summary>
    Public Function GetStores(ByVal p As PlayerInfo) As IList(Of StoreInfo)
        Return _stores.Where(Function(s) Not IsNothing(s.Owner) AndAlso s.Owner.Index.Equals(p.Index)).ToList()
    End Function

    Public Function NStores(ByVal p As PlayerInfo) As Integer
        Return GetStores(p).Count
    End Function

End Class
