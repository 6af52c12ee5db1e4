<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReplace
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtBefore As System.Windows.Forms.TextBox
    Friend WithEvents txtAfter As System.Windows.Forms.TextBox
    Friend WithEvents btnNextFind As System.Windows.Forms.Button
    Friend WithEvents btnReplace As System.Windows.Forms.Button
    Friend WithEvents btnReplaceAll As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chkSrcLine As System.Windows.Forms.CheckBox
    Friend WithEvents chkDstLine As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtBefore = New System.Windows.Forms.TextBox
        Me.txtAfter = New System.Windows.Forms.TextBox
        Me.btnNextFind = New System.Windows.Forms.Button
        Me.btnReplace = New System.Windows.Forms.Button
        Me.btnReplaceAll = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.chkSrcLine = New System.Windows.Forms.CheckBox
        Me.chkDstLine = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(116, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "検索する文字列(&N):"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(116, 12)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "置換後の文字列(&P):"
        '
        'txtBefore
        '
        Me.txtBefore.Location = New System.Drawing.Point(140, 12)
        Me.txtBefore.Name = "txtBefore"
        Me.txtBefore.Size = New System.Drawing.Size(224, 19)
        Me.txtBefore.TabIndex = 2
        Me.txtBefore.Text = "txtBefore"
        '
        'txtAfter
        '
        Me.txtAfter.Location = New System.Drawing.Point(140, 68)
        Me.txtAfter.Name = "txtAfter"
        Me.txtAfter.Size = New System.Drawing.Size(224, 19)
        Me.txtAfter.TabIndex = 5
        Me.txtAfter.Text = "txtAfter"
        '
        'btnNextFind
        '
        Me.btnNextFind.Location = New System.Drawing.Point(380, 12)
        Me.btnNextFind.Name = "btnNextFind"
        Me.btnNextFind.Size = New System.Drawing.Size(108, 20)
        Me.btnNextFind.TabIndex = 7
        Me.btnNextFind.Text = "次を検索(&F)"
        '
        'btnReplace
        '
        Me.btnReplace.Location = New System.Drawing.Point(380, 40)
        Me.btnReplace.Name = "btnReplace"
        Me.btnReplace.Size = New System.Drawing.Size(108, 20)
        Me.btnReplace.TabIndex = 8
        Me.btnReplace.Text = "置換して次へ(&R)"
        '
        'btnReplaceAll
        '
        Me.btnReplaceAll.Location = New System.Drawing.Point(380, 68)
        Me.btnReplaceAll.Name = "btnReplaceAll"
        Me.btnReplaceAll.Size = New System.Drawing.Size(108, 20)
        Me.btnReplaceAll.TabIndex = 9
        Me.btnReplaceAll.Text = "すべて置換(&A)"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(380, 96)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(108, 20)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "キャンセル"
        '
        'chkSrcLine
        '
        Me.chkSrcLine.Location = New System.Drawing.Point(140, 36)
        Me.chkSrcLine.Name = "chkSrcLine"
        Me.chkSrcLine.Size = New System.Drawing.Size(124, 16)
        Me.chkSrcLine.TabIndex = 3
        Me.chkSrcLine.Text = "改行を置換する(&L)"
        '
        'chkDstLine
        '
        Me.chkDstLine.Location = New System.Drawing.Point(140, 92)
        Me.chkDstLine.Name = "chkDstLine"
        Me.chkDstLine.Size = New System.Drawing.Size(124, 16)
        Me.chkDstLine.TabIndex = 6
        Me.chkDstLine.Text = "改行に置換する(&I)"
        '
        'frmReplace
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(518, 135)
        Me.Controls.Add(Me.chkDstLine)
        Me.Controls.Add(Me.chkSrcLine)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnReplaceAll)
        Me.Controls.Add(Me.btnReplace)
        Me.Controls.Add(Me.btnNextFind)
        Me.Controls.Add(Me.txtAfter)
        Me.Controls.Add(Me.txtBefore)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReplace"
        Me.ShowInTaskbar = False
        Me.Text = "置換"
        Me.ResumeLayout(False)

    End Sub
End Class
