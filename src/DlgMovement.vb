''' <summary>
''' Shows a player's status and lets them choose a movement direction from a list of candidate
''' destinations. The constructor fills a label grid in TableLayoutPanel2 with the player's name,
''' check-point text, level, money and total assets. It then adds one ListView row per direction key
''' in nomination. _directions stores those keys in the same order as the rows, so SelectedDirection
''' can map the chosen row back to its direction. OK stays usable only while a row is selected.
''' </summary>
Public Class DlgMovement
    Private ReadOnly _player As ManPlayerInfo
    Private ReadOnly _label(,) As Label
    Private ReadOnly _directions As IList(Of Direction)

    Public ReadOnly Property SelectedItem As ListViewItem
        Get
            ' Valid only while at least one row is selected; the OK button's enabled state follows
            ' this.
            Return ListView1.SelectedItems(0)
        End Get
    End Property

    Public ReadOnly Property SelectedIndex As Integer
        Get
            Return ListView1.SelectedIndices(0)
        End Get
    End Property

    Public ReadOnly Property SelectedDirection As Direction
        Get
            ' Works because _directions and the ListView rows are appended together in the same
            ' constructor loop, so row i always belongs to direction i.
            Return _directions.Item(SelectedIndex)
        End Get
    End Property

    Public ReadOnly Property DefaultDirection As Direction
        Get
            ' With exactly one candidate that direction is returned; with zero or two or more, for
            ' example two keys, None is returned.
            If _directions.Count = 1 Then
                Return _directions(0)
            Else
                Return Direction.None
            End If
        End Get
    End Property

    Public Sub New(man As ManPlayerInfo, nomination As Dictionary(Of Direction, IList(Of PlaceInfo)), dice As Integer)
        InitializeComponent()
        _player = man

        ' Sizes the grid as rows by columns of the panel; note Controls.Add below takes column
        ' before row.
        ReDim _label(TableLayoutPanel2.RowCount - 1, TableLayoutPanel2.ColumnCount - 1)
        For row As Integer = 0 To _label.GetLength(0) - 1
            For column As Integer = 0 To _label.GetLength(1) - 1
                _label(row, column) = New Label With {.Dock = DockStyle.Fill,
                                                      .Padding = New Padding(3), .Margin = New Padding(3), .AutoSize = True}
                TableLayoutPanel2.Controls.Add(_label(row, column), column, row)
            Next
        Next

        ' Only cells in rows 0 to 3 and columns 0 to 1 get text; any further cells stay empty.
        _label(0, 0).Text = man.Name
        _label(0, 0).TextAlign = ContentAlignment.MiddleLeft
        _label(0, 1).Text = man.LabelCheckPoint.Text
        _label(0, 1).TextAlign = ContentAlignment.MiddleLeft
        _label(1, 0).Text = "レベル"
        _label(1, 0).TextAlign = ContentAlignment.MiddleLeft
        _label(1, 1).Text = man.Level.ToString()
        _label(1, 1).TextAlign = ContentAlignment.MiddleRight
        _label(2, 0).Text = "所持金"
        _label(2, 0).TextAlign = ContentAlignment.MiddleLeft
        _label(2, 1).Text = man.Money.ToString()
        _label(2, 1).TextAlign = ContentAlignment.MiddleRight
        _label(3, 0).Text = "総資産"
        _label(3, 0).TextAlign = ContentAlignment.MiddleLeft
        _label(3, 1).Text = man.TotalAssets.ToString()
        _label(3, 1).TextAlign = ContentAlignment.MiddleRight

        _directions = New List(Of Direction)
        For Each d As Direction In nomination.Keys
            _directions.Add(d)

            ' dice indexes the place list for this direction, so that list needs more than dice
            ' entries; with dice 3, the fourth entry is shown.
            Dim p As PlaceInfo = nomination.Item(d)(dice)
            Dim item As New ListViewItem(p.Name)
            ' Every row gets four sub-items so the columns line up; non-store places fill them
            ' with blanks.
            If TypeOf p Is StoreInfo Then
                Dim s As StoreInfo = DirectCast(p, StoreInfo)
                If IsNothing(s.Owner) Then item.SubItems.Add("") Else item.SubItems.Add(s.Owner.Name)
                item.SubItems.Add(s.Level & "／" & s.MaxLevel)
                item.SubItems.Add(s.Price.ToString())
                item.SubItems.Add(s.Fee.ToString())
            Else
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
                item.SubItems.Add("")
            End If
            ListView1.Items.Add(item)
        Next
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        OK_Button.Enabled = (ListView1.SelectedItems.Count > 0)
    End Sub
End Class
