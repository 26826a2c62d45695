' Collects a player name and a stage choice. Each of seven buttons creates its own stage object,
' stores it for the Stage property, sets DialogResult to OK and closes. A caller that sees OK can
' then read Stage and UserName. The stage buttons are enabled only while the name box holds text.
Option Strict On
Option Explicit On

Public Class SelectStage

    Public ReadOnly Property UserName As String
        Get
            ' Falls back to a single full-width space when the box is empty, so callers always get
            ' at least one character.
            Return CStr(IIf(String.IsNullOrEmpty(txtName.Text), "　", txtName.Text))
        End Get
    End Property

    Private _stage As StageInfo
    Public ReadOnly Property Stage As StageInfo
        Get
            Return _stage
        End Get
    End Property

    ''' <summary>
    ''' _stage is assigned before DialogResult, so Stage is already set when the modal dialog
    ''' returns OK.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        _stage = New Stage1
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        _stage = New Stage2
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _stage = New Stage3
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        _stage = New Stage4
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        _stage = New Stage5
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        _stage = New Stage6
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        _stage = New Stage7
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' This is recomputed on every edit, so clearing the box disables all seven buttons again.
    ''' </summary>
    Private Sub TxtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
        Button1.Enabled = Not String.IsNullOrEmpty(txtName.Text)
        Button2.Enabled = Not String.IsNullOrEmpty(txtName.Text)
        Button3.Enabled = Not String.IsNullOrEmpty(txtName.Text)
        Button4.Enabled = Not String.IsNullOrEmpty(txtName.Text)
        Button5.Enabled = Not String.IsNullOrEmpty(txtName.Text)
        Button6.Enabled = Not String.IsNullOrEmpty(txtName.Text)
        Button7.Enabled = Not String.IsNullOrEmpty(txtName.Text)
    End Sub

End Class
