' Shows a background picture behind the form passed to the constructor. It makes that form an
' owned form, so the main form stays above this one. The picture box is refit to this form on load
' and on every layout pass.
Option Explicit On

Public Class frmBack

    Public Sub New(ByVal form1 As Form)
        MyBase.New()

        fMain = form1

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Public fMain As Form

    '背景画像フォームロード処理
    Private Sub frmBack_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Call BackImageSizemodeChange()

        'リフレッシュ
        Call FormRefresh()

        Call AddOwnedForm(fMain)
    End Sub

    Private Sub frmBack_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
        Call FormRefresh()
    End Sub

    Private Sub FormRefresh()
        Call BackImageSizemodeChange()

        'リフレッシュ
        picBackImage.Width = Me.Width - 10
        ' For example, an 800x600 form gives a 790x550 picture box, because of the fixed 10 and 50
        ' pixel margins.
        picBackImage.Height = Me.Height - 50
    End Sub

    Private Sub frmBack_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' Follows the main form into the minimized state and then hands focus back to it, so this
        ' form never stays active.
        If fMain.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Minimized
        End If
        fMain.Focus()
    End Sub

    Private Sub BackImageSizemodeChange()
        ' Zoom keeps the image's aspect ratio, while StretchImage fills the box and may distort
        ' the image.
        If blnImgSizeLock Then
            picBackImage.SizeMode = PictureBoxSizeMode.Zoom
        Else
            picBackImage.SizeMode = PictureBoxSizeMode.StretchImage
        End If
    End Sub

End Class
