Imports System.IO

''' <summary>Jobs of the File menu and the start (JOBS.md 1-9).</summary>
Public Class FileTests
    ''' <summary>
    ''' The config file of the program running inside this test process, kept in its startup folder.
    ''' </summary>
    Private ReadOnly Ini As String = Path.Combine(Dir, "NetaPad.ini")

    <Fact>
    Public Sub StartShowsMainOverBackgroundWithDefaults()
        Dim f = NewMain()
        Assert.Equal("無題 - ネタエディタ", f.Text)
        Assert.True(f.fBack.Visible)
        ' The picture box must show the very Bitmap held in bmpDefaultImage, not another instance.
        Assert.Same(GetVar("bmpDefaultImage"), Member(f.fBack, "picBackImage").Image)
        Assert.Equal(480, f.Width)
        Assert.Equal(400, f.Height)
        Assert.Equal(0.7, f.Opacity, 2)
        Assert.Equal("", Txt(f).Text)
    End Sub

    <Fact>
    Public Sub ConfigSavedIsReadBack()
        SetVar("strBackImageFile", "/tmp/x.png")
        SetVar("intDefaultWindowWidth", 512)
        SetVar("intDefaultWindowHeight", 333)
        SetVar("blnNoBackImage", True)
        SetVar("blnImgSizeLock", False)
        CallModule("SaveConfig")
        ' Zeroing one value first shows that LoadConfig really reads 512 back from the file.
        SetVar("intDefaultWindowWidth", 0)
        Dim lines = File.ReadAllLines(Ini, Sjis)
        ' Line order: picture path, width, height, no-picture flag, size-lock flag and an empty
        ' line, then a note line.
        Assert.Equal({"/tmp/x.png", "512", "333", "True", "False", ""}, lines.Take(6).ToArray())
        Assert.Contains("直接編集しないでください", lines(6))
        CallModule("LoadConfig")
        Assert.Equal({"/tmp/x.png", 512, 333, True, False},
                     {GetVar("strBackImageFile"), GetVar("intDefaultWindowWidth"), GetVar("intDefaultWindowHeight"), GetVar("blnNoBackImage"), GetVar("blnImgSizeLock")})
        ' Without the file, LoadConfig falls back to the defaults, with size lock on.
        File.Delete(Ini)
        CallModule("LoadConfig")
        Assert.Equal({"<default>", 480, 400, False, True},
                     {GetVar("strBackImageFile"), GetVar("intDefaultWindowWidth"), GetVar("intDefaultWindowHeight"), GetVar("blnNoBackImage"), GetVar("blnImgSizeLock")})
    End Sub

    <Fact>
    Public Sub BrokenConfigShowsErrorAndEnds()
        ' A width line that is not a number; this runs as its own process because the error path
        ' ends it.
        Dim p = Start("<default>" & vbCrLf & "wide" & vbCrLf)
        Dim box = WaitWindow("ネタエディタ")
        Assert.NotEqual("", box)
        ' Return answers the error box, titled with the program name, after which the program must
        ' quit.
        Keys(box, "Return")
        Assert.True(p.WaitForExit(10000))
    End Sub

    <Fact>
    Public Sub CommandLineFileOpensAndClosesWithoutPrompt()
        File.WriteAllText("cmd.txt", "こんにちは" & vbCrLf & "second", Sjis)
        Dim p = Start(Nothing, "cmd.txt")
        ' alt+f x exits through the File menu; an unchanged opened file must quit with no save
        ' prompt.
        Keys(WaitWindow("cmd.txt - ネタエディタ"), "alt+f x")
        Assert.True(p.WaitForExit(10000))
    End Sub

    <Fact>
    Public Sub NewAsksToSaveChangedText()
        Dim f = NewMain()
        Type(f, "memo")
        ' Cancel at the save prompt keeps the text and skips New.
        Answer(Press("Cancel"))
        Click(f, "mnuNew")
        Assert.Equal("memo", Txt(f).Text)
        Answer(Press("Yes"), Press("Cancel"))
        Click(f, "mnuNew")
        Assert.Equal("memo", Txt(f).Text)
        Dim name = Path.Combine(Dir, "new.txt")
        File.Delete(name)
        Answer(Press("Yes"), Choose(name, "Save"))
        Click(f, "mnuNew")
        Assert.Equal({"memo", ""}, {File.ReadAllText(name, Sjis), Txt(f).Text})
        Assert.Equal("無題 - ネタエディタ", f.Text)
        Type(f, "x")
        Answer(Press("No"))
        Click(f, "mnuNew")
        Assert.Equal("", Txt(f).Text)
        ' Six modal windows in all: one prompt, two prompts each followed by a save dialog, and
        ' one more prompt; New on unchanged text asks nothing.
        Assert.Equal(6, Boxes.Count)
        Click(f, "mnuNew")
        Assert.Equal(6, Boxes.Count)
    End Sub

    <Fact>
    Public Sub ThemeWordsSwitchMenusTitleAndVersion()
        Dim f = NewMain()
        Type(f, "ゾンビ")
        Answer(Press("No"))
        ' The word in the text when New runs picks the theme, even though the text is then
        ' discarded: name, version, title and menu captions all change.
        Click(f, "mnuNew")
        Assert.Equal({"ゾンビエディタ", "9999"}, {GetVar("strSoftName"), GetVar("strSoftVersion")})
        Assert.Equal("無題 - ゾンビエディタ", f.Text)
        Assert.Equal("う゛ぁい～ぐ～(&F)", Menu(f, "mnuFile").Text)
        Type(f, "キザ")
        Answer(Press("No"))
        Click(f, "mnuNew")
        Assert.Equal("キザエディタ", GetVar("strSoftName"))
        Assert.Equal("思い出(&F)", Menu(f, "mnuFile").Text)
        Assert.Equal("元に戻す(&U)", Menu(f, "cmnUndo").Text)
    End Sub

    <Fact>
    Public Sub OpenReadsShiftJisFile()
        Dim f = NewMain()
        Dim name = Path.Combine(Dir, "open.txt")
        File.WriteAllText(name, "日本語の行" & vbCrLf & "二行目", Sjis)
        Type(f, "draft")
        Answer(Press("Yes"), Press("Cancel"))
        Click(f, "mnuOpen")
        ' Yes at the prompt opens the save dialog for the untitled text; cancelling it stops
        ' before any open dialog appears.
        Assert.Equal(2, Boxes.Count)
        Answer(Press("No"), Press("Cancel"))
        Click(f, "mnuOpen")
        ' No, then Cancel in the open dialog, leaves the text and its changed flag as they were.
        Assert.Equal("draft", Txt(f).Text)
        Assert.True(GetVar("blnChange"))
        Answer(Press("No"), Choose(name, "Open"))
        Click(f, "mnuOpen")
        Assert.Equal("日本語の行" & vbCrLf & "二行目", Txt(f).Text)
        Assert.Equal("open.txt - ネタエディタ", f.Text)
        Assert.False(GetVar("blnChange"))
    End Sub

    <Fact>
    Public Sub SaveAsThenSaveWriteShiftJis()
        Dim f = NewMain()
        Dim name = Path.Combine(Dir, "saved.txt")
        File.Delete(name)
        Type(f, "保存テスト")
        Answer(Choose(name, "Save"))
        ' Untitled text makes Save ask for a name, and the file is written as Shift-JIS.
        Click(f, "mnuSave")
        Assert.Equal("保存テスト", File.ReadAllText(name, Sjis))
        Assert.Equal("saved.txt - ネタエディタ", f.Text)
        Assert.False(GetVar("blnChange"))
        Type(f, "２")
        Click(f, "mnuSave")
        ' Once the text is named, Save writes at once without opening a dialog.
        Assert.Equal(1, Boxes.Count)
        Assert.Equal("保存テスト２", File.ReadAllText(name, Sjis))
        Txt(f).Text = ""
        Answer(Choose(name, "Open"))
        Click(f, "mnuOpen")
        Assert.Equal("保存テスト２", Txt(f).Text)
    End Sub

    <Fact>
    Public Sub CancelledSaveAsKeepsUnsaved()
        Dim f = NewMain()
        Type(f, "x")
        Answer(Press("Cancel"))
        ' Save-and-exit on untitled text opens the save dialog; cancelling it keeps the window,
        ' the name and the changed flag.
        Click(f, "mnuSaveEnd")
        Assert.True(f.Visible)
        Assert.Equal("無題", GetVar("strNowFile"))
        Assert.True(GetVar("blnChange"))
    End Sub

    <Fact>
    Public Sub CurrentSizeBecomesDefault()
        Dim f = NewMain()
        f.Width = 520
        f.Height = 350
        Click(f, "mnuSetDefaultWindow")
        ' mnuSetDefaultWindow wrote NetaPad.ini, which is kept here so the new window opens at
        ' that size.
        Dim g = NewMain(keepConfig:=True)
        Assert.Equal(520, g.Width)
        Assert.Equal(350, g.Height)
    End Sub

    <Fact>
    Public Sub ClosingChangedTextAsksAndCancelKeepsWindow()
        Dim f = NewMain()
        Type(f, "unsaved")
        Answer(Press("Cancel"))
        f.Close()
        Application.DoEvents()
        Assert.True(f.Visible)
        Assert.Equal("ネタエディタ|ファイル ""無題"" の内容は変更されています。" & vbCrLf & "変更を保存しますか？", Boxes(0))
    End Sub

    <Fact>
    Public Sub SaveAndExitSavesRemovesTempFilesAndSavesSettings()
        File.WriteAllText("exit.txt", "最初", Sjis)
        ' Leftover temp files are made first, so that their removal on exit can be seen.
        File.WriteAllText("grep_result.txt", "old")
        File.WriteAllText("html_preview.tmp", "old")
        Dim p = Start(Nothing, "exit.txt")
        Dim w = WaitWindow("exit.txt - ネタエディタ")
        ' ctrl+End puts the caret at the end, x is typed, and ctrl+e saves and exits, ending the
        ' process.
        Keys(w, "ctrl+End x ctrl+e")
        Assert.True(p.WaitForExit(10000))
        Assert.Equal("最初x", File.ReadAllText("exit.txt", Sjis))
        Assert.False(File.Exists("grep_result.txt") Or File.Exists("html_preview.tmp"))
        Assert.Equal("<default>", File.ReadAllLines("NetaPad.ini", Sjis)(0))
    End Sub
End Class
