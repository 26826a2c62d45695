Imports System.Threading

''' <summary>
''' Plays a whole game on its own STA thread with a Windows Forms message loop, while an Answerer
''' driven by Play answers each dialog the game opens. Message boxes are closed and their titles
''' collected. The test waits up to ten minutes for the thread to end. It then checks the titles for
''' a turn message, a bankruptcy message and no exception text, and checks that the game form was
''' disposed.
''' </summary>
Public Class GameTests

    ''' <summary> The person: a name, Stage1, the first route and store offered, every investment. </summary>
    Private Shared Function Play(f As Form) As Boolean
        If TypeOf f Is SelectStage Then
            Answerer.Find(Of TextBox)(f, "txtName").Text = "Taro"
            Answerer.Find(Of Button)(f, "Button1").PerformClick()
        ElseIf TypeOf f Is DlgMovement OrElse TypeOf f Is DlgStores Then
            Answerer.ChooseFirst(f)
        ElseIf TypeOf f Is DlgIncreaseArea Then
            ' The first enabled button in this order is clicked.
            For Each name As String In {"Area_Button", "Full_Button", "One_Button"}
                Dim b As Button = Answerer.Find(Of Button)(f, name)
                If b.Enabled Then b.PerformClick() : Exit For
            Next
        Else
            ' Returning False makes the Answerer close the form and keep its title, and that is
            ' how message box titles reach the assertions.
            Return False
        End If
        Return True
    End Function

    <Fact>
    Public Sub AWholeGameIsPlayedToTheBankruptcyAndTheFormCloses()
        Dim titles As List(Of String) = Nothing
        Dim board As Global.BoardGame.BoardGame = Nothing
        Dim game As New Thread(
            Sub()
                Using answers As New Answerer(AddressOf Play)
                    board = New Global.BoardGame.BoardGame()
                    Application.Run(board)
                    ' Titles are only read once Application.Run has returned, that is, after the
                    ' board form has closed.
                    titles = answers.Titles
                End Using
            End Sub) With {.IsBackground = True}
        ' Windows Forms needs an STA thread; IsBackground keeps a hung game thread from holding
        ' the process open after Join times out.
        game.SetApartmentState(ApartmentState.STA)
        game.Start()
        Assert.True(game.Join(TimeSpan.FromMinutes(10)), "the game did not end in time")
        Assert.Contains(titles, Function(t) t.StartsWith("Taroさんの番です。"))
        Assert.Contains(titles, Function(t) t.EndsWith("さんは破産しました。"))
        Assert.DoesNotContain(titles, Function(t) t.Contains("Exception"))
        Assert.True(board.IsDisposed)
    End Sub

End Class
