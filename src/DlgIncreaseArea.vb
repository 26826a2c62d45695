''' <summary>
''' Investing on landing on one's own store: one level on each of the player's unfinished stores
''' in its area, the store raised to its max level, or the store raised one level.
''' </summary>
Public Class DlgIncreaseArea
    Private ReadOnly _store As StoreInfo
    Private ReadOnly _areaStores As IList(Of StoreInfo)

    Public Sub New(man As ManPlayerInfo, s As StoreInfo)
        InitializeComponent()
        _store = s
        _areaStores = s.Area.GetStores(man).Where(Function(store) store.Level < store.MaxLevel).ToList()

        ' Each choice is enabled only when the player's money covers its cost.
        Dim areaCost As Integer = _areaStores.Sum(Function(store) store.IncreaseCost)
        Dim fullCost As Integer = s.IncreaseCost * (s.MaxLevel - s.Level)
        Area_Button.Text = "第" & s.Area.Index & "エリアに増資（" & areaCost & "）"
        Area_Button.Enabled = areaCost <= man.Money
        Full_Button.Text = s.Name & "にフル増資（" & fullCost & "）"
        Full_Button.Enabled = fullCost <= man.Money
        One_Button.Text = s.Name & "に増資（" & s.IncreaseCost & "）"
        One_Button.Enabled = s.IncreaseCost <= man.Money
    End Sub

    Private Sub Area_Button_Click(sender As Object, e As EventArgs) Handles Area_Button.Click
        For Each store As StoreInfo In _areaStores
            store.Increased()
        Next
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Full_Button_Click(sender As Object, e As EventArgs) Handles Full_Button.Click
        _store.Increased(_store.MaxLevel - _store.Level)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub One_Button_Click(sender As Object, e As EventArgs) Handles One_Button.Click
        _store.Increased()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
