' Implements a find-and-replace dialog that works on the owner form's txtMain. The search word,
' replacement and both line-break flags live in module fields, so they survive between openings.
' The dialog must be shown with a frmMain as Owner, because Load takes fMain from it. In
' line-break mode vbCrLf stands in for the text boxes. FindWord searches forward from the end of
' the current selection and offers to wrap to the top. Replace changes the selection only when it
' already equals the search word, then moves on to the next match.
Imports System.ComponentModel
Public Class frmReplace

    ''' <summary>
    ''' Every search and replacement goes through fMain.txtMain.
    ''' </summary>
    Private fMain As frmMain

    Private Sub frmReplace_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '親フォームへの参照を得る
        fMain = Owner

        ' Restoring the saved values can fire TextChanged and CheckedChanged, which update the
        ' flags and call FormRefresh, so the buttons start in the right state.
        txtBefore.Text = strFindWord
        txtAfter.Text = strReplaceAfter
        chkSrcLine.Checked = blnLineSrc
        chkDstLine.Checked = blnLineDst

        AcceptButton = btnNextFind
        CancelButton = btnCancel
        txtBefore.Focus()
    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' The texts are stored before Dispose so the next opening shows them again.
        strFindWord = txtBefore.Text
        strReplaceAfter = txtAfter.Text
        Dispose()
    End Sub

    ''' <summary>
    ''' InStr is 1-based, so the search starts at selection end + 1 and the result is shifted back
    ''' by one. Example: in "abcabc" with "abc" selected at 0 (length 3), InStr(4, ...) returns 4,
    ''' so the new selection starts at 3.
    ''' </summary>
    Public Sub FindWord(ByVal strWord As String)
        Dim i As Integer
        Dim fText As TextBox
        Dim strDispWord As String
        Dim r, r2 As Integer

        ' The loop repeats only after the user agrees to wrap; the caret is reset to 0 and the
        ' search runs again from the top.
        Do While 1
            If strWord = vbCrLf Then
                strDispWord = "改行"
            Else
                strDispWord = strWord
            End If

            fText = fMain.txtMain

            ' When the selection already reaches the end, no search is run and the wrap prompt is
            ' shown straight away.
            If (fText.SelectionStart + fText.SelectionLength) >= fText.TextLength Then
                MessageBox.Show("下方向に """ & strDispWord & """ は見つかりませんでした", "検索", MessageBoxButtons.OK, MessageBoxIcon.Information)
                r = MessageBox.Show("先頭から再検索を行いますか？", "検索", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                Select Case r
                    Case DialogResult.Yes
                        fText.SelectionStart = 0
                        fText.SelectionLength = 0
                    Case Else
                        ' GoTo skips the Focus call below, so declining here leaves focus where it
                        ' was.
                        GoTo FIN
                End Select
            Else
                i = InStr(fText.SelectionStart + fText.SelectionLength + 1, fText.Text, strWord)

                If i > 0 Then
                    fText.SelectionStart = i - 1
                    fText.SelectionLength = strWord.Length
                    Exit Do
                Else
                    MessageBox.Show("下方向に """ & strDispWord & """ は見つかりませんでした", "検索", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    r2 = MessageBox.Show("先頭から再検索を行いますか？", "検索", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                    Select Case r2
                        Case DialogResult.Yes
                            fText.SelectionStart = 0
                            fText.SelectionLength = 0
                        Case Else
                            Exit Do
                    End Select
                End If
            End If
        Loop

        fText.Focus()
        fText = Nothing
FIN:
    End Sub

    Private Sub btnNextFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNextFind.Click
        If blnLineSrc Then
            ' Line-break mode searches for the whole line break, CR and LF.
            strFindWord = vbCrLf
        Else
            ' Stored in the module field so the next opening of the dialog restores it.
            strFindWord = txtBefore.Text
        End If

        FindWord(strFindWord)

        txtBefore.Focus()
    End Sub

    Private Sub btnReplaceAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplaceAll.Click
        ' These locals shadow the module fields, so Replace All does not change the saved search
        ' word.
        Dim strFindWord, strAfter As String

        If blnLineSrc Then
            strFindWord = vbCrLf
        Else
            strFindWord = txtBefore.Text
        End If

        If blnLineDst Then
            '改行を置き換える
            strAfter = vbCrLf
        Else
            strAfter = txtAfter.Text
        End If

        ' Replace substitutes every occurrence at once; assigning Text drops the current
        ' selection.
        fMain.txtMain.Text = Replace(fMain.txtMain.Text, strFindWord, strAfter)
    End Sub

    Private Sub txtBefore_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBefore.TextChanged
        Call FormRefresh()
    End Sub

    ''' <summary>
    ''' The flag, not the checkbox, is what the button handlers and FormRefresh read.
    ''' </summary>
    Private Sub chkSrcLine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSrcLine.CheckedChanged
        If chkSrcLine.Checked Then
            blnLineSrc = True
            Call FormRefresh()
        Else
            blnLineSrc = False
            Call FormRefresh()
        End If
    End Sub

    Private Sub chkDstLine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDstLine.CheckedChanged
        If chkDstLine.Checked Then
            blnLineDst = True
            Call FormRefresh()
        Else
            blnLineDst = False
            Call FormRefresh()
        End If
    End Sub

    Private Sub frmReplace_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Owner.Focus()
    End Sub

    ''' <summary>
    ''' The buttons are enabled only when there is something to search for: typed text or line-break
    ''' mode. A text box is disabled while line-break mode replaces its value.
    ''' </summary>
    Private Sub FormRefresh()
        If txtBefore.Text = "" And blnLineSrc = False Then
            btnNextFind.Enabled = False
            btnReplace.Enabled = False
            btnReplaceAll.Enabled = False
        Else
            btnNextFind.Enabled = True
            btnReplace.Enabled = True
            btnReplaceAll.Enabled = True
        End If

        If blnLineSrc Then
            txtBefore.Enabled = False
        Else
            txtBefore.Enabled = True
        End If

        If blnLineDst Then
            txtAfter.Enabled = False
        Else
            txtAfter.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The first click on a fresh selection only finds the word; later clicks replace the selected
    ''' match and then select the next one.
    ''' </summary>
    Private Sub btnReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplace.Click
        Dim strFindWord, strAfter As String

        If blnLineSrc Then
            strFindWord = vbCrLf
        Else
            strFindWord = txtBefore.Text
        End If

        If blnLineDst Then
            strAfter = vbCrLf
        Else
            strAfter = txtAfter.Text
        End If

        If strFindWord = vbCrLf Then
            If fMain.txtMain.SelectedText = vbCrLf Then
                fMain.txtMain.SelectedText = strAfter
                FindWord(strFindWord)

                txtBefore.Focus()
            Else
                FindWord(strFindWord)

                txtBefore.Focus()
            End If
        Else
            ' Checking the selection keeps Replace from overwriting text that the user selected by
            ' hand.
            If fMain.txtMain.SelectedText = strFindWord Then
                fMain.txtMain.SelectedText = strAfter
                FindWord(strFindWord)

                txtBefore.Focus()
            Else
                FindWord(strFindWord)

                txtBefore.Focus()
            End If
        End If
    End Sub
End Class
