''' <summary>
''' Grep dialog. OK stores the word and the "lines without a match" choice in strGrep and
''' blnNotHit, which mnuGrep_Click hands to grep.
''' </summary>
Public Class frmGrep

    Private Sub frmGrep_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtGrep.Text = strGrep
        chkNotHit.Checked = blnNotHit

        ' Enter is OK and Esc cancels.
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    'OKボタンクリック処理
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The OK button's DialogResult then closes the dialog.
        strGrep = txtGrep.Text
        blnNotHit = chkNotHit.Checked
    End Sub
End Class
