' The main editor window: one text box edits one file at a time, tracked through the current path
' in strNowFile and the changed flag blnChange, with new, open, save, clipboard, search, printing,
' grep and HTML preview. A separate background form, fBack, is kept the same position and size as
' this window by the Load, Layout and Move handlers. This form is drawn 70% opaque over fBack
' unless the background image is turned off. New, Open, file drop and closing first offer to save
' when blnChange is set and the text is not empty, and go on only if Save returns True or the user
' answers No. Files are read and written as Shift-JIS, and grep and HTML preview work through
' temporary files in the startup folder, which Closing and Closed delete.
Option Strict Off
Option Explicit On 

Imports System.Text
Imports System.IO
Imports System.Drawing.Printing
Imports System.ComponentModel

Public Class frmMain
    Inherits System.Windows.Forms.Form
    '背景 
    Public fBack As New frmBack(Me)
    'HTMLプレビュー
    Public fHTML As frmHTML
    ''' <summary>
    ''' Snapshot of the whole text taken when a print job starts; on its first page its line breaks
    ''' are normalized to single LF characters.
    ''' </summary>
    Private printingText As String    '印刷する文字列
    ''' <summary>
    ''' Index of the next character to print, carried from one PrintPage call to the next and set
    ''' back to 0 when the last page is done.
    ''' </summary>
    Private printingPosition As Integer   '印刷中の文字位置
    Private printFont As Font  '印刷で使用するフォント
    ''' <summary>
    ''' Page number for the header line, raised once per page and reset at the start and end of each
    ''' job.
    ''' </summary>
    Private printPageCount As Integer = 0   '現在の印刷ページ数
