''' <summary>
''' HTML preview window. frmMain writes the text to html_preview.tmp and hands it to wbMain on
''' every change while blnHTMLPreviewOn is True.
''' </summary>
Public Class frmHTML

    Private Sub frmHTML_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' 閉じたらリアルタイムプレビューも終了し、次回は新しいウィンドウを開く
        blnHTMLPreviewOn = False
    End Sub
End Class
