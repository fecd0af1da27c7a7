''' <summary>
''' The start of the program and the values that the screen and its parts share.
''' </summary>
Public Module modMain

    Public Const gstrPGMID As String = "MT1218"
    Public Const gstrName As String = "店舗システム"
    Public Const gstrVER As String = "Ver 1.0.0"

    ''' <summary>
    ''' The program's folder, the one that holds INI\.
    ''' </summary>
    Public gstrAPL_PATH As String

    ' 設定 (INI\MT1218.ini)
    Public gintIni会社 As Integer
    Public gintIni店舗 As Integer
    Public gintIni端末 As Integer
    Public glngIni担当者 As Long
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    ''' <summary>99999 = any store may be entered.</summary>
    Public gintIni処理店舗 As Integer
    ''' <summary>1 = the number's Home key opens the mix list.</summary>
    Public gintIni検索 As Integer
    Public gblnIni実行chk As Boolean
    Public gintSyohnTenpoLock As Integer
    Public gstrIniDB As String

    ' 処理区分の色と表示
    Public ReadOnly gcolBフリー As Color = Color.FromArgb(224, 224, 224)
    Public ReadOnly gcolFフリー As Color = Color.Black
    Public ReadOnly gcolB新規 As Color = Color.FromArgb(192, 224, 255)
    Public ReadOnly gcolF新規 As Color = Color.Blue
    Public ReadOnly gcolB変更 As Color = Color.FromArgb(192, 255, 192)
    Public ReadOnly gcolF変更 As Color = Color.DarkGreen
    Public ReadOnly gcolB削除 As Color = Color.FromArgb(255, 208, 208)
    Public ReadOnly gcolF削除 As Color = Color.Red
    Public ReadOnly gcolB印字 As Color = Color.FromArgb(255, 255, 192)
    Public ReadOnly gcolF印字 As Color = Color.DarkOrange
    Public Const gstrフリー処理 As String = "フリー"
    Public Const gstr新規処理 As String = "新規"
    Public Const gstr変更処理 As String = "変更"
    Public Const gstr削除処理 As String = "削除"
    Public Const gstr印字処理 As String = "印字"

    ' 登録キー
    Public gintM_Tenpo As Integer
    Public gintM_Cd As Integer
    Public gintM_Max As Integer

    ''' <summary>The products of the mix that was read; empty for a new number.</summary>
    Public gDBTable As DataTable
    Public gcnnMate As NpgsqlConnection
    Public gtrnOracle As NpgsqlTransaction

    Public gobjCommDB As clsCommDB
    Public gobjTenpo As clsTenpo
    Public gobjTanto As clsTanto
    Public gobjMixmt As clsMixmt
    Public gobjSyohn As clsSyohn
    Public gobjPassWord As frmPassWord
    Public gFrmMs_Get As frmMs_Get
    Public gFrmSyohn_Select_Dsp As frmSyohn_Select_Dsp

    Public Sub Main()
        Application.EnableVisualStyles()
        subInit(Application.StartupPath)
        Application.Run(fncMainForm())
        gcnnMate.Close()
    End Sub

    ''' <summary>
    ''' The screen. Its designer's layout is for a 6x12 font: the scaling to this machine's default font is
    ''' undone, so the positions that the screen definition sets match the rest of the screen.
    ''' </summary>
    Public Function fncMainForm() As mFrmMT1218
        Dim frm As New mFrmMT1218
        frm.Scale(New SizeF(6.0F / frm.CurrentAutoScaleDimensions.Width, 12.0F / frm.CurrentAutoScaleDimensions.Height))
        ' Mono draws a label's text only where a whole line fits, as the mode caption's does not.
        For Each ctl As Control In frm.Controls
            If TypeOf ctl Is Label AndAlso ctl.Height <= ctl.Font.Height Then ctl.Height = ctl.Font.Height + 1
        Next
        Return frm
    End Function

    ''' <summary>
    ''' Reads the settings, opens the database and creates the shared objects.
    ''' </summary>
    Public Sub subInit(ByVal strPath As String)
        gstrAPL_PATH = strPath
        Dim ini As New Dictionary(Of String, String)
        For Each strLine As String In IO.File.ReadAllLines(IO.Path.Combine(strPath, "INI", "MT1218.ini"))
            Dim intPos As Integer = strLine.IndexOf("="c)
            If intPos > 0 AndAlso Not strLine.StartsWith(";") Then
                ini(strLine.Substring(0, intPos).Trim) = strLine.Substring(intPos + 1).Trim
            End If
        Next
        gintIni会社 = CInt(ini("会社"))
        gintIni店舗 = CInt(ini("店舗"))
        gintIni端末 = CInt(ini("端末"))
        glngIni担当者 = CLng(ini("担当者"))
        gintIni端末Level = CInt(ini("端末Level"))
        gintIni担当Level = CInt(ini("担当Level"))
        gintIniメンテMode = CInt(ini("メンテMode"))
        gintIni処理店舗 = CInt(ini("処理店舗"))
        gintIni検索 = CInt(ini("検索"))
        gblnIni実行chk = ini("実行chk") = "1"
        gintSyohnTenpoLock = CInt(ini("商品店舗Lock"))
        gstrIniDB = ini("DB")

        gDBTable = New DataTable
        gcnnMate = New NpgsqlConnection(gstrIniDB)
        gcnnMate.Open()

        gobjCommDB = New clsCommDB
        gobjTenpo = New clsTenpo
        gobjTanto = New clsTanto
        gobjMixmt = New clsMixmt
        gobjSyohn = New clsSyohn
        gobjPassWord = New frmPassWord
        gFrmMs_Get = New frmMs_Get
        gFrmSyohn_Select_Dsp = New frmSyohn_Select_Dsp
    End Sub

End Module
