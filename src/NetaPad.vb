' Holds application-wide state as public module fields shared by the forms, saves and restores
' part of it in an ini file beside the executable, and filters a file's lines. SaveConfig writes
' five values, one per line, in code page 932 (Shift_JIS). LoadConfig reads them back by position
' in the same order, so the two must change together. grep reads a file in the same encoding and
' returns the lines that do or do not contain a word.
Imports System.Drawing.Bitmap
Imports System.Text.Encoding
Imports Microsoft.VisualBasic.ControlChars
Module NetaPad
    Public strSoftName As String = "ネタエディタ", strSoftVersion As String = "1.1.2"
    Public blnChange As Boolean
    Public strNowFile As String = "無題"
    Public bmpDefaultImage As System.Drawing.Bitmap
    Public strBackImageFile As String = "<default>"
    Public blnImgSizeLock As Boolean = True
    ''' <summary>
    ''' The path is built from the startup folder when the module is first used, so settings always
    ''' sit next to the executable.
    ''' </summary>
    Public strConfigFile As String = System.Windows.Forms.Application.StartupPath & "\NetaPad.ini"


    'Main Form
    Public intDefaultWindowWidth As Integer = 380
    Public intDefaultWindowHeight As Integer = 300

    '検索
    Public strFindWord As String = ""
    Public blnFindCase As Boolean = False

    '置換
    Public strReplaceAfter As String = ""
    Public blnLineSrc As Boolean = False
    Public blnLineDst As Boolean = False

    'Config
    Public blnShowPos As Boolean = False

    'Grep
    Public strGrep As String = ""
    Public blnNotHit As Boolean = False                   'Grepマッチ行を除く（True:マッチのない行を出力 False:マッチする行を出力）

    Public blnNoBackImage As Boolean = False
    Public blnHTMLPreviewOn As Boolean = False
    Public blnRunHTMLPreview As Boolean = False

    'Sub
    Public strLang As String = "Normal"

    Public Sub SaveConfig()
        ' False overwrites any existing file instead of appending.
        Dim sw As New System.IO.StreamWriter(strConfigFile, False, GetEncoding(932))
        'DEFAULT NetaPad.ini
        sw.WriteLine(strBackImageFile)
        ' Written in this exact order because LoadConfig assigns lines by position.
        sw.WriteLine(intDefaultWindowWidth)
        sw.WriteLine(intDefaultWindowHeight)
        sw.WriteLine(blnNoBackImage)
        sw.WriteLine(blnImgSizeLock)
        ' The note comes after the five values, and LoadConfig stops reading after the fifth line,
        ' so it never affects loading.
        sw.Write(CrLf & "※注意 このファイルは直接編集しないでください。")

        sw.Close()
    End Sub

    Public Sub LoadConfig()
        If System.IO.File.Exists(strConfigFile) Then
            Try
                Dim sr As New System.IO.StreamReader(strConfigFile, GetEncoding(932))

                '設定読み込み
                'DEFAULT NetaPad.ini
                strBackImageFile = sr.ReadLine()
                ' ReadLine returns a string, which is converted implicitly to Integer or Boolean;
                ' a line such as "abc" throws and lands in the Catch below.
                intDefaultWindowWidth = sr.ReadLine()
                intDefaultWindowHeight = sr.ReadLine()
                blnNoBackImage = sr.ReadLine()
                blnImgSizeLock = sr.ReadLine()
                sr.Close()
            Catch Ex As Exception
                MessageBox.Show("設定読み込み中にエラーが発生しました。" & CrLf & _
                                "設定ファイルを削除してください。" & CrLf & _
                                "設定ファイルは、""NetaPad.ini""です。", strSoftName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End Try
        Else
            ' These defaults (480x400) differ from the field initializers (380x300) and apply
            ' whenever no ini file exists.
            strBackImageFile = "<default>"
            intDefaultWindowWidth = 480
            intDefaultWindowHeight = 400
            blnNoBackImage = False
            blnImgSizeLock = True
        End If
    End Sub

    ''' <summary>
    ''' The parameter strGrep shadows the module field of the same name. Example: lines "abc" and
    ''' "xyz" with word "b" give "abc"+CrLf, or "xyz"+CrLf when blnV is True. An empty word matches
    ''' at index 0, so every line is kept, or none when blnV is True.
    ''' </summary>
    Public Function grep(ByVal strSrcFile As String, _
                         ByVal strGrep As String, _
                         ByVal blnV As Boolean) As String

        Dim str As String = ""
        Dim intIdx As Integer = 0
        Dim sr As New System.IO.StreamReader(strSrcFile, GetEncoding(932))
        Dim strResult As String = ""

        If blnV = False Then
            ' Peek returns -1 at end of file, so the loop reads every line, including a last line
            ' without a line break.
            Do While sr.Peek() <> -1
                str = sr.ReadLine
                intIdx = str.IndexOf(strGrep)
                If intIdx >= 0 Then
                    strResult += str & CrLf
                End If
            Loop
        Else
            Do While sr.Peek() <> -1
                str = sr.ReadLine
                intIdx = str.IndexOf(strGrep)
                If intIdx = -1 Then
                    strResult += str & CrLf
                End If
            Loop
        End If

        sr.Close()

        Return strResult
    End Function
End Module
