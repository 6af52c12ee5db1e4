Imports System.IO

''' <summary>Jobs of the Edit menu, the context menu, drops, the window and the public calls (JOBS.md 10-12, 19-22).</summary>
Public Class EditTests

    Private Function Owned(Of T As Form)(f As Form) As T
        Return f.OwnedForms.OfType(Of T)().Last()
    End Function

    <Fact>
    Public Sub EditMenuFollowsStateAndEdits()
        Dim f = NewMain()
        Popup(f, "mnuEdit")
        Assert.False(Menu(f, "mnuFind").Enabled Or Menu(f, "mnuCut").Enabled Or Menu(f, "mnuCopy").Enabled Or Menu(f, "mnuDelete").Enabled)
        Type(f, "abc def")
        Txt(f).Select(0, 3)
        Popup(f, "mnuEdit")
        Assert.True(Menu(f, "mnuFind").Enabled And Menu(f, "mnuNext").Enabled And Menu(f, "mnuCut").Enabled And Menu(f, "mnuCopy").Enabled And Menu(f, "mnuDelete").Enabled)
        Click(f, "mnuCopy")
        Assert.Equal("abc", Clipboard.GetText())
        Popup(f, "mnuEdit")
        Assert.True(Menu(f, "mnuPaste").Enabled)
        Click(f, "mnuDelete")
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
        Click(f, "mnuInputDate")
        Assert.Matches("^[0-2][0-9]:[0-5][0-9] $", Txt(f).Text)
    End Sub

    <Fact>
    Public Sub ContextMenuUndoIsOneShot()
        Dim f = NewMain()
        Type(f, "one")
        Type(f, " two")
        Dim popup = Sub() CallHidden(f.Controls(0).ContextMenu, "OnPopup", EventArgs.Empty)
        popup()
        Assert.True(Menu(f, "cmnUndo").Enabled)
        Click(f, "cmnUndo")
        Dim afterUndo = Txt(f).Text
        Assert.NotEqual("one two", afterUndo)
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
End Class
