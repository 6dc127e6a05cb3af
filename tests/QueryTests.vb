' Runs against the SQL Server stand-in on localhost (started by the test command on a fresh data folder).
Public Class QueryTests
    Inherits FormTest

    ''' <summary>
    ''' xUnit creates a new instance for each test, so each test gets its own window, which FormTest
    ''' closes afterwards.
    ''' </summary>
    Private ReadOnly m_frmSql As New frmSql

    Public Sub New()
        g_strUID = "sa"
        g_strPWD = "x"
        ' A new GUID in the name gives each test its own empty database, so CREATE TABLE item in
        ' two tests does not collide.
        g_strDBN = "test" & Guid.NewGuid().ToString("N")
        g_strSVR = "localhost"
        m_frmSql.Show()
    End Sub

    <Fact>
    Public Sub StatementsGiveCountsAndSelectGivesRows()
        Dim objData As New clsGetDataMsSQL
        ' DDL reports 0 rows. The two-row insert that follows reports 2.
        Assert.Equal(0, objData.gfnc_intRepData("CREATE TABLE item (id INTEGER, name TEXT, price REAL)"))
        Assert.Equal(2, objData.gfnc_intRepData("INSERT INTO item VALUES (1, 'りんご', 1.5), (2, NULL, NULL)"))
        Dim blnSuccess As Boolean = False
        Dim ods As DataSet = objData.gfnc_odsGetData("SELECT * FROM item ORDER BY id", blnSuccess)
        Assert.True(blnSuccess)
        ' INTEGER comes back as Long, TEXT as String and REAL as Double; NULL comes back as
        ' DBNull.
        Assert.Equal({1L, "りんご", 1.5}, ods.Tables(0).Rows(0).ItemArray)
        Assert.Equal({2L, DBNull.Value, DBNull.Value}, ods.Tables(0).Rows(1).ItemArray)
    End Sub

    <Fact>
    Public Sub ExecuteShowsCountsThenRowsInTheGrid()
        m_frmSql.txtSql.Text = "CREATE TABLE item (id INTEGER)"
        Assert.Equal({"0 件処理しました"}, MessagesOf(Sub() m_frmSql.mnuExecute.PerformClick()))
        m_frmSql.txtSql.Text = "INSERT INTO item VALUES (7), (8)"
        Assert.Equal({"2 件処理しました"}, MessagesOf(Sub() m_frmSql.mnuExecute.PerformClick()))
        ' Leading spaces and lowercase still take the SELECT path, so no message box appears and
        ' the rows go to the grid.
        m_frmSql.txtSql.Text = "  select id" & vbCrLf & "FROM item ORDER BY id"
        Assert.Empty(MessagesOf(Sub() m_frmSql.mnuExecute.PerformClick()))
        Assert.Equal({7L, 8L}, m_frmSql.dgvResult.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(0).Value))
    End Sub

    <Fact>
    Public Sub ErrorsReachTheCallerAndShowTheirMessage()
        ' gfnc_intRepData does not catch server errors; they reach the caller as SqlException.
        Dim ex As SqlClient.SqlException = Assert.Throws(Of SqlClient.SqlException)(Sub() Call New clsGetDataMsSQL().gfnc_intRepData("DELETE FROM missing"))
        Assert.Contains("no such table: missing", ex.Message)
        m_frmSql.txtSql.Text = "SELECT * FROM missing"
        Assert.Contains("no such table: missing", MessagesOf(Sub() m_frmSql.mnuExecute.PerformClick()).Single())
        m_frmSql.txtSql.Text = " "
        Assert.Equal({"SQL文が入力されていません" & vbCrLf & "正しい値を入力して下さい"}, MessagesOf(Sub() m_frmSql.mnuExecute.PerformClick()))
        ' "server,port" points SqlClient at port 1, where nothing listens. The connection failure
        ' is caught in mnuExecute and shown as one message.
        g_strSVR = "localhost,1"
        Assert.Single(MessagesOf(Sub() m_frmSql.mnuExecute.PerformClick()))
    End Sub

    ' A blank user name means Windows login for both: it cannot succeed here, but it must not be sent as user ''.
    <Fact>
    Public Sub BlankUserUsesWindowsLoginForQueriesAndStatements()
        ' A whitespace-only user name counts as blank.
        g_strUID = " "
        Dim objData As New clsGetDataMsSQL
        Dim exStatement As Exception = Assert.ThrowsAny(Of Exception)(Sub() objData.gfnc_intRepData("CREATE TABLE t (a)"))
        Dim exQuery As Exception = Assert.ThrowsAny(Of Exception)(Sub() objData.gfnc_odsGetData("SELECT 1", False))
        Assert.DoesNotContain("Login failed", exStatement.Message)
        Assert.DoesNotContain("Login failed", exQuery.Message)
    End Sub
End Class
