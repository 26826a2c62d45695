<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgIncreaseArea
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Area_Button = New System.Windows.Forms.Button()
        Me.Full_Button = New System.Windows.Forms.Button()
        Me.One_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Area_Button
        '
        Me.Area_Button.Location = New System.Drawing.Point(12, 12)
        Me.Area_Button.Name = "Area_Button"
        Me.Area_Button.Size = New System.Drawing.Size(260, 27)
        Me.Area_Button.TabIndex = 0
        '
        'Full_Button
        '
        Me.Full_Button.Location = New System.Drawing.Point(12, 45)
        Me.Full_Button.Name = "Full_Button"
        Me.Full_Button.Size = New System.Drawing.Size(260, 27)
        Me.Full_Button.TabIndex = 1
        '
        'One_Button
        '
        Me.One_Button.Location = New System.Drawing.Point(12, 78)
        Me.One_Button.Name = "One_Button"
        Me.One_Button.Size = New System.Drawing.Size(260, 27)
        Me.One_Button.TabIndex = 2
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(12, 111)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(260, 27)
        Me.Cancel_Button.TabIndex = 3
        Me.Cancel_Button.Text = "キャンセル"
        '
        'DlgIncreaseArea
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(284, 150)
        Me.Controls.Add(Me.Area_Button)
        Me.Controls.Add(Me.Full_Button)
        Me.Controls.Add(Me.One_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgIncreaseArea"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "増資方法を選択してください"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Area_Button As System.Windows.Forms.Button
    Friend WithEvents Full_Button As System.Windows.Forms.Button
    Friend WithEvents One_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button

End Class
