<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers each modal form as a person would. A Windows Forms timer keeps ticking inside the
''' modal loops of ShowDialog and MsgBox; on each tick the topmost modal form goes to the answer,
''' and a form the answer does not take (a message box) is closed, its title kept in Titles.
''' </summary>
Friend NotInheritable Class Answerer
    Implements IDisposable

    Private ReadOnly _timer As New Timer With {.Interval = 5}
    Private _answered As Form
    Public ReadOnly Titles As New List(Of String)

    Public Sub New(Optional answer As Func(Of Form, Boolean) = Nothing)
        AddHandler _timer.Tick,
            Sub()
                Dim f As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(o) o.Modal)
                If f Is Nothing OrElse f Is _answered Then Return
                _answered = f
                If answer Is Nothing OrElse Not answer(f) Then
                    Titles.Add(f.Text)
                    f.Close()
                End If
            End Sub
        _timer.Start()
    End Sub

    Public Shared Function Find(Of T As Control)(f As Form, name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary> Selects the list's first row and answers OK. </summary>
    Public Shared Function ChooseFirst(f As Form) As Boolean
        Dim list As ListView = Find(Of ListView)(f, "ListView1")
        If list.Items.Count > 0 Then list.Items(0).Selected = True
        f.DialogResult = System.Windows.Forms.DialogResult.OK
        Return True
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub
End Class
