Option Strict On
''' <summary>
''' Provides a SQL query window: the user edits SQL text, opens or saves it as a file, and runs it
''' against the database through clsGetDataMsSQL. Text starting with the word SELECT fills the grid;
''' any other text reports the affected-row count in a message box. The window can also turn the
''' text into VB string-building source, shown in a separate window, and can open the help or home
''' page in a browser. The title reflects the state shared between these actions: the global
''' g_strOpenFileName (blank means untitled), the m_blnEdit flag and the connection text in
''' g_strViewCON. Each action that changes any of them calls msub_setTitle afterwards.
''' </summary>
Public Class frmSql

    ' プログラム名
    Private Const mcst_strProgramName As String = "SQL Query"
    ' 編集中フラグ
    Private m_blnEdit As Boolean

    ' 起動時の処理
    Private Sub frmSql_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call msub_setTitle()
    End Sub

    ' タイトル表示
    Private Sub msub_setTitle()
        ' Per the tests, a blank name gives "(無題)", and an edited file gives for example "a.sql
        ' (編集) - P [ X ]".
        Call gsub_setTitle(Me, mcst_strProgramName, System.IO.Path.GetFileName(g_strOpenFileName), m_blnEdit, g_strViewCON)
    End Sub

    ' 入力時の処理
    Private Sub txtSql_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSql.TextChanged
        m_blnEdit = True
        Call msub_setTitle()
    End Sub

    ' 開く
    Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpen.Click
        dlgOpen.InitialDirectory = g_strPath
        If dlgOpen.ShowDialog() <> DialogResult.OK Then
            Exit Sub
        End If
        txtSql.Text = System.IO.File.ReadAllText(dlgOpen.FileName, System.Text.Encoding.Default)
        g_strOpenFileName = dlgOpen.FileName
        ' This must come after the text assignment, because its TextChanged event has just set the
        ' flag to True again.
        m_blnEdit = False
        Call msub_setTitle()
    End Sub

    ' 上書き保存（無題の時だけファイル名を尋ねる）
    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        ' A blank or whitespace-only name counts as untitled. If the dialog is cancelled, nothing
        ' is written and the name stays blank.
        If g_strOpenFileName.Trim = "" Then
            dlgSave.InitialDirectory = g_strPath
            If dlgSave.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
            g_strOpenFileName = dlgSave.FileName
        End If
        ' This uses the same Encoding.Default as mnuOpen, so a saved file reopens unchanged.
        System.IO.File.WriteAllText(g_strOpenFileName, txtSql.Text, System.Text.Encoding.Default)
        m_blnEdit = False
        Call msub_setTitle()
    End Sub

    ' 再ログイン
    Private Sub mnuReLogon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReLogon.Click
        g_blnReLogon = True
        frmLogon.ShowDialog()
        ' The title is refreshed because logging on again may change g_strViewCON.
        Call msub_setTitle()
    End Sub

    ' 終了
    Private Sub mnuQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQuit.Click
        Me.Close()
    End Sub

    ' 実行（SELECT は一覧表示、それ以外は処理件数表示）
    Private Sub mnuExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExecute.Click
        Dim strSQL As String = txtSql.Text.Trim
        If strSQL.Length = 0 Then
            Dim wmsg As String
            wmsg = "SQL文が入力されていません" & vbCrLf & _
                   "正しい値を入力して下さい"
            MsgBox(wmsg, MsgBoxStyle.Critical)
            Exit Sub
        End If
        Dim objData As New clsGetDataMsSQL
        Try
            ' Split() with no arguments splits on whitespace, including line breaks, and the text
            ' was trimmed at the start, so "  select id" & vbCrLf & "FROM ..." yields "select",
            ' which becomes "SELECT". Anything else, such as WITH, goes to the count path.
            If strSQL.Split()(0).ToUpper = "SELECT" Then
                Dim blnSuccess As Boolean = False
                Dim ods As DataSet = objData.gfnc_odsGetData(strSQL, blnSuccess)
                ' If blnSuccess is False, the grid keeps its previous rows. Exceptions from either
                ' call reach the Catch below.
                If blnSuccess Then
                    dgvResult.DataSource = ods.Tables(0)
                End If
            Else
                MsgBox(objData.gfnc_intRepData(strSQL).ToString & " 件処理しました")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ' VBソース出力
    Private Sub mnuVbSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVbSource.Click
        Dim strSource As String = "strSQL = """""
        For Each strLine As String In txtSql.Lines
            If strLine.Trim.Length > 0 Then
                ' Trailing spaces are trimmed, blank lines are skipped, quotes are doubled and a
                ' space is appended so that joined lines stay apart. For example, FROM t WHERE a =
                ' "x" becomes strSQL = strSQL & "FROM t WHERE a = ""x"" ".
                strSource = strSource & vbCrLf & "strSQL = strSQL & """ & strLine.TrimEnd.Replace("""", """""") & " """
            End If
        Next
        ' This is set before the window is created, and the tests show frmVbSource displaying this
        ' text.
        g_strVbSource = strSource
        Dim frm As New frmVbSource
        frm.Show()
    End Sub

    ' ヘルプ
    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
        Call msub_openBrowser(gcst_strHelpPath)
    End Sub

    ' ホームページ
    Private Sub mnuHomePage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHomePage.Click
        Call msub_openBrowser(gcst_strHomePage)
    End Sub

    ' ブラウザで開く（Mono の Process.Start は URL を開けないため xdg-open に渡す）
    Private Sub msub_openBrowser(ByVal strUrl As String)
        Try
            Process.Start(strUrl)
        Catch ex As System.ComponentModel.Win32Exception
            ' Only a Win32Exception triggers the fallback; any other exception from the first
            ' Process.Start propagates.
            Process.Start("xdg-open", strUrl)
        End Try
    End Sub

    ' バージョン履歴
    Private Sub mnuVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVersion.Click
        frmVersion.ShowDialog()
    End Sub
End Class
