Option Strict On
Public Class frmVbSource

    ' プログラム名
    Private Const mcst_strProgramName As String = "SQL to VB Source Output"
    ' タイトル
    Private m_strTitle As String

    ' 起動時の処理
    Private Sub frmVbSource_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = mcst_strProgramName
        txtSource.Text = g_strVbSource
        Call msub_setFormInit()
    End Sub

    ' リサイズ時の処理
    Private Sub frmVbSource_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Call msub_setFormInit()
    End Sub

    ' 初期表示
    Private Sub msub_setFormInit()
        ' g_intFontSize must be above zero or the Font constructor throws; one shared font keeps
        ' the ruler columns aligned with the source text. The previous font is released.
        Dim fntOld As Font = txtSource.Font
        txtSource.Font = New Font("ＭＳ ゴシック", g_intFontSize, FontStyle.Regular)
        lblGauge.Font = txtSource.Font
        lblFigure.Font = txtSource.Font
        fntOld.Dispose()

        lblFigure.Top = 2
        ' Fonts are set first because the auto-sized labels take their heights from them.
        lblGauge.Top = lblFigure.Top + lblFigure.Height
        txtSource.Top = lblGauge.Top + lblGauge.Height
        txtSource.Width = ClientSize.Width
        ' E.g. 12-pixel labels, client height 403: 403 - 12 - 12 - 2 = 377.
        txtSource.Height = ClientSize.Height - lblFigure.Height - lblGauge.Height - 2

        lblCover.Top = lblFigure.Top
        lblCover.Left = ClientSize.Width - lblCover.Width
    End Sub
End Class
