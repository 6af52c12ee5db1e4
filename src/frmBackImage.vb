' Dialog for choosing the background image file and whether its aspect ratio is locked. Loading
' copies the shared settings into the controls, and OK copies them back and saves the
' configuration.
Option Explicit On

Public Class frmBackImage

    Public Sub New()
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

    '初期化ボタンクリック処理
    Private Sub btnDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefault.Click
        ' OK stores this marker text unchanged as the file setting, like any path.
        txtBackImageFile.Text = "<default>"
    End Sub

    'OKボタンクリック処理
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        strBackImageFile = txtBackImageFile.Text
        blnImgSizeLock = chkSizeLock.Checked

        ' The shared values change only here; the default and browse buttons touch only the text
        ' box.
        Call SaveConfig()

    End Sub

    '参照ボタンクリック処理
    Private Sub btnReference_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReference.Click
        Dim ofd As OpenFileDialog = New OpenFileDialog

        ofd.FileName = ""
        ofd.InitialDirectory = ""
        ofd.Filter = "画像ファイル(*.jpg;*.png;*.bmp;*.gif)|*.jpg;*.png;*.bmp;*.gif|すべてのファイル(*.*)|*.*"
        ofd.FilterIndex = 1
        ofd.Title = "背景画像変更"
        ofd.RestoreDirectory = True
        ofd.CheckFileExists = True
        ofd.CheckPathExists = True

        ' The text box changes only when a file is chosen, and CheckFileExists makes the dialog
        ' refuse names of missing files.
        If ofd.ShowDialog = DialogResult.OK Then
            txtBackImageFile.Text = ofd.FileName
        End If

        ofd.Dispose()
    End Sub

    '背景画像フォームロード処理
    Private Sub frmBackImage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "背景画像変更"
        txtBackImageFile.Text = strBackImageFile
        chkSizeLock.Checked = blnImgSizeLock
    End Sub
End Class
