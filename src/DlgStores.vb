''' <summary>
''' Base dialog that lists a player's stores for the user to pick one. The constructor fills a label
''' grid with the player's name, checkpoint, level, money and total assets. It then adds one
''' ListView row per store accepted by IsValid, with the last column taken from LastSubItem.
''' Subclasses supply Title, LastHeaderText and LastSubItem. Callers read SelectedStore after the
''' dialog closes with OK.
''' </summary>
Public MustInherit Class DlgStores
    Private ReadOnly _player As ManPlayerInfo
    Private ReadOnly _label As Label(,)
    ''' <summary>
    ''' Holds only the stores shown in ListView1, in row order, so a row index maps directly to a
    ''' store here.
    ''' </summary>
    Private ReadOnly _stores As IList(Of StoreInfo)

    Public MustOverride ReadOnly Property Title() As String
    Public MustOverride ReadOnly Property LastHeaderText() As String
    Public MustOverride Function LastSubItem(s As StoreInfo) As Integer
    Protected ReadOnly Property Player() As ManPlayerInfo
        Get
            Return _player
        End Get
    End Property
    Protected Overridable ReadOnly Property CancelButtonEnabled() As Boolean
        Get
            Return True
        End Get
    End Property
    Public ReadOnly Property SelectedItem() As ListViewItem
        Get
            ' Index 0 fails when nothing is selected, so read this only while a row is selected.
            Return ListView1.SelectedItems(0)
        End Get
    End Property
    Public ReadOnly Property SelectedIndex() As Integer
        Get
            Return ListView1.SelectedIndices(0)
        End Get
    End Property
    ''' <summary>
    ''' Counts only stores that passed IsValid, not all of the player's stores.
    ''' </summary>
    Public ReadOnly Property NValidStores() As Integer
        Get
            Return _stores.Count
        End Get
    End Property
    Public ReadOnly Property SelectedStore() As StoreInfo
        Get
            Return _stores(SelectedIndex)
        End Get
    End Property
    Public Overridable Function IsValid(s As StoreInfo) As Boolean
        Return True
    End Function
    Public Sub New(p As ManPlayerInfo)
        InitializeComponent()
        ' Title, LastHeaderText, IsValid and LastSubItem are overridable and are called here
        ' before any subclass constructor body runs, so overrides must not rely on state set
        ' there.
        Text = Title
        ColumnHeader5.Text = LastHeaderText

        _player = p
        ' Creates one label per cell except the last row and column. For example, a 5-row,
        ' 3-column panel yields 4×2 labels, and the fills below need at least 4 rows and 2
        ' columns.
        _label = New Label(TableLayoutPanel2.RowCount - 1, TableLayoutPanel2.ColumnCount - 1) {}
        For i As Integer = 0 To _label.GetLength(0) - 1
            For j As Integer = 0 To _label.GetLength(1) - 1
                _label(i, j) = New Label() With
                    {.Dock = DockStyle.Fill, .Padding = New Padding(3), .Margin = New Padding(3), .AutoSize = True}
                ' Controls.Add takes column then row, hence j before i.
                TableLayoutPanel2.Controls.Add(_label(i, j), j, i)
            Next j
        Next i
        _label(0, 0).Text = p.Name
        _label(0, 0).TextAlign = ContentAlignment.MiddleLeft
        _label(0, 1).Text = p.LabelCheckPoint.Text
        _label(0, 1).TextAlign = ContentAlignment.MiddleLeft
        _label(1, 0).Text = "レベル"
        _label(1, 0).TextAlign = ContentAlignment.MiddleLeft
        _label(1, 1).Text = p.Level.ToString()
        _label(1, 1).TextAlign = ContentAlignment.MiddleRight
        _label(2, 0).Text = "所持金"
        _label(2, 0).TextAlign = ContentAlignment.MiddleLeft
        _label(2, 1).Text = p.Money.ToString()
        ' Negative amounts are shown in red.
        _label(2, 1).ForeColor = IIf(p.Money < 0, Color.Red, Color.Black)
        _label(2, 1).TextAlign = ContentAlignment.MiddleRight
        _label(3, 0).Text = "総資産"
        _label(3, 0).TextAlign = ContentAlignment.MiddleLeft
        _label(3, 1).Text = p.TotalAssets.ToString()
        _label(3, 1).ForeColor = IIf(p.TotalAssets < 0, Color.Red, Color.Black)
        _label(3, 1).TextAlign = ContentAlignment.MiddleRight

        _stores = New List(Of StoreInfo)
        For Each s As StoreInfo In p.Stores
            If IsValid(s) Then
                Dim item As New ListViewItem(s.Name)
                ' Shows the current level over the maximum level.
                item.SubItems.Add(s.Level & "／" & s.MaxLevel)
                item.SubItems.Add(s.Price.ToString())
                item.SubItems.Add(s.Fee.ToString())
                item.SubItems.Add(LastSubItem(s).ToString())
                ListView1.Items.Add(item)
                _stores.Add(s)
            End If
        Next s
        Cancel_Button.Enabled = CancelButtonEnabled
        Cancel_Button.Visible = CancelButtonEnabled
    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        ' OK is usable only while a row is selected.
        OK_Button.Enabled = ListView1.SelectedItems.Count > 0
    End Sub
End Class
