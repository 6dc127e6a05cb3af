' Holds shared state for the program's forms: login and connection settings, per-field arrays,
' generated VB source text, row limits, font size and file paths. frmVbSource reads the source
' text and font size from here. The one routine builds a window caption from a file name, an edit
' flag, the program name and a connection label.
Option Strict On
Module mbas_ExcelOutputTest
    ' ユーザーID
    Public g_strUID As String
    ' パスワード
    Public g_strPWD As String
    ' データベース
    Public g_strDBN As String
    ' サーバー
    Public g_strSVR As String
    ' ポータル
    Public g_strPRT As String
    ' コンフィグ
    Public g_strCON As String
    ' ビュー用コンフィグ
    Public g_strViewCON As String
    ' フィールド名
    Public g_strFieldName() As String
    ' 入力値
    Public g_strValue() As String
    ' 通常/編集(予約)
    Public g_strEdit() As String
    ' 接続状態
    Public g_blnOpen As Boolean
    ' VBソース
    Public g_strVbSource As String

    ' 行数上限
    Public Const gcst_intRowMax As Integer = 65535
    ' 行数上限
    Public g_intRowMax As Integer

    ' フォントサイズ
    Public g_intFontSize As Integer

    ' プロパティファイル
    Public g_strProperty As String
    ' ホームページ
    Public Const gcst_strHomePage As String = "http://homepage.example/"
    ' ヘルプパス
    Public Const gcst_strHelpPath As String = "http://homepage.example/help/putS2E_1_0/help_frame.html"
    Public g_blnReLogon As Boolean
    Public g_strPath As String
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so it can go to gsub_setTitle before any file
    ''' is opened.
    ''' </summary>
    Public g_strOpenFileName As String = ""

    ' タイトル設定処理
    Public Sub gsub_setTitle(ByVal objForm As Form, _
                             ByVal strProgramName As String, _
                             ByVal strFileName As String, _
                             ByVal blnEdit As Boolean, _
                             ByVal strConnect As String)
        ' 開いているファイル名及び編集中かの表示処理
        Dim strTitle As String = ""

        ' A blank or whitespace-only name shows as (無題); Nothing would fail at Trim.
        If strFileName.Trim = "" Then
            strTitle = strTitle & "(無題)"
        Else
            strTitle = strTitle & strFileName
        End If
        If blnEdit = True Then
            strTitle = strTitle & " (編集)"
        End If
        ' プログラム名及び接続DBの表示処理
        strTitle = strTitle & " - " & strProgramName & " [ " & strConnect & " ]"

        ' For example, file "a.sql", edit on, program "P" and connection "DB1" give "a.sql (編集) -
        ' P [ DB1 ]".
        objForm.Text = strTitle
    End Sub
End Module
