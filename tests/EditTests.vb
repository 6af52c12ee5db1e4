Imports System.IO

''' <summary>Jobs of the Edit menu, the context menu, drops, the window and the public calls (JOBS.md 10-12, 19-22).</summary>
Public Class EditTests

    ''' <summary>
    ''' Takes the newest owned window of the type, so that a reopened dialog is found rather than an
    ''' earlier one.
    ''' </summary>
    Private Function Owned(Of T As Form)(f As Form) As T
        Return f.OwnedForms.OfType(Of T)().Last()
    End Function

    <Fact>
    Public Sub EditMenuFollowsStateAndEdits()
        Dim f = NewMain()
        ' An empty clipboard keeps Paste disabled in the first check and makes the first paste
        ' insert nothing, so the text is exactly what is typed next.
        Clipboard.Clear()
        ' The Enabled states are checked after OnPopup has run, the point at which a user would
        ' see them.
        Popup(f, "mnuEdit")
        Assert.False(Menu(f, "mnuFind").Enabled Or Menu(f, "mnuCut").Enabled Or Menu(f, "mnuCopy").Enabled Or Menu(f, "mnuDelete").Enabled Or Menu(f, "mnuPaste").Enabled)
        Click(f, "mnuPaste")
        Type(f, "abc def")
        Txt(f).Select(0, 3)
        Popup(f, "mnuEdit")
        ' With text and a selection every item is on; mnuNext is left out of the empty-text check
        ' above.
        Assert.True(Menu(f, "mnuFind").Enabled And Menu(f, "mnuNext").Enabled And Menu(f, "mnuCut").Enabled And Menu(f, "mnuCopy").Enabled And Menu(f, "mnuDelete").Enabled)
        Click(f, "mnuCopy")
        Assert.Equal("abc", Clipboard.GetText())
        Popup(f, "mnuEdit")
        Assert.True(Menu(f, "mnuPaste").Enabled)
        Click(f, "mnuDelete")
        ' Delete removes only the selected "abc" and leaves the caret at 0, where the next paste
        ' puts it back.
        Assert.Equal(" def", Txt(f).Text)
        Click(f, "mnuPaste")
        Assert.Equal("abc def", Txt(f).Text)
        Txt(f).Select(4, 3)
        Click(f, "mnuCut")
        Assert.Equal("abc ", Txt(f).Text)
        Assert.Equal("def", Clipboard.GetText())
        Popup(f, "mnuEdit")
        Assert.True(Menu(f, "mnuUndo").Enabled)
        Click(f, "mnuUndo")
        Assert.Equal("abc def", Txt(f).Text)
        Click(f, "mnuAllSelect")
        Assert.Equal("abc def", Txt(f).SelectedText)
        ' Everything is selected, so the inserted time replaces all the text: a two-digit hour and
        ' minute, then a space.
        Click(f, "mnuInputDate")
        Assert.Matches("^[0-2][0-9]:[0-5][0-9] $", Txt(f).Text)
    End Sub

    <Fact>
    Public Sub ContextMenuUndoIsOneShot()
        Dim f = NewMain()
        Clipboard.Clear()
        Click(f, "cmnPaste")
        Type(f, "one")
        Type(f, " two")
        Dim popup = Sub() CallHidden(f.Controls(0).ContextMenu, "OnPopup", EventArgs.Empty)
        popup()
        Assert.True(Menu(f, "cmnUndo").Enabled)
        Click(f, "cmnUndo")
        Dim afterUndo = Txt(f).Text
        Assert.NotEqual("one two", afterUndo)
        ' A second Undo must not redo: the text stays as after the first, and the item is disabled
        ' at the next popup.
        Click(f, "cmnUndo")
        Assert.Equal(afterUndo, Txt(f).Text)
        popup()
        Assert.False(Menu(f, "cmnUndo").Enabled)
        Txt(f).Text = "abc"
        Click(f, "cmnAllSelect")
        Click(f, "cmnCopy")
        Click(f, "cmnDelete")
        Assert.Equal("", Txt(f).Text)
        Click(f, "cmnPaste")
        Click(f, "cmnPaste")
        Txt(f).Select(0, 3)
        Click(f, "cmnCut")
        Assert.Equal("abc", Txt(f).Text)
        Assert.Equal("abc", Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub FindSelectsEachHitThenOffersTheTop()
        Dim f = NewMain()
        Type(f, "apple one" & vbCrLf & "banana apple")
        ' The caret at 0 makes the search start at the top, so the first hit is the "apple" at 0.
        Txt(f).Select(0, 0)
        Click(f, "mnuFind")
        Dim d = Owned(Of frmFind)(f)
        Dim btn As Button = Member(d, "btnNextFind")
        Assert.False(btn.Enabled)
        Member(d, "txtFind").Text = "apple"
        btn.PerformClick()
        Assert.Equal(0, Txt(f).SelectionStart)
        btn.PerformClick()
        Assert.Equal(Txt(f).Text.LastIndexOf("apple"), Txt(f).SelectionStart)
        ' Past the last hit two boxes open in turn: OK closes the not-found notice and Yes
        ' restarts from the top, selecting 0 again.
        Answer(Press("OK"), Press("Yes"))
        btn.PerformClick()
        Assert.Equal({"検索|下方向に ""apple"" は見つかりませんでした", "検索|先頭から再検索を行いますか？"}, Boxes)
        Assert.Equal(0, Txt(f).SelectionStart)
        d.Close()
        ' The kept strFindWord lets this item search without the dialog, moving from the hit at 0
        ' to the last one and opening no box.
        Click(f, "mnuNext")
        Assert.Equal("apple", Txt(f).SelectedText)
        Assert.Equal(Txt(f).Text.LastIndexOf("apple"), Txt(f).SelectionStart)
        Assert.Equal(2, Boxes.Count)
    End Sub

    <Fact>
    Public Sub FindNextWithoutWordOpensDialog()
        Dim f = NewMain()
        Type(f, "text")
        Click(f, "mnuNext")
        Dim d = Owned(Of frmFind)(f)
        Assert.Equal("", Member(d, "txtFind").Text)
        ' For "zzz" the not-found notice is closed with OK and the restart question refused with
        ' No, which leaves the text alone.
        Answer(Press("OK"), Press("No"))
        Member(d, "txtFind").Text = "zzz"
        Member(d, "btnNextFind").PerformClick()
        Assert.Equal("zzz", GetVar("strFindWord"))
        Assert.Equal(2, Boxes.Count)
        Assert.Equal("text", Txt(f).Text)
    End Sub

    <Fact>
    Public Sub ReplaceAllAndValuesKeptBetweenOpenings()
        Dim f = NewMain()
        Type(f, "apple pie, apple tart")
        Click(f, "mnuReplace")
        Dim d = Owned(Of frmReplace)(f)
        Member(d, "txtBefore").Text = "apple"
        Member(d, "txtAfter").Text = "pear"
        Member(d, "btnReplaceAll").PerformClick()
        Assert.Equal("pear pie, pear tart", Txt(f).Text)
        Member(d, "btnCancel").PerformClick()
        Click(f, "mnuReplace")
        d = Owned(Of frmReplace)(f)
        ' Both fields come back on the second opening, although the first was closed with Cancel.
        Assert.Equal("apple", Member(d, "txtBefore").Text)
        Assert.Equal("pear", Member(d, "txtAfter").Text)
    End Sub

    <Fact>
    Public Sub ReplaceFindsFirstThenReplacesAndMovesOn()
        Dim f = NewMain()
        Type(f, "a-b-c")
        Txt(f).Select(0, 0)
        Click(f, "mnuReplace")
        Dim d = Owned(Of frmReplace)(f)
        Member(d, "txtBefore").Text = "-"
        Member(d, "txtAfter").Text = "+"
        Dim replaceNext As Button = Member(d, "btnReplace")
        ' With the caret at 0 the first click only selects the "-" at 1; the text is still
        ' unchanged.
        replaceNext.PerformClick()
        Assert.Equal("a-b-c", Txt(f).Text)
        Assert.Equal(1, Txt(f).SelectionStart)
        ' The second click replaces that selection with "+" and selects the next "-", at 3.
        replaceNext.PerformClick()
        Assert.Equal("a+b-c", Txt(f).Text)
        Assert.Equal(3, Txt(f).SelectionStart)
        Member(d, "txtBefore").Text = ""
        Assert.False(replaceNext.Enabled)
    End Sub

    <Fact>
    Public Sub ReplaceLineBreakModes()
        Dim f = NewMain()
        Type(f, "a,b,c")
        Click(f, "mnuReplace")
        Dim d = Owned(Of frmReplace)(f)
        Member(d, "txtBefore").Text = ","
        ' With this box the replacement is a line break, so txtAfter is disabled and its text
        ' ignored.
        Member(d, "chkDstLine").Checked = True
        Assert.False(Member(d, "txtAfter").Enabled)
        Member(d, "btnReplaceAll").PerformClick()
        Assert.Equal("a" & vbCrLf & "b" & vbCrLf & "c", Txt(f).Text)
        Member(d, "chkDstLine").Checked = False
        Member(d, "txtAfter").Text = "|"
        ' Now line breaks are searched for: txtBefore is disabled, and each CRLF is one hit, found
        ' by one click and replaced by the next.
        Member(d, "chkSrcLine").Checked = True
        Assert.False(Member(d, "txtBefore").Enabled)
        Txt(f).Select(0, 0)
        Member(d, "btnReplace").PerformClick()
        Member(d, "btnReplace").PerformClick()
        Assert.Equal("a|b" & vbCrLf & "c", Txt(f).Text)
        Member(d, "btnReplaceAll").PerformClick()
        Assert.Equal("a|b|c", Txt(f).Text)
        Member(d, "btnCancel").PerformClick()
        ' The line-break choice outlives the dialog in blnLineSrc, even after Cancel.
        Assert.True(GetVar("blnLineSrc"))
    End Sub

    <Fact>
    Public Sub DroppedFileOpens()
        Dim f = NewMain()
        Type(f, "edit")
        Dim name = Path.Combine(Dir, "drop.txt")
        File.WriteAllText(name, "落とした", Sjis)
        ' A file drop that offers every effect with None chosen; OnDragEnter must set Copy for it.
        Dim files As New DragEventArgs(New DataObject(DataFormats.FileDrop, {name}), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
        CallHidden(Txt(f), "OnDragEnter", files)
        Assert.Equal(DragDropEffects.Copy, files.Effect)
        ' The typed text counts as changed, so each drop asks first; Cancel keeps the edit, and No
        ' discards it and opens the file.
        Answer(Press("Cancel"))
        CallHidden(Txt(f), "OnDragDrop", files)
        Assert.Equal("edit", Txt(f).Text)
        Answer(Press("No"))
        CallHidden(Txt(f), "OnDragDrop", files)
        Assert.Equal("落とした", Txt(f).Text)
        Assert.Equal(2, Boxes.Count)
        ' The title uses the file name without its folder, and the opened text counts as
        ' unchanged.
        Assert.Equal("drop.txt - ネタエディタ", f.Text)
        Assert.False(GetVar("blnChange"))
        Dim text As New DragEventArgs(New DataObject(DataFormats.Text, "x"), 0, 0, 0, DragDropEffects.All, DragDropEffects.Copy)
        CallHidden(Txt(f), "OnDragEnter", text)
        Assert.Equal(DragDropEffects.None, text.Effect)
    End Sub

    <Fact>
    Public Sub BackgroundFollowsAndWidthStaysAtLeast310()
        Dim f = NewMain()
        f.Location = New Drawing.Point(40, 30)
        f.Size = New Drawing.Size(400, 300)
        Application.DoEvents()
        Assert.Equal(f.Bounds, f.fBack.Bounds)
        ' At 400 by 300 the text box is 8 pixels narrower and 46 shorter than the window: 392 and
        ' 254.
        Assert.Equal(392, Txt(f).Width)
        Assert.Equal(254, Txt(f).Height)
        ' A width of 200 is raised to the minimum of 310; the background follows, and the text box
        ' becomes 310 - 8 = 302.
        f.Width = 200
        Application.DoEvents()
        Assert.Equal(310, f.Width)
        Assert.Equal(310, f.fBack.Width)
        Assert.Equal(302, Txt(f).Width)
    End Sub

    <Fact>
    Public Sub CaretRowColumnAndJumpToLine()
        Dim f = NewMain()
        Txt(f).Text = "ab" & vbCrLf & "cd" & vbCrLf & "ef"
        Dim row, col As Integer
        ' Offsets run a 0, b 1, CRLF 2-3, c 4, d 5, CRLF 6-7, e 8, f 9; offset 6 is row 2, column
        ' 6 - 4 + 1 = 3, and offset 9 is row 3, column 2.
        For Each c In {New With {.At = 0, .Row = 1, .Col = 1}, New With {.At = 6, .Row = 2, .Col = 3}, New With {.At = 9, .Row = 3, .Col = 2}}
            Txt(f).Select(c.At, 0)
            f.NowPos(row, col)
            Assert.Equal({c.Row, c.Col}, {row, col})
        Next
        f.JumpToLine(3)
        Txt(f).SelectionLength = 2
        Assert.Equal("ef", Txt(f).SelectedText)
        ' Too high a line number lands at the start of the last line (8), and too low a number at
        ' 0.
        f.JumpToLine(9)
        Assert.Equal(8, Txt(f).SelectionStart)
        f.JumpToLine(0)
        Assert.Equal(0, Txt(f).SelectionStart)
    End Sub
End Class
