''' <summary> Stages and players built as the program builds them. </summary>
Friend Module Boards
    Public Function NewStage(n As Integer) As StageInfo
        Return CType(Activator.CreateInstance(GetType(StageInfo).Assembly.GetType("BoardGame.Stage" & n)), StageInfo)
    End Function

    Public Function Store(stage As StageInfo, i As Integer) As StoreInfo
        Return CType(stage(i), StoreInfo)
    End Function

    Public Function Com(id As Integer, stage As StageInfo, money As Integer) As ComPlayerInfo
        Return New ComPlayerInfo(id, stage.NCheckPoints) With {.Money = money}
    End Function

    Public Function Man(id As Integer, stage As StageInfo, money As Integer) As ManPlayerInfo
        Return New ManPlayerInfo(id, "Taro", stage.NCheckPoints) With {.Money = money}
    End Function

    ''' <summary> p lands on place and the place runs. </summary>
    Public Sub Land(p As PlayerInfo, place As PlaceInfo)
        p.Position = place
        p.Execute()
    End Sub
End Module
