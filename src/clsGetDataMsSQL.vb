' Runs SQL text against SQL Server over a connection string built from the shared values g_strSVR,
' g_strDBN, g_strUID and g_strPWD. gfnc_odsGetData fills a DataSet from a query, and
' gfnc_intRepData executes a non-query and returns its count. Both use integrated security when
' g_strUID is Nothing or blank, and otherwise use g_strUID and g_strPWD. Each call opens and
' closes its own connection.
Option Strict Off
Option Explicit On
Imports System.Data
Imports System.Data.SqlClient

Public Class clsGetDataMsSQL

    ''' <summary>
    ''' SELECT，WHERE 用SQL文のデータを取り出す（Database:MsSQL)
    ''' </summary>
    ''' <param name="strSQL">SQL文（SELECT，WHEREを含む）</param>
    ''' <param name="blnSuccess">取り出し成功フラグ(True:成功)</param>
    ''' <returns>DataSetデータセット</returns>
    Public Function gfnc_odsGetData(ByVal strSQL As String, ByRef blnSuccess As Boolean) As DataSet

        Dim cmd As SqlCommand
        Dim conn As SqlConnection
        Dim da As SqlDataAdapter
        Dim ods As DataSet
        Dim strConnect As String

        'コネクションオープン
        If g_strUID = vbNullString Then
            ' VB's = treats Nothing and "" as equal, so this branch covers both; a whitespace-only
            ' ID reaches the next branch, which builds the same string.
            strConnect = "Server=" & g_strSVR & ";"
            strConnect = strConnect & "integrated security=SSPI;"
            strConnect = strConnect & "initial catalog =" & g_strDBN
        ElseIf g_strUID.Trim = "" Then
            strConnect = "Server=" & g_strSVR & ";"
            strConnect = strConnect & "integrated security=SSPI;"
            strConnect = strConnect & "initial catalog =" & g_strDBN
        Else
            strConnect = "Server=" & g_strSVR & ";"
            strConnect = strConnect & "User ID=" & g_strUID & ";"
            strConnect = strConnect & "Password=" & g_strPWD & ";"
            strConnect = strConnect & "Initial Catalog=" & g_strDBN
        End If

        conn = New SqlConnection(strConnect)
        'DataSet インスタンス生成
        ods = New DataSet
        ' Open is outside the Try, so a failed open reaches the caller and blnSuccess is
        ' untouched.
        conn.Open()
        'SqlCommand オブジェクトの作成
        cmd = New SqlCommand(strSQL, conn)
        'DataAdapater インスタンス生成＆ DataSet へのデータ入出力
        da = New SqlDataAdapter(cmd)
        Try
            da.Fill(ods)
            ' blnSuccess is only ever set True here, so the caller must set it False before the
            ' call to detect failure.
            blnSuccess = True
        Catch excFile As Exception
            ' After the message box, the DataSet is still returned, holding whatever Fill added
            ' before the error.
            MsgBox(excFile.Message.ToString, MsgBoxStyle.Critical)
        End Try

        'クロースオーバー
        conn.Close()

        Return (ods)

    End Function

    ''' <summary>
    ''' SQL文(INSERT等)を実行する。（Database:MsSQL)
    ''' </summary>
    ''' <param name="strSQL">登録用SQL文(INSERT)</param>
    ''' <returns>処理件数</returns>
    Public Function gfnc_intRepData(ByVal strSQL As String) As Integer

        Dim cmd As SqlCommand
        Dim conn As SqlConnection
        Dim intRet As Integer
        Dim strConnect As String

        ' gfnc_odsGetData と同じく、ユーザーIDが空の時は Windows 認証
        If Trim(g_strUID) = "" Then
            ' VB's Trim turns Nothing into "", so this one test covers Nothing, empty and blank
            ' IDs.
            strConnect = "Server=" & g_strSVR & ";"
            strConnect = strConnect & "integrated security=SSPI;"
            strConnect = strConnect & "initial catalog =" & g_strDBN
        Else
            strConnect = "Server=" & g_strSVR & ";"
            strConnect = strConnect & "User ID=" & g_strUID & ";"
            strConnect = strConnect & "Password=" & g_strPWD & ";"
            strConnect = strConnect & "Initial Catalog=" & g_strDBN
        End If
        'コネクションオープン
        conn = New SqlConnection(strConnect)
        conn.Open()
        Try
            'コマンド発行
            cmd = New SqlCommand(strSQL, conn)
            ' Errors from Open or from running the statement reach the caller; the connection is
            ' closed either way.
            intRet = cmd.ExecuteNonQuery
        Finally
            'クロースオーバー
            conn.Close()
        End Try

        ' ExecuteNonQuery gives the affected row count for INSERT, UPDATE or DELETE (an UPDATE
        ' touching 3 rows returns 3), and -1 for other statements.
        Return (intRet)

    End Function
End Class
