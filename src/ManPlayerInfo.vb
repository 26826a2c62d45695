' Answers every game decision for a person at the keyboard, through a modal dialog or a yes/no
' message box instead of computing it. Movement, Increase and Sell read the player's choice back
' from properties of the closed dialog. Each dialog is created inside Try and disposed in Finally,
' so it is released even if showing it throws.
Option Strict On
Option Explicit On

Imports System.Windows.Forms

Public Class ManPlayerInfo
    Inherits PlayerInfo

    Sub New(ByVal id As Integer, ByVal nm As String, ByVal ncp As Integer)
        MyBase.New(id, nm, ncp)
    End Sub

    Public Overrides Function Movement(ByVal nomination As Dictionary(Of Direction, IList(Of PlaceInfo)), ByVal dice As Integer, ByVal salary As Integer) As Direction
        Dim f As DlgMovement = Nothing
        Try
            f = New DlgMovement(Me, nomination, dice)
            ' The dialog is shown only when it offers no default; otherwise the default direction
            ' is returned without asking. Closing it any way but OK reopens it, so a direction is
            ' always chosen.
            If Direction.None.Equals(f.DefaultDirection) Then
                Do
                Loop While f.ShowDialog <> DialogResult.OK
                Return f.SelectedDirection
            Else
                Return f.DefaultDirection
            End If
        Finally
            If Not IsNothing(f) Then
                f.Dispose()
            End If
        End Try
    End Function

    Public Overrides Function Estimate(ByVal p As PlaceInfo, salary As Integer) As Double
        Return 0
    End Function

    Public Overrides Function Estimate(ByVal p As IList(Of PlaceInfo), ByVal dice As Integer, ByVal salary As Integer) As Double
        Return 0
    End Function

    Public Overrides Sub Buy(ByVal s As StoreInfo)
        ' There are three cases. An unowned store is offered at its price. Another player's store
        ' is offered as a takeover at twice its price, so a price of 300 needs 600 in hand, and
        ' that prompt defaults to No. The player's own store is left alone.
        If IsNothing(s.Owner) Then
            If Money >= s.Price _
             AndAlso MsgBox(s.Name & "を" & s.Price & "で買いますか", MsgBoxStyle.YesNo, String.Empty) = MsgBoxResult.Yes Then
                s.Bought(Me)
            End If
        ElseIf Not s.Owner.Index.Equals(Index) Then
            If Money >= 2 * s.Price _
             AndAlso MsgBox(s.Name & "を" & (2 * s.Price) & "で乗っ取りますか", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, String.Empty) = MsgBoxResult.Yes Then
                s.Bought(Me)
            End If
        End If
    End Sub

    Public Overrides Sub Increase(ByVal s As StoreInfo)
        Dim f As DlgIncreaseArea = Nothing
        Try
            f = New DlgIncreaseArea(Me, s)
            f.ShowDialog()
        Finally
            f.Dispose()
        End Try
    End Sub

    Public Overrides Sub Increase(Optional ByVal expense As Integer = 0)
        Dim f As DlgIncrease = Nothing
        Try
            f = New DlgIncrease(Me)
            If f.NValidStores > 0 AndAlso f.ShowDialog = DialogResult.OK Then
                f.SelectedStore.Increased(1)
            End If
        Finally
            f.Dispose()
        End Try
    End Sub

    Public Overrides Sub Sell()
        Dim f As DlgSell = Nothing
        Try
            ' This repeats until the balance is no longer negative or no store is left, and
            ' cancelling simply reopens the dialog. Clearing f after each disposal keeps Finally
            ' from disposing it a second time.
            Do While Money < 0 And Stores.Count > 0
                f = New DlgSell(Me)
                If f.ShowDialog() = DialogResult.OK Then
                    f.SelectedStore.Sold()
                End If
                f.Dispose()
                f = Nothing
            Loop
        Finally
            If Not IsNothing(f) Then
                f.Dispose()
            End If
        End Try
    End Sub


End Class
