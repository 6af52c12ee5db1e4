Imports System.IO

''' <summary>Jobs of the View, Tools and Help menus (JOBS.md 13-18).</summary>
Public Class ViewToolTests

    <Fact>
    Public Sub WordWrapToggles()
        Dim f = NewMain()
        Click(f, "mnuWordWrap")
        ' Popup refreshes the check mark, so it is compared only after the menu has been opened.
        Popup(f, "mnuView")
        Assert.True(Txt(f).WordWrap And Menu(f, "mnuWordWrap").Checked)
        Click(f, "mnuWordWrap")
        Popup(f, "mnuView")
        Assert.False(Txt(f).WordWrap Or Menu(f, "mnuWordWrap").Checked)
    End Sub

    <Fact>
    Public Sub BackgroundPictureChangedAndSaved()
        Dim f = NewMain()
        Dim png = Path.Combine(Dir, "back.png")
        Using b As New Drawing.Bitmap(8, 6)
            b.Save(png, Drawing.Imaging.ImageFormat.Png)
        End Using
        ' BeginInvoke lets this timer tick return before the button that opens the file dialog is
        ' pressed, so that the dialog can be answered by the next queued action.
        Answer(Sub(d)
                   Assert.Equal("<default>", Member(d, "txtBackImageFile").Text)
                   Member(d, "chkSizeLock").Checked = False
                   d.BeginInvoke(Sub()
                                     Press("参照")(d)
                                     Press("O K")(d)
                                 End Sub)
               End Sub, Choose(png, "Open"))
        Click(f, "mnuBackImageChange")
        Dim pic As PictureBox = Member(f.fBack, "picBackImage")
        Assert.Equal(8, pic.Image.Width)
        Assert.Equal({png, "False"}, File.ReadAllLines(Path.Combine(Dir, "NetaPad.ini"), Sjis).Where(Function(l, i) i = 0 Or i = 4))
        Answer(Sub(d)
                   ' Restoring the default puts back the shared default bitmap and writes
                   ' "<default>" again.
                   Press("初期画像に戻す")(d)
                   Press("O K")(d)
               End Sub)
        Click(f, "mnuBackImageChange")
        Assert.Same(GetVar("bmpDefaultImage"), pic.Image)
        Assert.Equal("<default>", File.ReadAllLines(Path.Combine(Dir, "NetaPad.ini"), Sjis)(0))
    End Sub

    <Fact>
    Public Sub MissingPictureFallsBackWithError()
        Dim f = NewMain()
        SetVar("strBackImageFile", Path.Combine(Dir, "gone.png"))
        ' The settings dialog is cancelled first; the error box that follows is the second modal
        ' window, so it sits at Boxes(1).
        Answer(Press("キャンセル"), Press("OK"))
        Click(f, "mnuBackImageChange")
        Assert.Equal("エラー|背景画像に指定されたファイルが見つかりません。" & vbCrLf & "背景画像は、初期設定に戻ります。", Boxes(1))
        ' The missing path is replaced by the default, both in the stored value and on screen.
        Assert.Equal("<default>", GetVar("strBackImageFile"))
        Assert.Same(GetVar("bmpDefaultImage"), Member(f.fBack, "picBackImage").Image)
    End Sub

    <Fact>
    Public Sub HidingBackgroundMakesEditorOpaque()
        Dim f = NewMain()
        ' Without the picture the editor turns fully opaque, gets a taskbar button and disables
        ' choosing a picture; turning it back on reverses all of these.
        Click(f, "mnuNoBackImage")
        Assert.False(f.fBack.Visible)
        Assert.Equal(1.0, f.Opacity)
        Assert.True(f.ShowInTaskbar And Menu(f, "mnuNoBackImage").Checked)
        Assert.False(Menu(f, "mnuBackImageChange").Enabled)
        Click(f, "mnuNoBackImage")
        Assert.True(f.fBack.Visible And Menu(f, "mnuBackImageChange").Enabled)
        Assert.Equal(0.7, f.Opacity, 2)
        Assert.False(f.ShowInTaskbar Or Menu(f, "mnuNoBackImage").Checked)
    End Sub

    <Fact>
    Public Sub GrepShowsMatchingLinesInNewWindow()
        ' Runs as its own process because leaving the program ends the process.
        File.WriteAllText("grep.txt", "apple pie" & vbCrLf & "banana" & vbCrLf & "apple tart", Sjis)
        Dim p = Start(Nothing, "grep.txt")
        Keys(WaitWindow("grep.txt - ネタエディタ"), "ctrl+g")
        ' Return confirms the Grep dialog; the result is written to grep_result.txt and opened in
        ' another window.
        Keys(WaitWindow("Grep"), "a p p l e Return")
        Dim result = WaitWindow("grep_result.txt - ネタエディタ")
        ' Each matching line is kept, with a CRLF after it.
        Assert.Equal("apple pie" & vbCrLf & "apple tart" & vbCrLf, File.ReadAllText("grep_result.txt", Sjis))
        Keys(result, "alt+f x")
        Keys(WaitWindow("grep.txt - ネタエディタ"), "alt+f x")
        Assert.True(p.WaitForExit(10000))
        Assert.False(File.Exists("grep_result.txt"))
    End Sub

    <Fact>
    Public Sub GrepDialogValuesSelectLines()
        ' Module values prefill the dialog, and OK stores the new ones back into them.
        SetVar("strGrep", "old")
        SetVar("blnNotHit", False)
        Answer(Sub(d)
                   Assert.Equal("old", Member(d, "txtGrep").Text)
                   Member(d, "txtGrep").Text = "apple"
                   Member(d, "chkNotHit").Checked = True
                   Press("O K")(d)
               End Sub, Press("キャンセル"))
        Assert.Equal(DialogResult.OK, New frmGrep().ShowDialog())
        Assert.Equal(DialogResult.Cancel, New frmGrep().ShowDialog())
        Dim src = Path.Combine(Dir, "grep.tmp")
        File.WriteAllText(src, "apple pie" & vbCrLf & "パン" & vbCrLf & "apple tart", Sjis)
        ' With blnNotHit True, only the lines without the word are returned.
        Assert.Equal("パン" & vbCrLf, CallModule("grep", src, GetVar("strGrep"), GetVar("blnNotHit")))
        Assert.Equal("", CallModule("grep", src, "melon", False))
        ' An empty word matches every line, so the whole file comes back with a CRLF added; with
        ' blnNotHit no line is returned.
        Assert.Equal(File.ReadAllText(src, Sjis) & vbCrLf, CallModule("grep", src, "", False))
        Assert.Equal("", CallModule("grep", src, "", True))
    End Sub

    <Fact>
    Public Sub HtmlPreviewFollowsTextUntilClosed()
        Dim f = NewMain()
        Dim tmp = Path.Combine(Dir, "html_preview.tmp")
        Type(f, "<b>x</b>")
        ' Only the first opening shows a box; Boxes holds one at the end.
        Answer(Press("OK"))
        Click(f, "mnuHTMLPreview")
        Dim first = f.fHTML
        Assert.True(first.Visible)
        Assert.Equal("無題 - HTMLプレビュー", first.Text)
        Type(f, "y")
        ' Each change rewrites html_preview.tmp while the preview is open.
        Assert.Equal("<b>x</b>y", File.ReadAllText(tmp, Sjis).TrimEnd())
        first.Close()
        Application.DoEvents()
        ' After closing, blnHTMLPreviewOn is False, so typing no longer updates the file.
        Type(f, "z")
        Assert.Equal("<b>x</b>y", File.ReadAllText(tmp, Sjis).TrimEnd())
        Click(f, "mnuHTMLPreview")
        ' Reopening makes a new window and writes the text that was typed in the meantime.
        Assert.NotSame(first, f.fHTML)
        Assert.True(f.fHTML.Visible)
        Assert.Equal(1, Boxes.Count)
        Assert.Equal("<b>x</b>yz", File.ReadAllText(tmp, Sjis).TrimEnd())
    End Sub

    <Fact>
    Public Sub VersionShowsNameAndVersion()
        Dim f = NewMain()
        Answer(Press("OK"))
        Click(f, "mnuVersion")
        ' Caption and message are built from strSoftName and strSoftVersion as NewMain set them.
        Assert.Equal({"バージョン情報|ネタエディタ" & vbCrLf & "Version: 1.1.2" & vbCrLf & vbCrLf & "Presented by Example Works"}, Boxes)
    End Sub
End Class
