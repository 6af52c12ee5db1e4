''' <summary>
''' Find dialog that works on the owner's txtMain. The search text lives in strFindWord, so it
''' carries over between openings and Find Next (F3) goes on with it.
''' </summary>
Public Class frmFind

    Private fMain As frmMain

    Private Sub frmFind_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '親フォームへの参照を得る
        fMain = Owner

        txtFind.Text = strFindWord
        Call FormRefresh()

        ' Enter runs "find next" and Esc cancels.
        AcceptButton = btnNextFind
        CancelButton = btnCancel
        txtFind.Focus()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub btnNextFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNextFind.Click
        strFindWord = txtFind.Text
        fMain.FindWord(strFindWord)

        txtFind.Focus()
    End Sub

    Private Sub txtFind_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFind.TextChanged
        Call FormRefresh()
    End Sub

    Private Sub frmFind_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Owner.Focus()
    End Sub

    Private Sub FormRefresh()
        ' 検索する文字列がなければ検索できない
        If txtFind.Text = "" Then
            btnNextFind.Enabled = False
        Else
            btnNextFind.Enabled = True
        End If
    End Sub
End Class
