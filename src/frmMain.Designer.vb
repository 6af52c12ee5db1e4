Option Strict Off
Option Explicit On 
Partial Public Class frmMain
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナによって生成されたコード "
	Public Sub New()
		MyBase.New()

		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
		Me.MainMenu = New System.Windows.Forms.MainMenu
		Me.mnuFile = New System.Windows.Forms.MenuItem
		Me.mnuNew = New System.Windows.Forms.MenuItem
		Me.mnuOpen = New System.Windows.Forms.MenuItem
		Me.mnuSave = New System.Windows.Forms.MenuItem
		Me.mnuSaveAs = New System.Windows.Forms.MenuItem
		Me.mnuBorder1 = New System.Windows.Forms.MenuItem
		Me.mnuPrintPreview = New System.Windows.Forms.MenuItem
		Me.mnuPrint = New System.Windows.Forms.MenuItem
		Me.mnuBorder2 = New System.Windows.Forms.MenuItem
		Me.mnuSetDefaultWindow = New System.Windows.Forms.MenuItem
		Me.mnuBorder3 = New System.Windows.Forms.MenuItem
		Me.mnuSaveEnd = New System.Windows.Forms.MenuItem
		Me.mnuEnd = New System.Windows.Forms.MenuItem
		Me.mnuEdit = New System.Windows.Forms.MenuItem
		Me.mnuUndo = New System.Windows.Forms.MenuItem
		Me.mnuBorder4 = New System.Windows.Forms.MenuItem
		Me.mnuCut = New System.Windows.Forms.MenuItem
		Me.mnuCopy = New System.Windows.Forms.MenuItem
		Me.mnuPaste = New System.Windows.Forms.MenuItem
		Me.mnuDelete = New System.Windows.Forms.MenuItem
		Me.mnuBorder5 = New System.Windows.Forms.MenuItem
		Me.mnuFind = New System.Windows.Forms.MenuItem
		Me.mnuNext = New System.Windows.Forms.MenuItem
		Me.mnuReplace = New System.Windows.Forms.MenuItem
		Me.mnuBorder6 = New System.Windows.Forms.MenuItem
		Me.mnuAllSelect = New System.Windows.Forms.MenuItem
		Me.mnuInputDate = New System.Windows.Forms.MenuItem
		Me.mnuView = New System.Windows.Forms.MenuItem
		Me.mnuWordWrap = New System.Windows.Forms.MenuItem
		Me.mnuBorder7 = New System.Windows.Forms.MenuItem
		Me.mnuBackImageChange = New System.Windows.Forms.MenuItem
		Me.mnuNoBackImage = New System.Windows.Forms.MenuItem
		Me.mnuTool = New System.Windows.Forms.MenuItem
		Me.mnuGrep = New System.Windows.Forms.MenuItem
		Me.mnuHTMLPreview = New System.Windows.Forms.MenuItem
		Me.mnuHelp = New System.Windows.Forms.MenuItem
		Me.mnuVersion = New System.Windows.Forms.MenuItem
		Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
		Me.cmnUndo = New System.Windows.Forms.MenuItem
		Me.MenuItem3 = New System.Windows.Forms.MenuItem
		Me.cmnCut = New System.Windows.Forms.MenuItem
		Me.cmnCopy = New System.Windows.Forms.MenuItem
		Me.cmnPaste = New System.Windows.Forms.MenuItem
		Me.cmnDelete = New System.Windows.Forms.MenuItem
		Me.MenuItem11 = New System.Windows.Forms.MenuItem
		Me.cmnAllSelect = New System.Windows.Forms.MenuItem
		Me.txtMain = New System.Windows.Forms.TextBox
		Me.SuspendLayout()
		'
		'MainMenu
		'
		Me.MainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuEdit, Me.mnuView, Me.mnuTool, Me.mnuHelp})
		'
		'mnuFile
		'
		Me.mnuFile.Index = 0
		Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNew, Me.mnuOpen, Me.mnuSave, Me.mnuSaveAs, Me.mnuBorder1, Me.mnuPrintPreview, Me.mnuPrint, Me.mnuBorder2, Me.mnuSetDefaultWindow, Me.mnuBorder3, Me.mnuSaveEnd, Me.mnuEnd})
		Me.mnuFile.Text = "ファイル(&F)"
		'
		'mnuNew
		'
		Me.mnuNew.Index = 0
		Me.mnuNew.Shortcut = System.Windows.Forms.Shortcut.CtrlN
		Me.mnuNew.Text = "新規(&N)"
		'
		'mnuOpen
		'
		Me.mnuOpen.Index = 1
		Me.mnuOpen.Shortcut = System.Windows.Forms.Shortcut.CtrlO
		Me.mnuOpen.Text = "開く(&O)..."
		'
		'mnuSave
		'
		Me.mnuSave.Index = 2
		Me.mnuSave.Shortcut = System.Windows.Forms.Shortcut.CtrlS
		Me.mnuSave.Text = "上書き保存(&S)"
		'
		'mnuSaveAs
		'
		Me.mnuSaveAs.Index = 3
		Me.mnuSaveAs.Text = "名前を付けて保存(&A)..."
		'
		'mnuBorder1
		'
		Me.mnuBorder1.Index = 4
		Me.mnuBorder1.Text = "-"
		'
		'mnuPrintPreview
		'
		Me.mnuPrintPreview.Index = 5
		Me.mnuPrintPreview.Text = "印刷プレビュー(&V)..."
		'
		'mnuPrint
		'
		Me.mnuPrint.Index = 6
		Me.mnuPrint.Shortcut = System.Windows.Forms.Shortcut.CtrlP
		Me.mnuPrint.Text = "印刷(&P)..."
		'
		'mnuBorder2
		'
		Me.mnuBorder2.Index = 7
		Me.mnuBorder2.Text = "-"
		'
		'mnuSetDefaultWindow
		'
		Me.mnuSetDefaultWindow.Index = 8
		Me.mnuSetDefaultWindow.Text = "現在のウィンドウサイズを規定値にする(&D)"
		'
		'mnuBorder3
		'
		Me.mnuBorder3.Index = 9
		Me.mnuBorder3.Text = "-"
		'
		'mnuSaveEnd
		'
		Me.mnuSaveEnd.Index = 10
		Me.mnuSaveEnd.Shortcut = System.Windows.Forms.Shortcut.CtrlE
		Me.mnuSaveEnd.Text = "保存して終了(&E)"
		'
		'mnuEnd
		'
		Me.mnuEnd.Index = 11
		Me.mnuEnd.Text = "終了(&X)"
		'
		'mnuEdit
		'
		Me.mnuEdit.Index = 1
		Me.mnuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuUndo, Me.mnuBorder4, Me.mnuCut, Me.mnuCopy, Me.mnuPaste, Me.mnuDelete, Me.mnuBorder5, Me.mnuFind, Me.mnuNext, Me.mnuReplace, Me.mnuBorder6, Me.mnuAllSelect, Me.mnuInputDate})
		Me.mnuEdit.Text = "編集(&E)"
		'
		'mnuUndo
		'
		Me.mnuUndo.Index = 0
		Me.mnuUndo.Shortcut = System.Windows.Forms.Shortcut.CtrlZ
		Me.mnuUndo.Text = "元に戻す(&U)"
		'
		'mnuBorder4
		'
		Me.mnuBorder4.Index = 1
		Me.mnuBorder4.Text = "-"
		'
		'mnuCut
		'
		Me.mnuCut.Index = 2
		Me.mnuCut.Shortcut = System.Windows.Forms.Shortcut.CtrlX
		Me.mnuCut.Text = "切り取り(&T)"
		'
		'mnuCopy
		'
		Me.mnuCopy.Index = 3
		Me.mnuCopy.Shortcut = System.Windows.Forms.Shortcut.CtrlC
		Me.mnuCopy.Text = "コピー(&C)"
		'
		'mnuPaste
		'
		Me.mnuPaste.Index = 4
		Me.mnuPaste.Shortcut = System.Windows.Forms.Shortcut.CtrlV
		Me.mnuPaste.Text = "貼り付け(&P)"
		'
		'mnuDelete
		'
		Me.mnuDelete.Index = 5
		Me.mnuDelete.Shortcut = System.Windows.Forms.Shortcut.Del
		Me.mnuDelete.Text = "削除(&L)"
		'
		'mnuBorder5
		'
		Me.mnuBorder5.Index = 6
		Me.mnuBorder5.Text = "-"
		'
		'mnuFind
		'
		Me.mnuFind.Index = 7
		Me.mnuFind.Shortcut = System.Windows.Forms.Shortcut.CtrlF
		Me.mnuFind.Text = "検索(&F)..."
		'
		'mnuNext
		'
		Me.mnuNext.Index = 8
		Me.mnuNext.Shortcut = System.Windows.Forms.Shortcut.F3
		Me.mnuNext.Text = "次を検索(&N)"
		'
		'mnuReplace
		'
		Me.mnuReplace.Index = 9
		Me.mnuReplace.Shortcut = System.Windows.Forms.Shortcut.CtrlH
		Me.mnuReplace.Text = "置換(&R)..."
		'
		'mnuBorder6
		'
		Me.mnuBorder6.Index = 10
		Me.mnuBorder6.Text = "-"
		'
		'mnuAllSelect
		'
		Me.mnuAllSelect.Index = 11
		Me.mnuAllSelect.Shortcut = System.Windows.Forms.Shortcut.CtrlA
		Me.mnuAllSelect.Text = "すべて選択(&A)"
		'
		'mnuInputDate
		'
		Me.mnuInputDate.Index = 12
		Me.mnuInputDate.Shortcut = System.Windows.Forms.Shortcut.F5
		Me.mnuInputDate.Text = "現在時刻挿入(&D)"
		'
		'mnuView
		'
		Me.mnuView.Index = 2
		Me.mnuView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuWordWrap, Me.mnuBorder7, Me.mnuBackImageChange, Me.mnuNoBackImage})
		Me.mnuView.Text = "表示(&V)"
		'
		'mnuWordWrap
		'
		Me.mnuWordWrap.Index = 0
		Me.mnuWordWrap.Text = "右端で折り返す(&W)"
		'
		'mnuBorder7
		'
		Me.mnuBorder7.Index = 1
		Me.mnuBorder7.Text = "-"
		'
		'mnuBackImageChange
		'
		Me.mnuBackImageChange.Index = 2
		Me.mnuBackImageChange.Text = "背景画像変更(&B)..."
		'
		'mnuNoBackImage
		'
		Me.mnuNoBackImage.Index = 3
		Me.mnuNoBackImage.Text = "背景を表示しない(&N)"
		'
		'mnuTool
		'
		Me.mnuTool.Index = 3
		Me.mnuTool.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuGrep, Me.mnuHTMLPreview})
		Me.mnuTool.Text = "ツール(&T)"
		'
		'mnuGrep
		'
		Me.mnuGrep.Index = 0
		Me.mnuGrep.Shortcut = System.Windows.Forms.Shortcut.CtrlG
		Me.mnuGrep.Text = "Grep(&G)"
		'
		'mnuHTMLPreview
		'
		Me.mnuHTMLPreview.Index = 1
		Me.mnuHTMLPreview.Shortcut = System.Windows.Forms.Shortcut.CtrlT
		Me.mnuHTMLPreview.Text = "HTMLプレビュー(&H)"
		'
		'mnuHelp
		'
		Me.mnuHelp.Index = 4
		Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuVersion})
		Me.mnuHelp.Text = "ヘルプ(&H)"
		'
		'mnuVersion
		'
		Me.mnuVersion.Index = 0
		Me.mnuVersion.Text = "バージョン情報(&A)..."
		'
		'ContextMenu1
		'
		Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnUndo, Me.MenuItem3, Me.cmnCut, Me.cmnCopy, Me.cmnPaste, Me.cmnDelete, Me.MenuItem11, Me.cmnAllSelect})
		'
		'cmnUndo
		'
		Me.cmnUndo.Index = 0
		Me.cmnUndo.Text = "元に戻す(&U)"
		'
		'MenuItem3
		'
		Me.MenuItem3.Index = 1
		Me.MenuItem3.Text = "-"
		'
		'cmnCut
		'
		Me.cmnCut.Index = 2
		Me.cmnCut.Text = "切り取り(&T)"
		'
		'cmnCopy
		'
		Me.cmnCopy.Index = 3
		Me.cmnCopy.Text = "コピー(&C)"
		'
		'cmnPaste
		'
		Me.cmnPaste.Index = 4
		Me.cmnPaste.Text = "貼り付け(&P)"
		'
		'cmnDelete
		'
		Me.cmnDelete.Index = 5
		Me.cmnDelete.Text = "削除(&D)"
		'
		'MenuItem11
		'
		Me.MenuItem11.Index = 6
		Me.MenuItem11.Text = "-"
		'
		'cmnAllSelect
		'
		Me.cmnAllSelect.Index = 7
		Me.cmnAllSelect.Text = "すべて選択(&A)"
		'
		'txtMain
		'
		Me.txtMain.AcceptsReturn = True
		Me.txtMain.AcceptsTab = True
		Me.txtMain.AllowDrop = True
		Me.txtMain.ContextMenu = Me.ContextMenu1
		Me.txtMain.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtMain.HideSelection = False
		Me.txtMain.Location = New System.Drawing.Point(0, 0)
		Me.txtMain.Multiline = True
		Me.txtMain.Name = "txtMain"
		Me.txtMain.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.txtMain.Size = New System.Drawing.Size(372, 332)
		Me.txtMain.TabIndex = 3
		Me.txtMain.Text = "txtMain"
		Me.txtMain.WordWrap = False
		'
		'frmMain
		'
		Me.AllowDrop = True
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
		Me.ClientSize = New System.Drawing.Size(372, 314)
		Me.Controls.Add(Me.txtMain)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Menu = Me.MainMenu
		Me.Name = "frmMain"
		Me.Text = "frmMain"
		Me.ResumeLayout(False)

	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Friend WithEvents MainMenu As System.Windows.Forms.MainMenu
	Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEnd As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
	Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
	Friend WithEvents mnuBackImageChange As System.Windows.Forms.MenuItem
	Friend WithEvents mnuView As System.Windows.Forms.MenuItem
	Friend WithEvents mnuInputDate As System.Windows.Forms.MenuItem
	Friend WithEvents mnuUndo As System.Windows.Forms.MenuItem
	Friend WithEvents mnuCut As System.Windows.Forms.MenuItem
	Friend WithEvents mnuCopy As System.Windows.Forms.MenuItem
	Friend WithEvents mnuPaste As System.Windows.Forms.MenuItem
	Friend WithEvents mnuDelete As System.Windows.Forms.MenuItem
	Friend WithEvents mnuFind As System.Windows.Forms.MenuItem
	Friend WithEvents mnuNext As System.Windows.Forms.MenuItem
	Friend WithEvents mnuReplace As System.Windows.Forms.MenuItem
	Friend WithEvents mnuAllSelect As System.Windows.Forms.MenuItem
	Friend WithEvents mnuNew As System.Windows.Forms.MenuItem
	Friend WithEvents mnuVersion As System.Windows.Forms.MenuItem
	Friend WithEvents mnuOpen As System.Windows.Forms.MenuItem
	Friend WithEvents mnuSave As System.Windows.Forms.MenuItem
	Friend WithEvents mnuSaveAs As System.Windows.Forms.MenuItem
	Friend WithEvents mnuPrint As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
	Friend WithEvents cmnUndo As System.Windows.Forms.MenuItem
	Friend WithEvents cmnCut As System.Windows.Forms.MenuItem
	Friend WithEvents cmnCopy As System.Windows.Forms.MenuItem
	Friend WithEvents cmnPaste As System.Windows.Forms.MenuItem
	Friend WithEvents cmnDelete As System.Windows.Forms.MenuItem
	Friend WithEvents cmnAllSelect As System.Windows.Forms.MenuItem
	Friend WithEvents mnuWordWrap As System.Windows.Forms.MenuItem
	Friend WithEvents mnuSetDefaultWindow As System.Windows.Forms.MenuItem
	Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
	Friend WithEvents mnuPrintPreview As System.Windows.Forms.MenuItem
	Friend WithEvents mnuBorder1 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuBorder2 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuBorder3 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuBorder4 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuBorder5 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuBorder6 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuBorder7 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuNoBackImage As System.Windows.Forms.MenuItem
	Friend WithEvents mnuTool As System.Windows.Forms.MenuItem
	Friend WithEvents mnuGrep As System.Windows.Forms.MenuItem
	Friend WithEvents mnuHTMLPreview As System.Windows.Forms.MenuItem
	Friend WithEvents mnuSaveEnd As System.Windows.Forms.MenuItem
	Friend WithEvents txtMain As System.Windows.Forms.TextBox
#End Region 
End Class
