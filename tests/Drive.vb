Imports System.IO
Imports System.Reflection
Imports System.Text

' One thread runs every test, so that the windows of all tests share one message loop.
<Assembly: CollectionBehavior(DisableTestParallelization:=True, MaxParallelThreads:=1)>

''' <summary>
''' Drives the program as a user does: frmMain shown as My.MyApplication shows it, menu items
''' clicked, modal boxes answered by pressing their buttons, and the program started as its own
''' process under xdotool where the code ends the process.
''' </summary>
Module Drive
    Public ReadOnly Sjis As Encoding = Encoding.GetEncoding(932)
    ' Where the program in this process keeps NetaPad.ini and its temp files.
    Public ReadOnly Dir As String = Application.StartupPath
    Private ReadOnly Flags As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static
    Private ReadOnly NetaPadModule As Type = GetType(frmMain).Assembly.GetType("NetaPad.NetaPad")
    Private ReadOnly Answers As New Queue(Of Action(Of Form))
    Private ReadOnly Answered As New List(Of Form)
    ''' <summary>Caption and message of every modal window answered, as "caption|message".</summary>
    Public ReadOnly Boxes As New List(Of String)
    Private WithEvents Poll As Timer

    Function GetVar(name As String) As Object
        Return NetaPadModule.GetField(name).GetValue(Nothing)
    End Function

    Sub SetVar(name As String, value As Object)
        NetaPadModule.GetField(name).SetValue(Nothing, value)
    End Sub

    Function Member(o As Object, name As String) As Object
        Dim p = o.GetType().GetProperty(name, Flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType().GetField(name, Flags).GetValue(o)
    End Function

    Function CallHidden(o As Object, name As String, ParamArray args() As Object) As Object
        Return o.GetType().GetMethod(name, Flags).Invoke(o, args)
    End Function

    Function CallModule(name As String, ParamArray args() As Object) As Object
        Return NetaPadModule.GetMethod(name).Invoke(Nothing, args)
    End Function

    Function Txt(f As Form) As TextBox
        Return Member(f, "txtMain")
    End Function

    Function Menu(f As Form, name As String) As MenuItem
        Return Member(f, name)
    End Function

    Sub Click(f As Form, name As String)
        Menu(f, name).PerformClick()
        Application.DoEvents()
    End Sub

    Sub Popup(f As Form, name As String)
        CallHidden(Menu(f, name), "OnPopup", EventArgs.Empty)
    End Sub

    ''' <summary>Types text at the caret, as the keyboard does.</summary>
    Sub Type(f As Form, text As String)
        Txt(f).SelectedText = text
    End Sub

    ''' <summary>A new main window on a fresh start: the module's first values, and no NetaPad.ini unless kept.</summary>
    Function NewMain(Optional keepConfig As Boolean = False) As frmMain
        If Not keepConfig Then File.Delete(Path.Combine(Dir, "NetaPad.ini"))
        SetVar("blnChange", False)
        SetVar("strNowFile", "無題")
        SetVar("strSoftName", "ネタエディタ")
        SetVar("strSoftVersion", "1.1.2")
        SetVar("strFindWord", "")
        SetVar("strReplaceAfter", "")
        SetVar("blnLineSrc", False)
        SetVar("blnLineDst", False)
        SetVar("blnHTMLPreviewOn", False)
        SetVar("blnRunHTMLPreview", False)
        Answers.Clear()
        Boxes.Clear()
        Answer()
        HideEarlierWindows()
        Dim f As New frmMain()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Hides the windows of earlier tests, so that only this test's are on the screen.</summary>
    Sub HideEarlierWindows()
        For Each earlier In Application.OpenForms.Cast(Of Form)().ToList()
            earlier.Hide()
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>Answers the next modal windows, one action each, in the order they open.</summary>
    Sub Answer(ParamArray actions() As Action(Of Form))
        For Each a In actions
            Answers.Enqueue(a)
        Next
        If Poll Is Nothing Then Poll = New Timer With {.Interval = 50}
        Poll.Start()
    End Sub

    Private Sub Poll_Tick(sender As Object, e As EventArgs) Handles Poll.Tick
        For Each f As Form In Application.OpenForms
            If f.Modal AndAlso f.Visible AndAlso Not Answered.Contains(f) Then
                Answered.Add(f)
                Dim msg = f.GetType().GetField("msgbox_text", Flags)
                Boxes.Add(f.Text & "|" & If(msg Is Nothing, "", msg.GetValue(f)))
                ' A window that no test expected is closed, so that it is counted, not waited on.
                If Answers.Count > 0 Then Answers.Dequeue()(f) Else f.DialogResult = DialogResult.Cancel
                Exit For
            End If
        Next
    End Sub

    Function Find(Of T As Control)(c As Control, test As Func(Of T, Boolean)) As T
        For Each x As Control In c.Controls
            If TypeOf x Is T AndAlso test(x) Then Return x
            Dim inner = Find(Of T)(x, test)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ''' <summary>Presses the button with this caption (access keys ignored).</summary>
    Function Press(caption As String) As Action(Of Form)
        Return Sub(f) Find(Of Button)(f, Function(b) b.Text.Replace("&", "") = caption).PerformClick()
    End Function

    ''' <summary>Types a file name into an open or save dialog and confirms it.</summary>
    Function Choose(fileName As String, button As String) As Action(Of Form)
        Return Sub(f)
                   Find(Of ComboBox)(f, Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                   Press(button)(f)
               End Sub
    End Function

    ' ---- The program as its own process, for what ends the process (End) ----

    ''' <summary>
    ''' Starts the program with this NetaPad.ini (none if Nothing) and these arguments, after ending
    ''' every copy that an earlier test left open.
    ''' </summary>
    Function Start(ini As String, ParamArray args() As String) As Process
        Process.Start("pkill", "-f NetaPad\.exe").WaitForExit()
        HideEarlierWindows()
        File.Delete("NetaPad.ini")
        If ini IsNot Nothing Then File.WriteAllText("NetaPad.ini", ini)
        Dim psi As New ProcessStartInfo("mono", """NetaPad.exe"" " & String.Join(" ", args)) With {.UseShellExecute = False}
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(psi)
    End Function

    Function Xdo(args As String) As String
        Dim psi As New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8}
        Using p = Process.Start(psi)
            Dim out = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return out.Trim()
        End Using
    End Function

    ''' <summary>
    ''' Waits for a shown window with this exact title and returns its id ("" if none). Of several, the
    ''' newest (highest id) is taken: Mono leaves the window it had before a handle was recreated,
    ''' and a second look a moment later lets it finish that.
    ''' </summary>
    Function WaitWindow(title As String) As String
        Dim find = Function() Xdo("search --onlyvisible --name .").Split(ControlChars.Lf).Where(Function(id) id <> "" AndAlso Xdo("getwindowname " & id) = title).ToList()
        For i = 1 To 60
            If find().Any() Then
                Threading.Thread.Sleep(1000)
                Return find().OrderBy(Function(id) CLng(id)).Last()
            End If
            Threading.Thread.Sleep(300)
        Next
        Return ""
    End Function

    ''' <summary>Raises the window, clicks into it near its left edge and presses the keys, as xdotool names them.</summary>
    Sub Keys(window As String, keyNames As String)
        Xdo("windowraise " & window)
        Xdo("mousemove --window " & window & " 5 60 click 1")
        Threading.Thread.Sleep(300)
        For Each k In keyNames.Split(" "c)
            Xdo("key " & k)
            Threading.Thread.Sleep(200)
        Next
    End Sub
End Module
