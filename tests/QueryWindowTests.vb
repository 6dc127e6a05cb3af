''' <summary>
''' Tests the frmSql menu actions other than Execute, and the title helper. g_intFontSize is set
''' before the window opens, and the VB source window is expected to use it for its text box.
''' </summary>
Public Class QueryWindowTests
    Inherits FormTest

    Private ReadOnly m_frmSql As New frmSql

    Public Sub New()
        g_intFontSize = 9
        m_frmSql.Show()
    End Sub

    <Fact>
    Public Sub VbSourceOutputOpensTheSourceWindow()
        m_frmSql.txtSql.Text = "SELECT *   " & vbCrLf & "  " & vbCrLf & "FROM t WHERE a = ""x"""
        m_frmSql.mnuVbSource.PerformClick()
        Dim frm As frmVbSource = OpenFormsOf(Of frmVbSource)().Single()
        ' The blank middle line is dropped, "SELECT *   " loses its trailing spaces and the
        ' embedded quotes are doubled.
        Assert.Equal("strSQL = """"" & vbCrLf & "strSQL = strSQL & ""SELECT * """ & vbCrLf & "strSQL = strSQL & ""FROM t WHERE a = """"x"""" """, frm.txtSource.Text)
        Assert.Equal(9.0F, frm.txtSource.Font.Size)
        frm.ClientSize = New Drawing.Size(500, 300)
        ' After a resize, the text box fills the client width and starts just below the gauge
        ' label.
        Assert.Equal(500, frm.txtSource.Width)
        Assert.Equal(frm.lblGauge.Bottom, frm.txtSource.Top)
    End Sub

    <Fact>
    Public Sub VersionHistoryClosesWithOk()
        Dim shown As New List(Of Form)
        HandleModals(Sub() m_frmSql.mnuVersion.PerformClick(),
                     Sub(dlg)
                         shown.Add(dlg)
                         DirectCast(dlg, frmVersion).cmdQuit.PerformClick()
                     End Sub)
        ' After OK, the dialog is no longer visible.
        Assert.False(shown.Single().Visible)
    End Sub

    ' xdg-open hands the address to $BROWSER, here a script that writes it to a file.
    <Fact>
    Public Sub HelpAndHomePageOpenInTheBrowser()
        Dim strDir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        IO.File.WriteAllText(strDir & "/browser", "#!/bin/sh" & vbLf & "echo ""$1"" >> " & strDir & "/opened" & vbLf)
        Process.Start("chmod", "+x " & strDir & "/browser").WaitForExit()
        Environment.SetEnvironmentVariable("BROWSER", strDir & "/browser")
        m_frmSql.mnuHelp.PerformClick()
        m_frmSql.mnuHomePage.PerformClick()
        Dim opened As String() = {}
        ' The browser script runs asynchronously, so the test polls up to 100 times at 100 ms,
        ' about 10 seconds, until both addresses are written.
        For i As Integer = 1 To 100
            If IO.File.Exists(strDir & "/opened") Then opened = IO.File.ReadAllLines(strDir & "/opened")
            If opened.Length = 2 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        ' The sort makes the check independent of which launch wrote first, and relies on the help
        ' path being the longer string.
        Assert.Equal({gcst_strHelpPath, gcst_strHomePage}, opened.OrderByDescending(Function(s) s.Length))
    End Sub

    <Fact>
    Public Sub TitleShowsFileNameOrUntitledAndEditing()
        Dim frm As New Form
        gsub_setTitle(frm, "P", " ", False, "X")
        Assert.Equal("(無題) - P [ X ]", frm.Text)
        gsub_setTitle(frm, "P", "a.sql", True, "X")
        Assert.Equal("a.sql (編集) - P [ X ]", frm.Text)
        g_strViewCON = "sa@test:localhost"
        m_frmSql.txtSql.Text = "SELECT 1"
        ' Setting the text marks the window as edited and refreshes the title, using the new
        ' g_strViewCON.
        Assert.Equal("(無題) (編集) - SQL Query [ sa@test:localhost ]", m_frmSql.Text)
    End Sub
End Class
