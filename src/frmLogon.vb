' Collects SQL Server sign-in details, typed by the user or passed on the command line, into
' shared globals that frmSql uses afterwards. On load, display settings and the last-used UID,
' database and server come from the CurrentUser registry key, or from the globals on re-logon.
' msub_chkConnectString validates and saves the fields and builds g_strViewCON. Only when it
' returns True is frmSql shown and this form closed.
Imports Microsoft.Win32
Public Class frmLogon
    ''' <summary>
    ''' Opened or created once per form instance; Load reads from it and the check writes to it.
    ''' </summary>
    Dim RegKey As Microsoft.Win32.RegistryKey = _
             Registry.CurrentUser.CreateSubKey("Software\App")
    Public Shared Function GetAppPath() As String
        Return System.IO.Path.GetDirectoryName( _
            System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function
    Private Sub cmdLogon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLogon.Click
        If msub_chkConnectString() = True Then
            frmSql.Show()
            Me.Close()
            Exit Sub
        End If
        Exit Sub
    End Sub
    '-----------------------------------------------------------------------------
    Private Sub cmdQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuit.Click
        Me.Close()
    End Sub
    '-----------------------------------------------------------------------------
    Private Function msub_chkConnectString(Optional ByVal strParCON As String = "") As Boolean
        g_strUID = Me.txtUID.Text.Trim
        ' The UID is saved before validation, so it persists even if a later check fails. The
        ' password is kept only in memory.
        RegKey.SetValue("strUID_MsSql", g_strUID)
        '-----------------------------------------------------------------------------
        g_strPWD = Me.txtPWD.Text.Trim
        If Me.txtDBN.Text.Trim.Length = 0 Then
            Dim wmsg As String
            wmsg = "データベース名が入力されていません" & vbCrLf & _
                   "正しい値を入力して下さい"
            MsgBox(wmsg, MsgBoxStyle.Critical, "ログインエラー")
            Exit Function
        End If
        g_strDBN = Me.txtDBN.Text.Trim
        RegKey.SetValue("strDBN_MsSql", g_strDBN)
        If Me.txtSVR.Text.Trim.Length = 0 Then
            Dim wmsg As String
            wmsg = "サーバー名が入力されていません" & vbCrLf & _
                   "正しい値を入力して下さい"
            MsgBox(wmsg, MsgBoxStyle.Critical, "ログインエラー")
            Exit Function
        End If
        g_strSVR = Me.txtSVR.Text.Trim
        RegKey.SetValue("strSVR_MsSql", g_strSVR)
        If g_strUID.Trim.Length > 0 Then
            g_strViewCON = g_strUID & "@" & g_strDBN & ":" & g_strSVR
        Else
            ' Example: UID "", DBN "Sales", SVR "srv1" gives "SSPI@Sales:srv1".
            g_strViewCON = "SSPI@" & g_strDBN & ":" & g_strSVR
        End If
        Return True
    End Function
    '-----------------------------------------------------------------------------
    Private Sub frmLogon_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '再ログイン時
        If g_blnReLogon Then
            ' On re-logon the fields come from the globals and all registry and command-line
            ' handling is skipped. The password box is not refilled.
            txtUID.Text = g_strUID
            txtDBN.Text = g_strDBN
            txtSVR.Text = g_strSVR
            GoTo EndSub1
        End If
        If RegKey.GetValue("intRowMax_MsSql") = Nothing Then
            g_intRowMax = gcst_intRowMax
        Else
            g_intRowMax = RegKey.GetValue("intRowMax_MsSql")
        End If
        If RegKey.GetValue("intFontSize_MsSql") = Nothing Then
            g_intFontSize = 9
        Else
            g_intFontSize = RegKey.GetValue("intFontSize_MsSql")
        End If
        If RegKey.GetValue("strPath_MsSql") = Nothing Then
            g_strPath = "C:\Temp"
        Else
            g_strPath = RegKey.GetValue("strPath_MsSql")
        End If
        Dim strCmdLine As String
        strCmdLine = Microsoft.VisualBasic.Command
        ' With no arguments, only the saved fields are prefilled and the user must press Logon.
        If strCmdLine.Trim.Length = 0 Then
            If RegKey.GetValue("strUID_MsSql") <> Nothing Then
                txtUID.Text = RegKey.GetValue("strUID_MsSql")
            End If
            If RegKey.GetValue("strDBN_MsSql") <> Nothing Then
                txtDBN.Text = RegKey.GetValue("strDBN_MsSql")
            End If
            If RegKey.GetValue("strSVR_MsSql") <> Nothing Then
                txtSVR.Text = RegKey.GetValue("strSVR_MsSql")
            End If
            Exit Sub
        End If
        ' Expected form is uid/pwd@db:server. For example, "sa/pw@Sales:srv1" gives server "srv1",
        ' database "Sales", UID "sa" and password "pw". With other than exactly one ":", the
        ' server box keeps its earlier value.
        Dim myAryUserSVR() As String = strCmdLine.Split(CChar(":"))
        If myAryUserSVR.Length = 2 Then
            txtSVR.Text = myAryUserSVR(1)
        End If
        Dim myAryUserDBN() As String = myAryUserSVR(0).Split(CChar("@"))
        If myAryUserDBN.Length = 2 Then
            txtDBN.Text = myAryUserDBN(1)
            Dim myAryUserPWD() As String = myAryUserDBN(0).Split(CChar("/"))
            If myAryUserPWD.Length = 2 Then
                txtPWD.Text = myAryUserPWD(1)
            Else
                txtPWD.Text = ""
            End If
            txtUID.Text = myAryUserPWD(0)
        Else
            ' Without "@", the whole first part is the database name and the credentials are
            ' cleared.
            txtDBN.Text = myAryUserDBN(0)
            txtPWD.Text = ""
            txtUID.Text = ""
        End If
        ' Signs in straight from the command line. On failure, the error box has already shown and
        ' the form stays open for correction.
        If msub_chkConnectString() = True Then
            frmSql.Show()
            Me.Close()
            Exit Sub
        End If
EndSub1:
    End Sub
End Class