#Region "Designerで使用"
#Region "ファイル"
    ''' <summary>
    ''' Startup order matters: settings are loaded before the background and window size that read
    ''' them are applied, the default bitmap exists before BackImageRefresh uses it, and a file
    ''' named on the command line is loaded only once the form is set up.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Mono raises Load again when ShowInTaskbar recreates the window; like Windows, this runs once.
        RemoveHandler MyBase.Load, AddressOf frmMain_Load
        'まず、あらかじめフォントを作成 
        Dim fnt As New Font("ＭＳ ゴシック", 9)
        'でコントロールに設定 
        txtMain.Font = fnt
        Me.Opacity = 0.7
        FormRefresh()

        txtMain.Text = ""
        ' The settings values blnNoBackImage, strBackImageFile and the default window size are
        ' read only after this call.
        LoadConfig() '設定読み込み
        '背景フォームの表示
        fBack.Show()
        ' fBack is shown and then aligned with this form, so the see-through window sits exactly
        ' over its background.
        fBack.Top = Me.Top
        fBack.Left = Me.Left
        '背景画像設定
        bmpDefaultImage = New Bitmap(Me.GetType, "img45_agosu.jpg")
        '背景表示の有無による設定
        Me.ShowInTaskbar = blnNoBackImage
        ' bmpDefaultImage must already exist here, because the "<default>" setting and a missing
        ' image file both fall back to it.
        BackImageRefresh()
        '規定値のサイズを適用
        Me.Width = intDefaultWindowWidth
        Me.Height = intDefaultWindowHeight

        ' Element 0 of GetCommandLineArgs is the program itself, so only element 1 is treated as a
        ' file; mnuGrep starts a second copy of this program this way with the grep result file.
        Dim strCmds() As String
        strCmds = Environment.GetCommandLineArgs()
        If (strCmds.Length > 1) Then  '起動引数あり
            Console.WriteLine("strCmds:" + strCmds(1))
            'ファイルのオープン
            If File.Exists(strCmds(1)) Then 'ファイルが実際にあればファイルを開く
                strNowFile = strCmds(1)
                ' Setting the text fires TextChanged, which marks the text as changed, so the flag
                ' is cleared again below.
                LoadFile(strNowFile, "shift-jis")
                FormRefresh()
                ' As in Open, the freshly loaded text counts as unchanged.
                blnChange = False
            End If
        End If
        txtMain.Focus()
        ' TransForm applies the opacity and fBack visibility that match blnNoBackImage, after the
        ' 0.7 set earlier.
        TransForm()

        '背景ありなしメニューの設定
        If blnNoBackImage = True Then '背景を表示しない時
            Me.mnuNoBackImage.Checked = True
            Me.mnuBackImageChange.Enabled = False
        Else '背景を表示する時
            Me.mnuNoBackImage.Checked = False
            Me.mnuBackImageChange.Enabled = True
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Keeps fBack the same size as this form and sizes the text box to 8 pixels narrower and 46
    ''' pixels shorter than the form.
    ''' </summary>
    Private Sub frmMain_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles MyBase.Layout
        fBack.Width = Me.Width
        fBack.Height = Me.Height

        txtMain.Width = Me.Width - 8
        txtMain.Height = Me.Height - 46

        ' A normal window narrower than 310 pixels is widened; for example a width of 250 becomes
        ' 310 and the text box 302.
        If Me.Width < 310 And Me.WindowState = FormWindowState.Normal Then
            Me.Visible = True
            Me.Width = 310
            txtMain.Width = Me.Width - 8
            fBack.Width = Me.Width
        End If
    End Sub

    '新しい場所へ移動
    Private Sub frmMain_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move
        ' fBack follows every move so the background stays under this window.
        fBack.Top = Me.Top
        fBack.Left = Me.Left
    End Sub

    Private Sub mnuEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEnd.Click
        Me.Close()
    End Sub
    '終了時の処理
    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ansDialog As Integer

        ' Each copy of the program deletes the grep result file when it closes, including the copy
        ' started only to show that file.
        If File.Exists(Application.StartupPath & "\grep_result.txt") Then
            Kill(Application.StartupPath & "\grep_result.txt")
        End If

        ' The save prompt appears only for changed, non-empty text; Yes closes only if Save
        ' succeeds, and Cancel or closing the box keeps the window open.
        If blnChange And txtMain.Text <> "" Then
            '保存を求める
            ansDialog = MessageBox.Show("ファイル """ & strNowFile & """ の内容は変更されています。" & vbCrLf & _
            "変更を保存しますか？", strSoftName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
            Select Case ansDialog
                Case DialogResult.Yes
                    If Save() Then
                        'そのままリターン 終了
                    Else
                        e.Cancel = True
                    End If
                    Exit Sub
                Case DialogResult.No
                    Exit Sub
                Case Else
                    e.Cancel = True
                    Exit Sub
            End Select
        End If
    End Sub

#Region "表示"
    '背景の変更
    Private Sub mnuBackImageChange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBackImageChange.Click
        ' The dialog is modal, so BackImageRefresh runs only after it is closed and reads the
        ' setting it may have changed.
        Dim fImageDialog As New frmBackImage()
        fImageDialog.ShowDialog(Me) '画面に表示
        fImageDialog.Dispose() '終了
        'アップデート
        BackImageRefresh()
    End Sub

    '背景画像アップデート
    Private Sub BackImageRefresh()
        ' The picture shown so far is released once replaced, unless it is the built-in one.
        Dim imOld As Image = fBack.picBackImage.Image
        '反映
        If strBackImageFile = "<default>" Then
            fBack.picBackImage.Image = bmpDefaultImage
        Else
            If File.Exists(strBackImageFile) Then
                ' Image.FromFile keeps the file open until the image is disposed, which happens
                ' when a later refresh replaces it.
                fBack.picBackImage.Image = Image.FromFile(strBackImageFile)
            Else
                ' The setting is reset to "<default>", so later refreshes do not warn again about
                ' the same missing file.
                MsgBox("背景画像に指定されたファイルが見つかりません。" + vbCrLf + "背景画像は、初期設定に戻ります。", MsgBoxStyle.Critical, "エラー")
                strBackImageFile = "<default>"
                fBack.picBackImage.Image = bmpDefaultImage
            End If
        End If
        If imOld IsNot Nothing AndAlso imOld IsNot bmpDefaultImage Then imOld.Dispose()
    End Sub

#End Region

    '新規
    Private Sub mnuNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNew.Click
        Dim ansDialog As Integer

        '禁句処理
        Select Case txtMain.Text
            ' Only when the whole text equals one of these two words exactly are the menu labels
            ' switched; the check comes before the save prompt, so the word is then handled like
            ' any other text.
            Case "ゾンビ"
                LangChangeToZombie()
            Case "キザ"
                LangChangeToKiza()
        End Select

        If blnChange And txtMain.Text <> "" Then
            '保存を求める
            ansDialog = MessageBox.Show("ファイル """ & strNowFile & """ の内容は変更されています。" & vbCrLf & _
            "変更を保存しますか？", strSoftName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
            Select Case ansDialog
                Case DialogResult.Yes
                    ' A cancelled Save As keeps the text.
                    If Not Save() Then Exit Sub
                    ' Emptying the text fires TextChanged, which leaves blnChange alone for empty
                    ' text, so clearing the flag afterwards sticks.
                    txtMain.Text = ""
                    blnChange = False
                Case DialogResult.No
                    txtMain.Text = ""
                    blnChange = False
                Case DialogResult.Cancel
                    Exit Sub
                Case Else
                    Exit Sub
            End Select
        Else
            ' Unchanged or empty text is cleared with no prompt.
            txtMain.Text = ""
        End If
        ' The new text is untitled, so Save asks for a name instead of overwriting the last file.
        strNowFile = "無題"
        FormRefresh()
    End Sub
#Region "編集"
    'コピー
    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        ' Cut and Copy act only on a non-empty selection, so an empty selection never overwrites
        ' the clipboard.
        If txtMain.SelectionLength > 0 Then
            txtMain.Copy()
        End If
    End Sub

    '切り取り
    Private Sub mnuCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCut.Click
        If txtMain.SelectionLength > 0 Then
            txtMain.Cut()
        End If
    End Sub

    '貼り付け
    Private Sub mnuPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPaste.Click
        Dim tx As IDataObject = Clipboard.GetDataObject()

        ' ClipboardオブジェクトのデータがText型か調べる (Mono gives Nothing for an empty clipboard)
        If tx IsNot Nothing AndAlso tx.GetDataPresent(DataFormats.Text) Then
            txtMain.Paste() 'クリップボードのデータを貼り付け 
        End If
    End Sub
    '元に戻す
    Private Sub mnuUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUndo.Click
        txtMain.Undo()
    End Sub
    '編集ポップアップ
    Private Sub mnuEdit_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdit.Popup
        '何もないとき
        If txtMain.Text = "" Then
            ' Menu states are worked out each time the Edit menu opens, from the text, the
            ' selection, the clipboard and the undo buffer at that moment.
            mnuFind.Enabled = False
            mnuNext.Enabled = False
        Else
            mnuFind.Enabled = True
            mnuNext.Enabled = True
        End If

        If txtMain.SelectionLength > 0 Then  '選択している
            mnuCut.Enabled = True
            mnuCopy.Enabled = True
            mnuDelete.Enabled = True
        Else '選択していない
            mnuCut.Enabled = False
            mnuCopy.Enabled = False
            mnuDelete.Enabled = False
        End If
        ' The same clipboard check as in mnuPaste_Click, so Paste is enabled only when text can be
        ' pasted.
        Dim tx As IDataObject = Clipboard.GetDataObject()
        If tx IsNot Nothing AndAlso tx.GetDataPresent(DataFormats.Text) Then
            mnuPaste.Enabled = True
        Else
            mnuPaste.Enabled = False
        End If
        If txtMain.CanUndo = True Then
            mnuUndo.Enabled = True
        Else
            mnuUndo.Enabled = False
        End If
    End Sub

#End Region
    '標準サイズ保存
    Private Sub mnuSetDefaultWindow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSetDefaultWindow.Click
        ' The current size becomes the size Load applies on the next start, once SaveConfig stores
        ' it.
        intDefaultWindowWidth = Me.Width
        intDefaultWindowHeight = Me.Height
        SaveConfig()
    End Sub
    Private Sub mnuWordWrap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWordWrap.Click
        ' Toggles wrapping; mnuView_Popup shows the current state as a check mark each time the
        ' menu opens.
        If txtMain.WordWrap Then
            txtMain.WordWrap = False
        Else
            txtMain.WordWrap = True
        End If
    End Sub
    Private Sub mnuView_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuView.Popup
        If txtMain.WordWrap Then
            mnuWordWrap.Checked = True
        Else
            mnuWordWrap.Checked = False
        End If
    End Sub
    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        ' Replacing the selection with nothing deletes it; with no selection the text is
        ' unchanged.
        txtMain.SelectedText = ""
    End Sub
    Private Sub txtMain_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMain.TextChanged
        ' Only a change that leaves text marks the document as changed, so emptying the text does
        ' not, and each such change sets the text box back to the fixed 9-point font.
        If Not (txtMain.Text = "") Then
            blnChange = True
            FontRecover()
        End If

        'リアルタイムプレビュー
        If blnHTMLPreviewOn Then
            ' With the preview on, every change rewrites the temporary HTML file and reloads the
            ' browser.
            HTMLPreviewReLoad()
        End If

    End Sub
    '名前を付けて保存
    Private Sub mnuSaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveAs.Click
        SaveAs()
    End Sub

    ''' <summary>
    ''' Returns True only when the user picks a name; strNowFile is updated before writing, so the
    ''' title and later plain saves use the new name.
    ''' </summary>
    Private Function SaveAs() As Boolean
        Dim savedlg As New SaveFileDialog
        ' The "*.txt" file name only pre-fills the dialog, and AddExtension with DefaultExt
        ' appends ".txt" to a name typed without an extension.
        savedlg.FileName = "*.txt"
        savedlg.InitialDirectory = ""
        savedlg.Filter = "テキスト文書(*.txt)|*.txt|すべてのファイル(*.*)|*.*"
        savedlg.FilterIndex = 1
        savedlg.Title = "名前を付けて保存"
        savedlg.RestoreDirectory = True
        savedlg.AddExtension = True '拡張子を自動的に付ける
        savedlg.DefaultExt = "txt"
        If savedlg.ShowDialog() = DialogResult.OK Then
            strNowFile = savedlg.FileName
            SaveFile(strNowFile, "shift-jis")
            blnChange = False
            FormRefresh()
            SaveAs = True
        Else
            ' A cancelled dialog writes nothing and leaves strNowFile and blnChange as they were.
            SaveAs = False
        End If
        savedlg.Dispose()
    End Function

    Private Function Save() As Boolean
        ' The untitled name that New sets marks text that has no file yet, so Save then asks for
        ' one.
        If strNowFile = "無題" Then 'まだ保存されていない
            Save = SaveAs()
        Else '既存のファイル
            ' An existing file is overwritten as Shift-JIS; the title is not refreshed because the
            ' name does not change.
            SaveFile(strNowFile, "shift-jis")
            blnChange = False
            Save = True
            Exit Function
        End If
    End Function
    Private Sub Open()
        Dim opendlg As New OpenFileDialog
        opendlg.FileName = "*.txt"
        opendlg.InitialDirectory = ""
        opendlg.Filter = "テキスト文書(*.txt)|*.txt|すべてのファイル(*.*)|*.*"
        opendlg.FilterIndex = 1
        opendlg.Title = "開く"
        opendlg.RestoreDirectory = True
        ' The dialog itself refuses names of files or folders that do not exist, so LoadFile gets
        ' an existing path.
        opendlg.CheckFileExists = True
        opendlg.CheckPathExists = True
        If opendlg.ShowDialog() = DialogResult.OK Then
            strNowFile = opendlg.FileName
            LoadFile(strNowFile, "shift-jis")
            FormRefresh()
            ' Cleared after LoadFile, whose text assignment sets the flag through TextChanged.
            blnChange = False
        End If
        opendlg.Dispose()
    End Sub
    Private Sub FormRefresh()
        ' Only the file name part is shown, for example "C:\docs\memo.txt" gives "memo.txt - "
        ' followed by strSoftName.
        Dim strDispFilename As String = Path.GetFileName(strNowFile)
        Me.Text = strDispFilename & " - " & strSoftName
        fBack.Text = strDispFilename & " - " & strSoftName

        ' fHTML is created only by mnuHTMLPreview_Click, so it is touched only while the preview
        ' is on.
        If blnHTMLPreviewOn Then
            fHTML.Text = strDispFilename & " - " & "HTMLプレビュー"
        End If
    End Sub
    '保存
    Private Sub mnuSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        Save()
    End Sub
    '開く
    Private Sub mnuOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpen.Click
        Dim ansDialog As Integer
        If blnChange And txtMain.Text <> "" Then '保存を求める 
            ansDialog = MessageBox.Show("ファイル """ & strNowFile & """ の内容は変更されています。" & vbCrLf & _
               "変更を保存しますか？", strSoftName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
            Select Case ansDialog
                Case DialogResult.Yes
                    ' If the user cancels the Save As dialog, no file is opened and the current
                    ' text stays.
                    If Not Save() Then Exit Sub
                    Open()
                Case DialogResult.No
                    Open()
                Case DialogResult.Cancel
                    Exit Sub
                Case Else
                    Exit Sub
            End Select
        Else  '保存する必要の無い時 
            Open()
        End If
    End Sub
    '全てを選択
    Private Sub mnuAllSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAllSelect.Click
        txtMain.SelectAll()
    End Sub
    '現在時刻挿入
    Private Sub mnuInputDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuInputDate.Click
        Dim strTime As String
        ' Inserts the hour and minute with two digits each and a trailing space at the caret,
        ' replacing any selection; 9:05 gives "09:05 ".
        strTime = Format(Hour(Now), "00") & ":" & Format(Minute(Now), "00") & " "
        txtMain.SelectedText = strTime
    End Sub

    '印刷プレビュー
    Private Sub mnuPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintPreview.Click
        ' The shared print fields are reset before each job, because pd_PrintPage goes on from
        ' wherever printingPosition was left.
        printPageCount = 0

        printingText = txtMain.Text '印刷する文字列を取得

        printingPosition = 0

        ' A new font is created for each job and used by pd_PrintPage for the header and body.
        printFont = New Font("MS UI Gothic", 10) '印刷で使用するフォント

        '印刷するドキュメントを作成 
        Dim pd As PrintDocument = New PrintDocument()
        'PrintPageイベントハンドラを追加 
        AddHandler pd.PrintPage, AddressOf pd_PrintPage

        pd.DocumentName = Path.GetFileName(strNowFile)

        Dim icNetaPad As New Icon(Me.GetType, "NetaPad16.ico")
        Dim ppd As PrintPreviewDialog = New PrintPreviewDialog()
        ppd.Icon = icNetaPad
        ppd.WindowState = FormWindowState.Maximized
        ' The preview dialog calls pd_PrintPage for every page itself; disposing after ShowDialog
        ' returns releases the dialog, icon and document.
        ppd.SetBounds(0, 0, 600, 600)
        ppd.Document = pd
        ppd.ShowDialog()
        ppd.Dispose()
        icNetaPad.Dispose()
        pd.Dispose()
    End Sub

    '印刷
    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        ' Same reset as the preview, so printing after a preview starts from the first character
        ' and page 1.
        printPageCount = 0

        printingText = txtMain.Text '印刷する文字列を取得 
        printingPosition = 0

        printFont = New Font("MS UI Gothic", 10) '印刷で使用するフォント

        'ドキュメントの作成 
        Dim pd As PrintDocument = New PrintDocument()
        'PrintPageイベントハンドラを追加 
        AddHandler pd.PrintPage, AddressOf pd_PrintPage

        pd.DocumentName = Path.GetFileName(strNowFile)

        'PrintDialogクラスの作成 
        Dim printdlg As PrintDialog = New PrintDialog()
        printdlg.Document = pd
        '印刷の実行 
        If printdlg.ShowDialog() = DialogResult.OK Then
            ' Reset again just before printing, after the print dialog.
            printPageCount = 0
            pd.Print()
        End If
    End Sub

    'PrintPageは印刷が必要なときに発生 
    Private Sub pd_PrintPage(ByVal sender As Object, _
            ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        '印刷するテキストが1ページに収まりきれない時、複数ページに渡る
        Dim x, y As Integer
        ' Mono draws on a printer page in points (1/72 inch) but gives MarginBounds in 1/100 inch,
        ' so each page is scaled to fit it; the preview draws in 1/100 inch already.
        If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso Not CType(sender, PrintDocument).PrintController.IsPreview Then
            e.Graphics.Transform = New Drawing2D.Matrix(0.72F, 0, 0, 0.72F, 0, 0)
        End If
        ' Each call draws one page: a header with the file name and page number, a line with the
        ' print date and time, then as many text lines as fit.
        printPageCount += 1
        x = e.MarginBounds.Left - 40
        y = e.MarginBounds.Top - 50
        ' 文字を描画
        e.Graphics.DrawString(Path.GetFileName(strNowFile) & " : ページ(" & printPageCount & ")" & vbLf, _
        printFont, Brushes.Black, x, y)

        x = e.MarginBounds.Left - 40
        y += printFont.Height
        ' 文字を描画
        e.Graphics.DrawString("Printing Date : " & Now & vbLf & vbLf, _
        printFont, Brushes.Black, x, y)
        '印刷する文字列を取得 
        If printingPosition = 0 Then
            ' The text is normalized only when the job starts, so "a" CR LF "b" and "a" CR "b"
            ' both become "a" LF "b" and each line break is one character.
            Dim s As String = printingText
            s = s.Replace(vbCrLf, vbLf)
            s = s.Replace(vbCr, vbLf)
            printingText = s
        End If

        '一行ずつ印刷する 
        x = e.MarginBounds.Left - 30
        ' Body text starts 20 units below the date line and is indented 10 units more than the
        ' header.
        y += printFont.Height + 20
        Dim onePrintingText As String
        ' Lines are drawn while the next one still fits above the margin height plus 110 and text
        ' remains.
        Do While (e.MarginBounds.Height + 110 > y + printFont.Height AndAlso _
                  printingPosition < printingText.Length)
            onePrintingText = ""
            Do
                ' A line ends at an LF or at the end of the text; the LF is consumed here, and
                ' Exit Do skips the increment below, so it is counted once.
                If printingPosition >= printingText.Length OrElse printingText.Chars(printingPosition) = vbLf Then
                    printingPosition += 1
                    Exit Do
                Else
                    onePrintingText &= printingText.Chars(printingPosition)
                    ' A line is built one character at a time and measured each time; when it
                    ' becomes wider than the margin width plus 30, the last character is dropped.
                    If e.Graphics.MeasureString(onePrintingText, printFont).Width > e.MarginBounds.Width + 30 Then
                        ' printingPosition is not advanced for the dropped character, so it starts
                        ' the next line; for example a line that overflows at its 41st character
                        ' prints 40 and continues from that character.
                        onePrintingText = onePrintingText.Substring(0, onePrintingText.Length - 1)
                        Exit Do
                    End If
                End If
                printingPosition += 1
            Loop
            '文字を描画 
            e.Graphics.DrawString(onePrintingText, printFont, Brushes.Black, x, y)
            '次の行のy座標を計算 
            y = CInt(y + printFont.GetHeight(e.Graphics))
        Loop

        ' Once every character is used the job ends, and the position and page count are reset for
        ' the next job.
        If (printingPosition >= printingText.Length) Then
            e.HasMorePages = False
            printingPosition = 0
            printPageCount = 0
        Else
            ' HasMorePages makes the PrintDocument call this handler again for another page,
            ' starting from printingPosition.
            e.HasMorePages = True
        End If
    End Sub
    '右クリックメニュー
    Private Sub cmnUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnUndo.Click
        If txtMain.CanUndo Then
            txtMain.Undo()
            ' The undo buffer is cleared after undoing, so a second Undo cannot reverse this one.
            txtMain.ClearUndo()
        End If
    End Sub
    Private Sub cmnCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnCut.Click
        If txtMain.SelectionLength > 0 Then
            txtMain.Cut()
        End If
    End Sub
    Private Sub cmnCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnCopy.Click
        If txtMain.SelectionLength > 0 Then
            txtMain.Copy()
        End If
    End Sub
    Private Sub cmnPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnPaste.Click
        Dim tx As IDataObject = Clipboard.GetDataObject()
        ' Same clipboard check as the Edit menu, since Mono gives Nothing for an empty clipboard.
        If tx IsNot Nothing AndAlso tx.GetDataPresent(DataFormats.Text) Then txtMain.Paste()
    End Sub
    Private Sub cmnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnDelete.Click
        txtMain.SelectedText = ""
    End Sub
    Private Sub cmnAllSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnAllSelect.Click
        txtMain.SelectAll()
    End Sub
    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup
        '元に戻す
        If txtMain.CanUndo Then '元に戻せる時 
            cmnUndo.Enabled = True
        Else '戻せないとき 
            cmnUndo.Enabled = False
        End If
    End Sub

    'バージョン情報
    Private Sub mnuVersion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVersion.Click
        MsgBox(strSoftName & _
        ControlChars.CrLf & "Version: " & strSoftVersion & ControlChars.CrLf & ControlChars.CrLf & _
        "Presented by Example Works", _
        MsgBoxStyle.Information, "バージョン情報")
    End Sub
#End Region
#Region "Designerでは使用しない"
    Private Sub mnuFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFind.Click
        Dim fFind As New frmFind()
        fFind.Owner = Me
        fFind.Show()
    End Sub
    ''' <summary>
    ''' Searches forward from the end of the current selection and selects the next match; when none
    ''' is left, it offers to start over from the top, and it keeps asking until a match is found or
    ''' the user says No.
    ''' </summary>
    Public Sub FindWord(ByVal strWord As String)
        Dim ret, ans As Integer
        With txtMain
            Do
                ' A selection that ends at the end of the text has nothing after it to search.
                If .SelectionStart + .SelectionLength >= .TextLength Then
                    MessageBox.Show("下方向に """ & strWord & """ は見つかりませんでした", "検索", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ans = MessageBox.Show("先頭から再検索を行いますか？", "検索", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                    If ans = MsgBoxResult.Yes Then
                        .SelectionStart = 0
                        .SelectionLength = 0
                    Else
                        Exit Sub
                    End If
                Else
                    ' InStr counts from 1, so the start is the selection end plus 1; in "abcabc"
                    ' with the first "abc" selected, the search starts at 4, finds 4, and selects
                    ' from index 3.
                    ret = InStr(.SelectionStart + .SelectionLength + 1, .Text, strWord)

                    If ret > 0 Then
                        '発見
                        .SelectionStart = ret - 1
                        .SelectionLength = strWord.Length
                        Exit Do
                    Else
                        MessageBox.Show("下方向に """ & strWord & """ は見つかりませんでした", "検索", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ans = MessageBox.Show("先頭から再検索を行いますか？", "検索", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                        ' Yes clears the selection to the top and loops, so the next search starts
                        ' at position 1 of the text.
                        If ans = MsgBoxResult.Yes Then
                            .SelectionStart = 0
                            .SelectionLength = 0
                        Else
                            Exit Do
                        End If
                    End If
                End If
            Loop
            .Focus()
        End With
    End Sub

    '次を検索
    Private Sub mnuNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNext.Click
        ' With no word searched for yet, Find Next opens the search form instead.
        If strFindWord = "" Then
            Dim fFind As New frmFind()
            fFind.Owner = Me
            fFind.Show()
            Exit Sub
        End If

        FindWord(strFindWord)
    End Sub

    '現在のカーソルの位置を返す
    Public Sub NowPos(ByRef row As Integer, ByRef col As Integer)
        '行の先頭位置
        Dim scrollpos As Integer '現在の行の先頭位置
        Dim dc As Integer '改行の位置
        Dim s As String
        s = txtMain.Text
        ' A lone CR becomes LF; CRLF keeps both characters, so indexes here match SelectionStart.
        s = System.Text.RegularExpressions.Regex.Replace(s, "\r(?!\n)", vbLf)

        Dim text_pos As Integer

        '現在のカーソルの位置
        text_pos = txtMain.SelectionStart

        ' row counts the LF characters before the caret, and scrollpos ends at the index just
        ' after the last one, which is where the caret's line starts.
        row = 1
        scrollpos = 0
        Do
            ' Pending window messages are handled once for each line passed.
            Application.DoEvents()
            dc = s.IndexOf(vbLf, scrollpos)
            ' An LF at or after the caret belongs to the caret's line or a later one, so counting
            ' stops there.
            If (dc < 0) Or (dc >= text_pos) Then
                Exit Do
            End If
            scrollpos = dc + 1
            row += 1
        Loop
        ' Column is 1-based; for "ab" CR LF "cd" with the caret at index 5, the LF at 3 gives a
        ' line start of 4, row 2, column 2.
        col = text_pos - scrollpos + 1
    End Sub

    '任意の行へジャンプ
    Public Sub JumpToLine(ByVal jumpTo As Integer)
        '行の先頭位置
        Dim scrollpos As Integer '現在の行の先頭位置
        Dim dc As Integer '改行の位置
        Dim s As String
        s = txtMain.Text
        ' A lone CR becomes LF; CRLF keeps both characters, so indexes here match SelectionStart.
        s = System.Text.RegularExpressions.Regex.Replace(s, "\r(?!\n)", vbLf)

        ' Moves the caret to the start of line jumpTo, counting from 1; a value of 1 or less stays
        ' at index 0, and a line past the end stops at the start of the last line.
        Dim jumpRow As Integer = 1
        scrollpos = 0

        Do While jumpRow < jumpTo
            dc = s.IndexOf(vbLf, scrollpos)
            If (dc < 0) Then
                Exit Do
            End If
            scrollpos = dc + 1
            jumpRow += 1
        Loop

        txtMain.SelectionStart = scrollpos

    End Sub

    Private Sub mnuNoBackImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNoBackImage.Click
        ' Switches the background on or off, with the taskbar entry shown only when there is no
        ' background, then TransForm applies the change.
        If blnNoBackImage = True Then
            mnuBackImageChange.Enabled = True   '背景変更有効化
            blnNoBackImage = False
            mnuNoBackImage.Checked = False
            ShowInTaskbar = False
        Else
            mnuBackImageChange.Enabled = False  '背景変更無効化
            blnNoBackImage = True
            mnuNoBackImage.Checked = True
            ShowInTaskbar = True
        End If
        TransForm()
    End Sub

    '透過処理
    Public Sub TransForm()
        ' With no background the form is fully opaque and fBack is hidden; otherwise fBack is
        ' shown and this form is made 70% opaque over it.
        If blnNoBackImage = True Then
            fBack.Visible = False
            Me.Opacity = 1  '透過無し
        Else
            fBack.Visible = True
            Me.Opacity = 0.7  '透過有り
            ' Focus is given back to this form after fBack is made visible.
            Me.Focus()
        End If
    End Sub

    Private Sub mnuReplace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReplace.Click
        Dim fReplace As New frmReplace()
        fReplace.Owner = Me
        fReplace.Show()
    End Sub

    'Grep
    Private Sub mnuGrep_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGrep.Click
        Dim fGrep As New frmGrep()
        If fGrep.ShowDialog() = DialogResult.OK Then
            ' The current text, including unsaved edits, is written to a temporary file for grep
            ' to search; strNowFile does not change.
            SaveFile(Application.StartupPath & "\grep.tmp", "shift-jis")
            Dim strResult As String
            ' strGrep and blnNotHit are passed to grep as they stand after the dialog closes.
            strResult = grep(Application.StartupPath & "\grep.tmp", strGrep, blnNotHit)

            ' The result is written as code page 932, which is Shift-JIS, the encoding Load uses
            ' to open a file given on the command line.
            Dim sw As New StreamWriter(Application.StartupPath & "\grep_result.txt", False, System.Text.Encoding.GetEncoding(932))
            sw.Write(strResult)
            sw.Close()

            Kill(Application.StartupPath & "\grep.tmp")

            Dim strShell As String ' プロセス起動プログラム
            ' Both the program path and the result path are quoted, so paths with spaces stay one
            ' argument each.
            strShell = """" & Application.ExecutablePath & """ """ & Application.StartupPath & "\grep_result.txt""" 'grep_result.txtを起動する

            ' A second copy of this program opens the result in its own window, through the
            ' command-line branch in Load.
            Shell(strShell, AppWinStyle.NormalFocus)
        End If
    End Sub

    'HTMLプレビュー
    Private Sub mnuHTMLPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHTMLPreview.Click
        ' The notice appears only before the first preview of this session, as blnRunHTMLPreview
        ' stays True afterwards.
        If blnRunHTMLPreview Then
            '既に読み込み済み
            '処理なし
        Else
            '未読み込み
            'HTMLプレビューの初期起動時にのみ表示 
            MessageBox.Show("初回のみ表示まで時間がかかります。", strSoftName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        ' A new preview form is made only when the preview is off, so a preview that is already on
        ' keeps its window.
        If Not (blnHTMLPreviewOn) Then
            fHTML = New frmHTML
        End If

        blnRunHTMLPreview = True
        blnHTMLPreviewOn = True


        HTMLPreviewReLoad()

        fHTML.Text = Path.GetFileName(strNowFile) & " - " & "HTMLプレビュー"
        fHTML.Visible = True
    End Sub

    ' 後処理
    Private Sub frmMain_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' The temporary files of the preview and grep are removed once the window has closed.
        If File.Exists(Application.StartupPath & "\html_preview.tmp") Then
            Kill(Application.StartupPath & "\html_preview.tmp")
        End If

        If File.Exists(Application.StartupPath & "\grep.tmp") Then
            Kill(Application.StartupPath & "\grep.tmp")
        End If

        If File.Exists(Application.StartupPath & "\grep_result.txt") Then
            Kill(Application.StartupPath & "\grep_result.txt")
        End If

        ' The default bitmap is disposed only here, because BackImageRefresh never disposes it
        ' when it is replaced.
        bmpDefaultImage.Dispose()
        fBack.Dispose()

        ' The settings are saved on every exit, including the default window size and background
        ' choice.
        SaveConfig()

        'プログラム終了
        End
    End Sub

    Private Sub HTMLPreviewReLoad()
        'HTMLの再生
        Dim sw As New StreamWriter(Application.StartupPath & "\html_preview.tmp", False, System.Text.Encoding.GetEncoding(932))
        ' The text is written as code page 932 with a trailing line break, then the browser
        ' control loads the file, so the preview shows the unsaved text.
        sw.WriteLine(txtMain.Text)
        sw.Close()
        fHTML.wbMain.Navigate(Application.StartupPath & "\html_preview.tmp")  'フォーム表示
    End Sub

    Private Sub mnuFont_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MessageBox.Show(txtMain.SelectedText)
    End Sub

    ''' <summary>
    ''' Restores the fixed 9-point font set at startup; TextChanged calls this after each non-empty
    ''' change.
    ''' </summary>
    Private Sub FontRecover()
        '元に戻す処理
        'まず、あらかじめフォントを作成 
        Dim fnt As New Font("ＭＳ ゴシック", 9)
        'でコントロールに設定 
        txtMain.Font = fnt
    End Sub

    '保存終了
    Private Sub mnuSaveEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveEnd.Click
        ' The window is closed only after a successful save; Closing then finds blnChange cleared
        ' and does not ask again.
        If Save() Then
            Me.Close()
        End If
    End Sub

    Private Sub LoadFile(ByVal strFileName As String, ByVal strEncoding As String)
        ' Only these names and "UTF-8" are accepted. Any other name shows an error and ends the
        ' program. Every call here passes "shift-jis".
        If strEncoding = "shift-jis" Or strEncoding = "iso-2022-jp" Or strEncoding = "euc-jp" Then
            ' The three Japanese encodings are looked up by name with Encoding.GetEncoding.
            Dim sr As New StreamReader(strFileName, System.Text.Encoding.GetEncoding(strEncoding))
            txtMain.Text = sr.ReadToEnd()
            sr.Close()
        ElseIf strEncoding = "UTF-8" Then
            ' With no encoding given, StreamReader reads UTF-8 and follows a byte order mark if
            ' the file has one.
            Dim sr As New StreamReader(strFileName)
            txtMain.Text = sr.ReadToEnd()
            sr.Close()
        Else
            MessageBox.Show("エラーが発生しました。プログラムを終了します。", strSoftName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If
    End Sub

    Private Sub SaveFile(ByVal strFileName As String, ByVal strEncoding As String)
        If strEncoding = "shift-jis" Or strEncoding = "iso-2022-jp" Or strEncoding = "euc-jp" Then
            ' The file is always overwritten, never appended to, because the second argument is
            ' False.
            Dim sw As New StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding(strEncoding))
            sw.Write(txtMain.Text)
            sw.Close()
        ElseIf strEncoding = "UTF-8" Then
            ' With no encoding given, StreamWriter writes UTF-8 with no byte order mark.
            Dim sw As New StreamWriter(strFileName, False)
            sw.Write(txtMain.Text)
            sw.Close()
        Else
            MessageBox.Show("エラーが発生しました。プログラムを終了します。", strSoftName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If
    End Sub

    'ファイルドロップ
    Private Sub txtMain_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtMain.DragEnter
        ' Only dropped files are accepted, shown with the copy cursor; dropped text is refused.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub txtMain_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtMain.DragDrop
        Dim fileNames() As String
        ' When several files are dropped, only the first one is opened.
        fileNames = e.Data.GetData(DataFormats.FileDrop, False)
        If blnChange And txtMain.Text <> "" Then '保存を求める
            Select Case MessageBox.Show("ファイル """ & strNowFile & """ の内容は変更されています。" & vbCrLf & _
               "変更を保存しますか？", strSoftName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
                Case DialogResult.Yes
                    If Not Save() Then Exit Sub
                Case DialogResult.No
                Case Else
                    Exit Sub
            End Select
        End If
        ' Reached with unchanged or empty text, after a No, or after a successful save; Cancel or
        ' a cancelled Save As returns above.
        strNowFile = fileNames(0)
        LoadFile(strNowFile, "shift-jis")
        FormRefresh()
        blnChange = False
    End Sub
#End Region
#Region "禁句処理"
    Private Sub LangChangeToZombie()
        ' Sets the name, version and every menu label, keeping each label's access key after the
        ' "&".
        strLang = "Zombie"
        strSoftName = "ゾンビエディタ"
        strSoftVersion = "9999"
        ' These titles use the whole path in strNowFile until the next FormRefresh shows only the
        ' file name.
        Me.Text = strNowFile & " - " & strSoftName
        fBack.Text = strNowFile & " - " & strSoftName

        mnuFile.Text = "う゛ぁい～ぐ～(&F)"
        mnuNew.Text = "あ゛あ゛たぁ～(&N)"
        mnuOpen.Text = "…がぁーー(&O)"
        mnuSave.Text = "ｸﾁｬｸﾁｬ(&S)"
        mnuSaveAs.Text = "うぅ～…(&A)"
        mnuPrintPreview.Text = "う゛…う゛…(&V)"
        mnuPrint.Text = "う゛ぉあ゛あ゛ぁぁ(&P)"
        mnuSetDefaultWindow.Text = "あ゛はあ゛は゛(&D)"
        mnuSaveEnd.Text = "ぐあ゛あ゛ぁぁぁぉ(&E)"
        mnuEnd.Text = "う゛…(&X)"

        mnuEdit.Text = "うぅぅおぉ～(&E)"
        mnuUndo.Text = "こら！(&U)"
        mnuCut.Text = "ﾋﾟﾁｬﾋﾟﾁｬ(&T)"
        mnuCopy.Text = "ﾌｰ(&C)"
        mnuPaste.Text = "あ゛あ゛ぁ～ぉぉ～(&P)"
        mnuDelete.Text = "あ゛う゛(&L)"
        mnuFind.Text = "！！！(&F)"
        mnuNext.Text = "う゛ぅ～～(&N)"
        mnuReplace.Text = "い゛ぃーー(&R)"
        mnuAllSelect.Text = "お゛ぅ～あ゛あ゛ぁぁ(&A)"
        mnuInputDate.Text = "ｸﾞﾍ…ぐへへへ(&D)"

        mnuView.Text = "びゅ～(&V)"
        mnuWordWrap.Text = "わ゛ぁ～あ゛…ゲ(&W)"
        mnuBackImageChange.Text = "ｱﾊﾊﾊﾊﾊﾊﾊ(&B)"
        mnuNoBackImage.Text = "ぶ…う゛(&N)"

        mnuTool.Text = "ぶびぶびお゛～(&T)"
        mnuGrep.Text = "ぐ～あ゛～う゛～(&G)"
        mnuHTMLPreview.Text = "ん゛あ゛ぁ～(&H)"

        mnuHelp.Text = "ぅ゛う゛あ゛(&H)"
        mnuVersion.Text = "う゛ーじお゛ん(&V)"
    End Sub
    Private Sub LangChangeToKiza()
        strLang = "Kiza"
        strSoftName = "キザエディタ"
        strSoftVersion = "夜空に浮かぶ星をかぞえてごらん"
        ' As with LangChangeToZombie, the title shows the whole path until FormRefresh runs again.
        Me.Text = strNowFile & " - " & strSoftName
        fBack.Text = strNowFile & " - " & strSoftName

        mnuFile.Text = "思い出(&F)"
        mnuNew.Text = "新しい君を見つけたよ(&N)"
        mnuOpen.Text = "昔の記憶を探しにいこう！(&O)"
        mnuSave.Text = "思い出を胸に…(&S)"
        mnuSaveAs.Text = "君との新しい思い出を忘れたくないんだ！(&A)"
        mnuPrintPreview.Text = "僕の瞳に映る君だよ(&V)"
        mnuPrint.Text = "いつもそばにいたいんだ(&P)"
        mnuSetDefaultWindow.Text = "忘れたくない場所になったね(&D)"
        mnuSaveEnd.Text = "さようなら、でも絶対君のこと忘れないよ！(&E)"
        mnuEnd.Text = "さよならじゃなくて、「またね！」(&X)"

        mnuEdit.Text = "美化(&E)"
        mnuUndo.Text = "大丈夫、一緒にやり直そう(&U)"
        mnuCut.Text = "切り取った思い出は、大切な場所へ…(&T)"
        mnuCopy.Text = "もっと思い出を増やそう(&C)"
        mnuPaste.Text = "君のヴェールは僕が上げる(&P)"
        mnuDelete.Text = "人の記憶は儚い(&L)"
        mnuFind.Text = "探しに行こう！二人の世界を！(&F)"
        mnuNext.Text = "次に会うときは、もう離さない(&N)"
        mnuReplace.Text = "たとえ世界を敵に回しても、やり通してみせる！(&R)"
        mnuAllSelect.Text = "君の全てが好きなんだ(&A)"
        mnuInputDate.Text = "この時間が永遠に続けばいいのに…(&D)"

        mnuView.Text = "容姿(&V)"
        mnuWordWrap.Text = "君の全てを知りたいんだ(&W)"
        mnuBackImageChange.Text = "君の瞳に映るのは誰？(&B)"
        mnuNoBackImage.Text = "目をつぶれば僕がいる(&N)"

        mnuTool.Text = "彩る者達(&T)"
        mnuGrep.Text = "君のことならなんでも知ってる、ほら、そこにあるじゃない(&G)"
        mnuHTMLPreview.Text = "ステージの上の君も素敵だよ(&H)"

        mnuHelp.Text = "大丈夫、僕がついてる(&H)"
        mnuVersion.Text = "僕と君の記念日(&V)"
    End Sub
#End Region
End Class
