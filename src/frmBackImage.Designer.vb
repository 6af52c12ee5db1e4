Partial Class frmBackImage
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBackImageFile As System.Windows.Forms.TextBox
    Friend WithEvents btnReference As System.Windows.Forms.Button
    Friend WithEvents btnDefault As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents chkSizeLock As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtBackImageFile = New System.Windows.Forms.TextBox
        Me.btnReference = New System.Windows.Forms.Button
        Me.btnDefault = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.chkSizeLock = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(116, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "背景に表示する画像："
        '
        'txtBackImageFile
        '
        Me.txtBackImageFile.Location = New System.Drawing.Point(128, 20)
        Me.txtBackImageFile.Name = "txtBackImageFile"
        Me.txtBackImageFile.Size = New System.Drawing.Size(248, 19)
        Me.txtBackImageFile.TabIndex = 1
        Me.txtBackImageFile.Text = "txtBackImageFile"
        '
        'btnReference
        '
        Me.btnReference.Location = New System.Drawing.Point(384, 20)
        Me.btnReference.Name = "btnReference"
        Me.btnReference.Size = New System.Drawing.Size(44, 20)
        Me.btnReference.TabIndex = 2
        Me.btnReference.Text = "参照"
        '
        'btnDefault
        '
        Me.btnDefault.Location = New System.Drawing.Point(118, 73)
        Me.btnDefault.Name = "btnDefault"
        Me.btnDefault.Size = New System.Drawing.Size(104, 24)
        Me.btnDefault.TabIndex = 3
        Me.btnDefault.Text = "初期画像に戻す"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(228, 73)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "O K"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(332, 73)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "キャンセル"
        '
        'chkSizeLock
        '
        Me.chkSizeLock.AutoSize = True
        Me.chkSizeLock.Location = New System.Drawing.Point(128, 45)
        Me.chkSizeLock.Name = "chkSizeLock"
        Me.chkSizeLock.Size = New System.Drawing.Size(160, 16)
        Me.chkSizeLock.TabIndex = 6
        Me.chkSizeLock.Text = "画像の縦横比を維持する(&L)"
        Me.chkSizeLock.UseVisualStyleBackColor = True
        '
        'frmBackImage
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(446, 119)
        Me.Controls.Add(Me.chkSizeLock)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnDefault)
        Me.Controls.Add(Me.btnReference)
        Me.Controls.Add(Me.txtBackImageFile)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmBackImage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmBackImage"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
