''' <summary>
''' Tests frmLogon in re-logon mode. The constructor fills the global user, database and server,
''' which the dialog restores into its boxes. After each test, FormTest closes every form that is
''' left open.
''' </summary>
Public Class LogonTests
    Inherits FormTest

    Public Sub New()
        g_blnReLogon = True
        g_strUID = "sa"
        g_strDBN = "test"
        g_strSVR = "localhost"
    End Sub

    <Fact>
    Public Sub OkSavesTheValuesAndOpensTheQueryWindow()
        Dim frm As New frmLogon
        frm.Show()
        frm.txtUID.Text = "tester"
        frm.txtDBN.Text = "db1"
        frm.cmdLogon.PerformClick()
        Assert.True(frm.IsDisposed)
        Assert.Equal("(無題) - SQL Query [ tester@db1:localhost ]", OpenFormsOf(Of frmSql)().Single().Text)
        ' Pressing OK stores the values under HKCU\Software\App with "_MsSql" names, and this
        ' reads them back.
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\App")
        Assert.Equal({"tester", "db1", "localhost"}, {key.GetValue("strUID_MsSql"), key.GetValue("strDBN_MsSql"), key.GetValue("strSVR_MsSql")})
    End Sub

    <Fact>
    Public Sub EmptyDatabaseNameKeepsTheDialogOpen()
        Dim frm As New frmLogon
        frm.Show()
        ' A space-only name counts as empty.
        frm.txtDBN.Text = " "
        Dim messages As List(Of String) = MessagesOf(Sub() frm.cmdLogon.PerformClick())
        Assert.Equal("データベース名が入力されていません" & vbCrLf & "正しい値を入力して下さい", messages.Single())
        Assert.False(frm.IsDisposed)
        Assert.Empty(OpenFormsOf(Of frmSql)())
    End Sub

    ' The test runner's own arguments are the launch argument here: without "@" all of it is the database name.
    <Fact>
    Public Sub LaunchArgumentLogsOnWithoutOk()
        ' Without re-logon, the form logs on from the launch argument as soon as it is shown. With
        ' no user name given, the connection text is expected to begin with SSPI.
        g_blnReLogon = False
        Dim frm As New frmLogon
        frm.Show()
        Assert.True(frm.IsDisposed)
        Assert.Equal("SSPI@" & Command().Trim & ":localhost", g_strViewCON)
        Assert.Single(OpenFormsOf(Of frmSql)())
    End Sub

    <Fact>
    Public Sub ReLogonRestoresTheBoxesAndRetitles()
        Dim frm As New frmSql
        frm.Show()
        g_strPWD = "secret"
        HandleModals(Sub() frm.mnuReLogon.PerformClick(),
                     Sub(dlg)
                         Dim logon As frmLogon = DirectCast(dlg, frmLogon)
                         ' The other boxes come back from the globals, but the password box stays
                         ' empty even though g_strPWD was set.
                         Assert.Equal({"sa", "", "test", "localhost"}, {logon.txtUID.Text, logon.txtPWD.Text, logon.txtDBN.Text, logon.txtSVR.Text})
                         logon.txtDBN.Text = "other"
                         logon.cmdLogon.PerformClick()
                     End Sub)
        Assert.Equal("(無題) - SQL Query [ sa@other:localhost ]", frm.Text)
    End Sub
End Class
