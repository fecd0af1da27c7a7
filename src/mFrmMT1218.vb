' Maintains mix-and-match master records for one company: a store code and a mix number are
' entered and looked up, and then the header fields plus a grid of member products are created,
' changed or deleted inside one database transaction. Screen layout, visibility and new-record
' defaults come from an XML file read at Shown into mudt項目Data, which also supplies each field's
' focus memo and its Home-key lookup target. mint処理区分 holds the current mode; the lookups on the
' store and number boxes can switch it, lock the key boxes and set the function-key flags in Fkey.
' sub実行処理 saves the record and then resets the screen through sub画面初期化, delegating most data work
' to shared global objects (gobjMixmt, gobjSyohn, gobjTenpo, gobjTanto) and picker forms whose key
' fields are set before each call.
Imports GrapeCity.Win.ElTabelle

Public Class mFrmMT1218

    ''' <summary>
    ''' Current mode, one of the constants below. It is set by the function keys, by the INI default
    ''' in sub画面初期化, and by the number lookup, which turns フリー into 変更 or 新規.
    ''' </summary>
    Private mint処理区分 As Integer

    ''' <summary>
    ''' Mode values. Only 0 to 2 are accepted from the INI maintenance mode in sub画面初期化, and only 0
    ''' to 4 get colours in sub処理区分画面設定.
    ''' </summary>
    Private Const フリー As Integer = 0
    Private Const 新規 As Integer = 1
    Private Const 変更 As Integer = 2
    Private Const 削除 As Integer = 3
    Private Const 出力 As Integer = 4
    Private Const 印字 As Integer = 5
    Private Const 設定 As Integer = 6

    ''' <summary>
    ''' One screen field's definition, parsed from a comma-separated XML string in this order:
    ''' caption, access level, tag, Top, up to four Left positions, TabIndex, TabStop (any nonzero
    ''' value becomes True), Home-lookup master number, new-record default, and two memo texts.
    ''' </summary>
    Structure 項目
        Dim mstrName As String
        Dim mintLevel As Integer
        Dim mintTag As Integer
        Dim mintLine As Integer
        Dim mintPos1 As Integer
        Dim mintPos2 As Integer
        Dim mintPos3 As Integer
        Dim mintPos4 As Integer
        Dim mintIndex As Integer
        Dim mintTabStop As Integer
        Dim mintHome As Integer
        Dim mstrNewSet As String
        Dim mstrMemo1 As String
        Dim mstrMemo2 As String
    End Structure

    ''' <summary>
    ''' Field definitions indexed like cntTextBox and the textbox Tags: 1 company, 2 store, 3 mix
    ''' number, 4 name, 5 to 8 dates and times, 9 to 14 quantity and amount pairs. Entry 0 only
    ''' carries the Home target used for the staff picker.
    ''' </summary>
    Dim mudt項目Data(50) As 項目
    ''' <summary>
    ''' Per-field enabled flags built by sub画面項目セット処理 and mirrored into gobjMixmt. SubMix_Data_Get
    ''' copies a field into the saved record only when its flag is set, and the mix search form
    ''' receives the whole array.
    ''' </summary>
    Public mbln有効(50) As Boolean       'コントロール有効

    ''' <summary>
    ''' Highest field index. It sizes cntTextBox and bounds the handler and layout loops, so it must
    ''' equal the last slot filled in Shown.
    ''' </summary>
    Dim mintMax_項目 As Integer = 14

    ''' <summary>
    ''' Relative path that is appended to gstrAPL_PATH when the definition file is opened.
    ''' </summary>
    Dim mstr画面定義_File As String = "\INI\MT1218ミックスマッチマスタメンテ.xml"
    Dim mstrXml画面定義_File As String
    ''' <summary>
    ''' Encoding the definition file is read with.
    ''' </summary>
    Dim Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
    ''' <summary>
    ''' Holds the deserialized definition strings; subXml_to_項目Data reads every field from it.
    ''' </summary>
    Public mXml画面定義 As XmlData = Nothing
    ''' <summary>
    ''' Deserializes the whole file into one XmlData, so the element names in the file must match
    ''' the member names of that structure.
    ''' </summary>
    Private serializer As New System.Xml.Serialization.XmlSerializer(GetType(XmlData))

    ''' <summary>
    ''' Each member holds one comma-separated definition string, which sub各項目定義変換処理 splits into a 項目
    ''' entry.
    ''' </summary>
    Public Structure XmlData
        Public Xml名称 As String
        Public Xml会社コード As String
        Public Xml店舗コード As String
        Public Xmlミックスマッチ番号 As String
        Public Xmlミックスマッチ名 As String
        Public Xml適用日 As String
        Public Xml適用戻日 As String
        Public Xml適用時間 As String
        Public Xml適用戻時間 As String
        Public Xml数量1 As String
        Public Xml金額1 As String
        Public Xml数量2 As String
        Public Xml金額2 As String
        Public Xml数量3 As String
        Public Xml金額3 As String
        Public XmlJAN As String
    End Structure

    ''' <summary>
    ''' Textboxes by field index. Slots 0 and 1 stay empty because the company field has no box,
    ''' which is why the loops over this array start at 2.
    ''' </summary>
    Private cntTextBox(mintMax_項目) As TextBox

    ''' <summary>
    ''' Enabled state for each function-key number, indexed by the F constants below. It is edited
    ''' as a whole and then pushed to the footer by subFkey_Function.
    ''' </summary>
    Dim Fkey(24) As Boolean 'ファンクション有効／無効
    ''' <summary>
    ''' Raised before focus leaves for a dialog or a function key, so that the next store or number
    ''' LostFocus check is skipped. Those LostFocus handlers, subTANTO_Get and sub画面初期化 lower it
    ''' again.
    ''' </summary>
    Private mblnChk_Cancel As Boolean
    ''' <summary>
    ''' Set while a lookup or staff check has failed. Together with mblnFButton_On it decides
    ''' whether pointing at 終了, 中止 or 担当 raises mblnChk_Cancel.
    ''' </summary>
    Private mblnERR_On As Boolean
    Private mblnFButton_On As Boolean
    ''' <summary>
    ''' Control to refocus after a mode change. Shown sets it to txtTENPO before the first
    ''' sub処理区分画面設定 call, and the Leave handler and the lookups keep it current afterwards.
    ''' </summary>
    Dim mconCONTROL As New Control
    Dim mlbl処理区分 As New Label


    ''' <summary>
    ''' Store and mix number of the record being edited. Product lookups, the product selection
    ''' dialog and sub該当商品 read these values rather than the textboxes.
    ''' </summary>
    Private mintTENPO As Integer  'セットする店舗ＣＤ
    Private mintCD As Integer  'セットするミックスマッチ番号

    Dim mint新規登録 As Integer = 0
    Dim mint変更登録 As Integer = 0
    Dim mint削除 As Integer = 0


    ''' <summary>
    ''' Products to link on save. SubSyohn_Data_Get fills it from index 1 up to gintM_Max, and slot
    ''' 0 is never filled.
    ''' </summary>
    Dim mudt格納() As stcSyohn_Data
    ''' <summary>
    ''' One product-to-mix link, written to the database by Fnc商品_Mix_登録.
    ''' </summary>
    Private Structure stcSyohn_Data  'ミックスマッチデータクラス
        Public mlngJAN As Long                       'JAN
        Public mintMIX As Integer                       'ミックスマッチ番号
        Public mintTenpo As Integer
        Public mblnSkip_Flag As Boolean
        'Choice ﾒﾝﾃでは使用しない
        Public mblnDel_FLAG As Boolean
    End Structure

    Private Structure Data
        Dim mintMIX As Integer                               'ミックスマッチ番号
        Dim mlngJAN As Long                                  'JAN
        Dim mstrNM As String                                 '名称１
        Dim mintBUMON As Integer                             '部門
        Dim mdecDKIN As Decimal
        Dim mdecUKIN As Decimal
        Dim mintDELCHK As Integer   '削除ボタン
    End Structure

    ''' <summary>
    ''' Grid row image that sub商品選択処理 uses to merge the current rows with the dialog's results
    ''' before redrawing the grid.
    ''' </summary>
    Private Structure Syohn_Data
        Dim lngCD As Long
        Dim strSYOHNNM As String
        Dim intBUMON As Integer
        Dim decDKIN As Decimal
        Dim decUKIN As Decimal
    End Structure

    ''' <summary>
    ''' Merge buffer and the number of products the selection dialog returned.
    ''' </summary>
    Private mudtSYOHN_SET() As Syohn_Data
    Private mint表示Syohn_Max As Integer

    'ファンクションキーの定義
    Private Const F終了 As Integer = 1
    ''' <summary>
    ''' Function-key numbers as they arrive from CntFP. KeyDown sends F1 as 1 through F24 as 24, and
    ''' the same numbers index Fkey and the CntFP arrays.
    ''' </summary>
    Private Const F中止 As Integer = 3
    Private Const Fフリー As Integer = 5
    Private Const F新規 As Integer = 6
    Private Const F変更 As Integer = 7
    Private Const F削除 As Integer = 8
    Private Const F出力 As Integer = 9
    Private Const F商品選択 As Integer = 10
    Private Const F検索 As Integer = 11
    Private Const F実行 As Integer = 12
    Private Const F担当 As Integer = 13
    Private Const F設定 As Integer = 17


#Region "フォームLoad"
    ''' <summary>
    ''' Runs the one-time setup in a fixed order: control array and handlers, header and footer,
    ''' grid options, layout from the XML file, screen reset, and finally the staff check. sub画面初期化
    ''' runs after the function-key setup here, so its Fkey values are the ones actually shown.
    ''' </summary>
    Private Sub FrmMT1218_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim intI As Integer

        ' コントロール配列を設定（ラベルとコントロールの位置をTag値にて合わせる）
        cntTextBox(2) = Me.txtTENPO
        cntTextBox(3) = Me.txtCD
        cntTextBox(4) = Me.txtﾐｯｸｽﾏｯﾁ名

        cntTextBox(5) = Me.txt適用日付
        cntTextBox(6) = Me.txt適用時間
        cntTextBox(7) = Me.txt適用戻日
        cntTextBox(8) = Me.txt適用戻時間

        cntTextBox(9) = Me.txt数量１
        cntTextBox(10) = Me.txt金額１
        cntTextBox(11) = Me.txt数量２
        cntTextBox(12) = Me.txt金額２
        cntTextBox(13) = Me.txt数量３
        cntTextBox(14) = Me.txt金額３

        ' Each box's Tag must equal its slot in cntTextBox, because subTextBox_GotFocus and the
        ' Home key use the Tag to index mudt項目Data.
        For intI = 2 To mintMax_項目
            AddHandler cntTextBox(intI).Leave, AddressOf subTextBox_Leave
            AddHandler cntTextBox(intI).GotFocus, AddressOf subTextBox_GotFocus
        Next


        'ヘッダー初期表示
        CntHP.mcntHP_Init()
        CntFP.mcntFP_Init()

        ' キー項目
        CntHP.mcntHP_NAME(0) = " ﾐｯｸｽﾏｯﾁﾏｽﾀｰ ﾒﾝﾃﾅﾝｽ "
        ' Header slots 0 to 8 hold the caption, program name, version, and the store, terminal and
        ' staff labels with their values. Slot 8 is later read back as the staff code.
        CntHP.mcntHP_NAME(1) = gstrName
        CntHP.mcntHP_NAME(2) = gstrVER
        CntHP.mcntHP_NAME(3) = "店舗番号:"
        CntHP.mcntHP_NAME(4) = gintIni店舗
        CntHP.mcntHP_NAME(5) = "端末番号:"
        CntHP.mcntHP_NAME(6) = gintIni端末
        CntHP.mcntHP_NAME(7) = "担当者:"
        CntHP.mcntHP_NAME(8) = glngIni担当者

        'ヘッダー表示
        CntHP.mcntHP_Disp()

        ' ファンクションキー設定
        CntFP.mcntFPintF_FUNC(0) = True
        CntFP.mcntFPintF_FUNC(F終了) = True  '終了
        CntFP.mcntFPintF_FUNC(F中止) = False  '中止
        CntFP.mcntFPintF_FUNC(Fフリー) = True  'フリー
        CntFP.mcntFPintF_FUNC(F新規) = True  '新規
        CntFP.mcntFPintF_FUNC(F変更) = True  '変更
        CntFP.mcntFPintF_FUNC(F削除) = True  '削除
        CntFP.mcntFPintF_FUNC(F出力) = True   '出力
        CntFP.mcntFPintF_FUNC(F商品選択) = True  '商品選択
        CntFP.mcntFPintF_FUNC(F検索) = False '検索
        CntFP.mcntFPintF_FUNC(F実行) = False '実行
        CntFP.mcntFPintF_FUNC(F担当) = True  '担当
        CntFP.mcntFPintF_FUNC(F設定) = True  '設定

        ' ファンクションキー名称
        CntFP.mcntFPstrL_NAME(F終了) = "F1"
        CntFP.mcntFPstrB_NAME(F終了) = "終了"
        CntFP.mcntFPcolBColor(F終了) = Color.LightCoral
        CntFP.mcntFPcolFColor(F終了) = Color.Black

        CntFP.mcntFPstrL_NAME(F中止) = "F3"
        CntFP.mcntFPstrB_NAME(F中止) = "中止"
        CntFP.mcntFPcolBColor(F中止) = Color.LightPink
        CntFP.mcntFPcolFColor(F中止) = Color.Red

        CntFP.mcntFPstrL_NAME(Fフリー) = "F5"
        CntFP.mcntFPstrB_NAME(Fフリー) = "フリー"
        CntFP.mcntFPcolBColor(Fフリー) = gcolBフリー
        CntFP.mcntFPcolFColor(Fフリー) = gcolFフリー

        CntFP.mcntFPstrL_NAME(F新規) = "F6"
        CntFP.mcntFPstrB_NAME(F新規) = "新規"
        CntFP.mcntFPcolBColor(F新規) = gcolB新規
        CntFP.mcntFPcolFColor(F新規) = gcolF新規

        CntFP.mcntFPstrL_NAME(F変更) = "F7"
        CntFP.mcntFPstrB_NAME(F変更) = "変更"
        CntFP.mcntFPcolBColor(F変更) = gcolB変更
        CntFP.mcntFPcolFColor(F変更) = gcolF変更

        CntFP.mcntFPstrL_NAME(F削除) = "F8"
        CntFP.mcntFPstrB_NAME(F削除) = "削除"
        CntFP.mcntFPcolBColor(F削除) = gcolB削除
        CntFP.mcntFPcolFColor(F削除) = gcolF削除

        CntFP.mcntFPstrL_NAME(F出力) = "F9"
        CntFP.mcntFPstrB_NAME(F出力) = "出力"
        CntFP.mcntFPcolBColor(F出力) = gcolB印字
        CntFP.mcntFPcolFColor(F出力) = gcolF印字

        CntFP.mcntFPstrL_NAME(F商品選択) = "F10"
        CntFP.mcntFPstrB_NAME(F商品選択) = "商品選択"
        CntFP.mcntFPcolBColor(F商品選択) = Color.LightGray
        CntFP.mcntFPcolFColor(F商品選択) = Color.Black

        CntFP.mcntFPstrL_NAME(F検索) = "F11"
        CntFP.mcntFPstrB_NAME(F検索) = "検索"
        CntFP.mcntFPcolBColor(F検索) = Color.LightGray
        CntFP.mcntFPcolFColor(F検索) = Color.Black

        CntFP.mcntFPstrL_NAME(F実行) = "F12"
        CntFP.mcntFPstrB_NAME(F実行) = "実行"
        CntFP.mcntFPcolBColor(F実行) = Color.WhiteSmoke
        CntFP.mcntFPcolFColor(F実行) = Color.DarkGreen

        CntFP.mcntFPstrL_NAME(F担当) = "F1 "
        CntFP.mcntFPstrB_NAME(F担当) = "担当者"
        CntFP.mcntFPcolBColor(F担当) = Color.LightGray
        CntFP.mcntFPcolFColor(F担当) = Color.Black

        CntFP.mcntFPstrL_NAME(F設定) = "F5 "
        CntFP.mcntFPstrB_NAME(F設定) = "設定"
        CntFP.mcntFPcolBColor(F設定) = Color.LightGray
        CntFP.mcntFPcolFColor(F設定) = Color.Black

        ' Copies these flags into Fkey, although sub画面初期化, called later in this handler, resets
        ' most of them.
        Fkey = CntFP.mcntFPintF_FUNC   'ファンクションキー設定のセーブ

        'フッター表示
        CntFP.cntsubFP_Disp(1)

        '商品表の設定
        With mrsSYOHN
            '項目の幅変更の禁止
            .ColumnHeaders.AllowResize = DirectionMode.None
            'スクロールバー
            .ScrollBars = ScrollBars.Vertical
            'Returnキーを右移動にする。
            Dim askaction(0) As MKeyAction
            ' Enter moves to the next column in the product grid; mrsSYOHN_KeyDown adds its own
            ' Enter handling on top of this.
            askaction(0) = MKeyAction.NextColumn
            .Shortcuts.Add(Keys.Enter, askaction)
            ' 選択した行をグレーにしない。
            .KeepHighlighted = False
            ' 編集可
            .EditType = (EditType.GotFocus)
            'すべてのセルを編集時に
            'すべてのテキストを選択する。
            .HighlightEditText = True
            .AutoSize = False
            ' AutoSize is off, so this fixed height holds however many product rows are loaded,
            ' with the vertical scroll bar set above.
            .Height = 350

        End With

        'フォーカス位置の初期値
        mconCONTROL = txtTENPO

        'INI情報による画面初期化処理
        mint処理区分 = フリー
        ' Must run after mconCONTROL is set to the store box, because this method ends by focusing
        ' that control.
        sub処理区分画面設定()  'スクリーン色設定

        'XMLファイルによる画面項目定義の取得
        subXml_画面定義_Read()

        '画面初期化処理
        sub画面初期化()

        ' Starts with the cancel flag down, so the staff check below is not skipped.
        mblnChk_Cancel = False


        '担当者のチェック
        Call subTANTO_Get(False)
        ' The staff code lives in header slot 8. If it is not positive, the loop repeats the
        ' check; a new code can only arrive through the staff picker that subTANTO_Get opens when
        ' the check fails.
        CntHP.mcntHP_NAME(8) = glngIni担当者
        ' CLng requires the header text to be numeric.
        Do While CLng(CntHP.mcntHP_NAME(8)) <= 0
            Call subTANTO_Get(False)
        Loop

        'ヘッダー表示
        CntHP.mcntHP_Disp()

    End Sub
#End Region

#Region "Fキーファンクションセット"
    ''' <summary>
    ''' Pushes Fkey to the footer and redraws page 1. It is called after every change to Fkey.
    ''' </summary>
    Private Sub subFkey_Function()
        ' ファンクションキー設定
        CntFP.mcntFPintF_FUNC = Fkey

        CntFP.cntsubFP_Disp(1)

    End Sub
#End Region

#Region "フォーカスセット時のメモ表示"
    ''' <summary>
    ''' Shows the first memo from the field's definition, using the sender's Tag as the index into
    ''' mudt項目Data.
    ''' </summary>
    Private Sub subTextBox_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim intIndex As Integer
        Dim txtp As TextBox = CType(sender, TextBox)

        intIndex = CInt(txtp.Tag)

        lblMemo1.Text = mudt項目Data(intIndex).mstrMemo1

    End Sub
#End Region

#Region "フォーカスがずれた時の処理"
    ''' <summary>
    ''' Clears the memo and records the current active control so that a later mode change can
    ''' refocus it.
    ''' </summary>
    Private Sub subTextBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)

        lblMemo1.Text = ""

        mconCONTROL = Me.ActiveControl

    End Sub
#End Region

#Region "XMLファイルによる画面項目定義の取得"
    ''' <summary>
    ''' Builds the file path, deserializes the file into mXml画面定義, then parses the definitions and
    ''' lays out the screen. The reader is opened before the Try, so only failures from
    ''' deserializing onward reach the Catch. The Catch closes the reader and shows the common
    ''' message from gobjCommDB, skipping whichever layout steps had not yet run.
    ''' </summary>
    Private Sub subXml_画面定義_Read()
        Dim r As System.IO.StreamReader
        Dim ex As Exception
        Dim objData As Object

        objData = Nothing

        mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File
        r = New System.IO.StreamReader(mstrXml画面定義_File, Shift_JIS)

        Try
            'XMLファイルを逆シリアル化してインスタンスを作成する
            objData = serializer.Deserialize(r)
            If objData Is Nothing Then
                mXml画面定義 = Nothing
            Else
                mXml画面定義 = CType(objData, XmlData)
            End If

            ' The reader is closed before parsing, so the success path releases the file before
            ' the layout work begins.
            r.Close()
            '各項目の定義を一旦配列に退避する
            subXml_to_項目Data()
            '画面項目の定義に応じて表示／非表示を設定
            sub画面項目セット処理()
        Catch ex
            r.Close()

            With gobjCommDB
                If .FncGET_MSG(90, 90) Then  'ファイル指定誤り
                    MsgBox(.mstrMsg_1)
                End If
            End With

        End Try


    End Sub
#End Region

#Region "各項目の定義を一旦配列に退避する"
    ''' <summary>
    ''' Splits each definition string and stores it at the field index shared by cntTextBox and the
    ''' Tags. Entry 0 gets Home target 14, the master number that subHome_Key_Down handles by
    ''' setting the staff code. As a result, F担当, and Home on a control whose Tag is Nothing while
    ''' the grid is empty, both open the staff picker.
    ''' </summary>
    Private Sub subXml_to_項目Data()
        Dim strData() As String

        mudt項目Data(0).mintHome = 14

        'Xml会社コード  
        strData = Split(mXml画面定義.Xml会社コード, ",")
        sub各項目定義変換処理(strData, 1)

        ' Xml店舗コード
        strData = Split(mXml画面定義.Xml店舗コード, ",")
        sub各項目定義変換処理(strData, 2)

        ' Xmlミックスマッチ番号
        strData = Split(mXml画面定義.Xmlミックスマッチ番号, ",")
        sub各項目定義変換処理(strData, 3)

        'Xmlﾐｯｸｽﾏｯﾁ名称
        strData = Split(mXml画面定義.Xmlミックスマッチ名, ",")
        sub各項目定義変換処理(strData, 4)

        'Xml 適用日
        strData = Split(mXml画面定義.Xml適用日, ",")
        sub各項目定義変換処理(strData, 5)

        'Xml 適用時間
        strData = Split(mXml画面定義.Xml適用時間, ",")
        sub各項目定義変換処理(strData, 6)

        'Xml 適用戻日
        strData = Split(mXml画面定義.Xml適用戻日, ",")
        sub各項目定義変換処理(strData, 7)

        'Xml 適用戻時間
        strData = Split(mXml画面定義.Xml適用戻時間, ",")
        sub各項目定義変換処理(strData, 8)

        'Xml数量１
        strData = Split(mXml画面定義.Xml数量1, ",")
        sub各項目定義変換処理(strData, 9)

        'Xml金額１
        strData = Split(mXml画面定義.Xml金額1, ",")
        sub各項目定義変換処理(strData, 10)

        'Xml数量２
        strData = Split(mXml画面定義.Xml数量2, ",")
        sub各項目定義変換処理(strData, 11)

        'Xml金額２
        strData = Split(mXml画面定義.Xml金額2, ",")
        sub各項目定義変換処理(strData, 12)

        'Xml数量３
        strData = Split(mXml画面定義.Xml数量3, ",")
        sub各項目定義変換処理(strData, 13)

        'Xml金額３
        strData = Split(mXml画面定義.Xml金額3, ",")
        sub各項目定義変換処理(strData, 14)

    End Sub
#End Region

#Region "項目定義の取得"
    ''' <summary>
    ''' Copies the fourteen comma-separated values of one definition into entry intI, in the order
    ''' of the 項目 fields. A string with fewer than fourteen parts, or a non-numeric value where an
    ''' integer is expected, raises an exception, which the caller's Try turns into the file-error
    ''' message. Example: a string whose fourth value is 120 gives the field a Top of 120.
    ''' </summary>
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        Dim intIndex As Integer
        For intIndex = 0 To mintMax_項目
            mudt項目Data(intI).mstrName = strData(0)
            mudt項目Data(intI).mintLevel = CInt(strData(1))
            mudt項目Data(intI).mintTag = CInt(strData(2))
            mudt項目Data(intI).mintLine = CInt(strData(3))
            mudt項目Data(intI).mintPos1 = CInt(strData(4))
            mudt項目Data(intI).mintPos2 = CInt(strData(5))
            mudt項目Data(intI).mintPos3 = CInt(strData(6))
            mudt項目Data(intI).mintPos4 = CInt(strData(7))
            mudt項目Data(intI).mintIndex = CInt(strData(8))
            mudt項目Data(intI).mintTabStop = CInt(strData(9))
            mudt項目Data(intI).mintHome = CInt(strData(10))
            mudt項目Data(intI).mstrNewSet = strData(11)
            mudt項目Data(intI).mstrMemo1 = strData(12)
            mudt項目Data(intI).mstrMemo2 = strData(13)
        Next

    End Sub

#End Region

#Region "各項目の定義に応じて表示／非表示を設定"
    ''' <summary>
    ''' Shows, positions and enables each field from its definition and records the outcome in both
    ''' mbln有効 arrays. Store and mix number are always shown. Every other field starts hidden and
    ''' disabled and is shown only when its level is above zero and at least the terminal level or
    ''' the staff level. Example: level 3 with terminal level 5 and staff level 2 passes because 3
    ''' &gt;= 2, while level 0 never shows. This runs once at load, before the staff check, and
    ''' nothing later in this form runs it again.
    ''' </summary>
    Private Sub sub画面項目セット処理()
        Dim intIndex As Integer

        mbln有効(15) = True

        For intIndex = 2 To mintMax_項目
            Select Case intIndex
                Case 2
                    ' The False writes are overwritten further down, so the store field always
                    ' ends visible and enabled.
                    gobjMixmt.mbln有効(intIndex) = False
                    mbln有効(intIndex) = False
                    Me.lbl店舗コード.Visible = True
                    Me.txtTENPO.Visible = True
                    Me.lbl店舗名称.Visible = True

                    Me.lbl店舗コード.Text = mudt項目Data(intIndex).mstrName
                    Me.lbl店舗コード.Top = mudt項目Data(intIndex).mintLine
                    Me.txtTENPO.Top = mudt項目Data(intIndex).mintLine
                    Me.lbl店舗名称.Top = mudt項目Data(intIndex).mintLine

                    Me.lbl店舗コード.Left = mudt項目Data(intIndex).mintPos1
                    Me.txtTENPO.Left = mudt項目Data(intIndex).mintPos2
                    Me.lbl店舗名称.Left = mudt項目Data(intIndex).mintPos3

                    Me.txtTENPO.TabIndex = mudt項目Data(intIndex).mintIndex
                    Me.txtTENPO.TabStop = mudt項目Data(intIndex).mintTabStop

                    gobjMixmt.mbln有効(intIndex) = True
                    mbln有効(intIndex) = True

                Case 3
                    Me.lblﾐｯｸｽﾏｯﾁ番号.Visible = False
                    Me.txtCD.Visible = False
                    gobjMixmt.mbln有効(intIndex) = False
                    mbln有効(intIndex) = False

                    ' Hidden and then shown again at once, with no level test, so the mix number
                    ' field is always visible.
                    Me.lblﾐｯｸｽﾏｯﾁ番号.Visible = True
                    Me.txtCD.Visible = True

                    Me.lblﾐｯｸｽﾏｯﾁ番号.Text = mudt項目Data(intIndex).mstrName
                    Me.lblﾐｯｸｽﾏｯﾁ番号.Top = mudt項目Data(intIndex).mintLine
                    Me.txtCD.Top = mudt項目Data(intIndex).mintLine
                    Me.lblﾐｯｸｽﾏｯﾁ番号.Left = mudt項目Data(intIndex).mintPos1
                    Me.txtCD.Left = mudt項目Data(intIndex).mintPos2

                    Me.txtCD.TabIndex = mudt項目Data(intIndex).mintIndex
                    Me.txtCD.TabStop = mudt項目Data(intIndex).mintTabStop

                    gobjMixmt.mbln有効(intIndex) = True
                    mbln有効(intIndex) = True

                Case 4
                    Me.txtﾐｯｸｽﾏｯﾁ名.Visible = False
                    gobjMixmt.mbln有効(intIndex) = False
                    mbln有効(intIndex) = False
                    ' Same level test as every later field. The name box has no caption label, so
                    ' it takes its Left from Pos1.
                    If mudt項目Data(intIndex).mintLevel > 0 Then
                        If mudt項目Data(intIndex).mintLevel >= gintIni端末Level Or _
                            mudt項目Data(intIndex).mintLevel >= gintIni担当Level Then

                            Me.txtﾐｯｸｽﾏｯﾁ名.Visible = True

                            Me.txtﾐｯｸｽﾏｯﾁ名.Top = mudt項目Data(intIndex).mintLine
                            Me.txtﾐｯｸｽﾏｯﾁ名.Left = mudt項目Data(intIndex).mintPos1
                            Me.txtﾐｯｸｽﾏｯﾁ名.TabIndex = mudt項目Data(intIndex).mintIndex
                            Me.txtﾐｯｸｽﾏｯﾁ名.TabStop = mudt項目Data(intIndex).mintTabStop

                            gobjMixmt.mbln有効(intIndex) = True
                            mbln有効(intIndex) = True

                        End If
                    End If

                Case 5
                    lbl適用日付.Visible = False
                    txt適用日付.Visible = False
                    gobjMixmt.mbln有効(intIndex) = False
                    mbln有効(intIndex) = False
                    If mudt項目Data(intIndex).mintLevel > 0 Then
                        If mudt項目Data(intIndex).mintLevel >= gintIni端末Level Or _
                            mudt項目Data(intIndex).mintLevel >= gintIni担当Level Then
                            Me.lbl適用日付.Visible = True
                            Me.txt適用日付.Visible = True

                            Me.lbl適用日付.Text = mudt項目Data(intIndex).mstrName
                            Me.lbl適用日付.Top = mudt項目Data(intIndex).mintLine
                            Me.txt適用日付.Top = mudt項目Data(intIndex).mintLine
                            Me.lbl適用日付.Left = mudt項目Data(intIndex).mintPos1
                            Me.txt適用日付.Left = mudt項目Data(intIndex).mintPos2

                            Me.txt適用日付.TabIndex = mudt項目Data(intIndex).mintIndex
                            Me.txt適用日付.TabStop = mudt項目Data(intIndex).mintTabStop
                            gobjMixmt.mbln有効(intIndex) = True
                            mbln有効(intIndex) = True

                        End If
                    End If

                Case 6
                    lbl適用時間.Visible = False
                    txt適用時間.Visible = False
                    gobjMixmt.mbln有効(intIndex) = False
                    mbln有効(intIndex) = False
                    If mudt項目Data(intIndex).mintLevel > 0 Then
                        If mudt項目Data(intIndex).mintLevel >= gintIni端末Level Or _
                            mudt項目Data(intIndex).mintLevel >= gintIni担当Level Then
                            Me.lbl適用時間.Visible = True
                            Me.txt適用時間.Visible = True

                            Me.lbl適用時間.Text = mudt項目Data(intIndex).mstrName
                            Me.lbl適用時間.Top = mudt項目Data(intIndex).mintLine
                            Me.txt適用時間.Top = mudt項目Data(intIndex).mintLine
                            Me.lbl適用時間.Left = mudt項目Data(intIndex).mintPos1
                            Me.txt適用時間.Left = mudt項目Data(intIndex).mintPos2

                            Me.txt適用時間.TabIndex = mudt項目Data(intIndex).mintIndex
                            Me.txt適用時間.TabStop = mudt項目Data(intIndex).mintTabStop

                            gobjMixmt.mbln有効(intIndex) = True
                            mbln有効(intIndex) = True

                        End If
                    End If

                Case 7
                    lbl適用戻日.Visible = False
                    txt適用戻日.Visible = False
                    gobjMixmt.mbln有効(intIndex) = False
                    mbln有効(intIndex) = False
                    If mudt項目Data(intIndex).mintLevel > 0 Then
                        If mudt項目Data(intIndex).mintLevel >= gintIni端末Level Or _
                            mudt項目Data(intIndex).mintLevel >= gintIni担当Level Then
                            Me.lbl適用戻日.Visible = True
                            Me.txt適用戻日.Visible = True

                            Me.lbl適用戻日.Text = mudt項目Data(intIndex).mstrName
                            Me.lbl適用戻日.Top = mudt項目Data(intIndex).mintLine
                            Me.txt適用戻日.Top = mudt項目Data(intIndex).mintLine
                            Me.lbl適用戻日.Left = mudt項目Data(intIndex).mintPos1
                            Me.txt適用戻日.Left = mudt項目Data(intIndex).mintPos2

                            Me.txt適用戻日.TabIndex = mudt項目Data(intIndex).mintIndex
                            Me.txt適用戻日.TabStop = mudt項目Data(intIndex).mintTabStop
                            gobjMixmt.mbln有効(intIndex) = True
                            mbln有効(intIndex) = True

                        End If
                    End If

                Case 8
                    lbl適用戻時間.Visible = False
                    txt適用戻時間.Visible = False
                    gobjMixmt.mbln有効(intIndex) = False
                    mbln有効(intIndex) = False
                    If mudt項目Data(intIndex).mintLevel > 0 Then
                        If mudt項目Data(intIndex).mintLevel >= gintIni端末Level Or _
                            mudt項目Data(intIndex).mintLevel >= gintIni担当Level Then
                            Me.lbl適用戻時間.Visible = True
                            Me.txt適用戻時間.Visible = True

                            Me.lbl適用戻時間.Text = mudt項目Data(intIndex).mstrName
                            Me.lbl適用戻時間.Top = mudt項目Data(intIndex).mintLine
                            Me.txt適用戻時間.Top = mudt項目Data(intIndex).mintLine
                            Me.lbl適用戻時間.Left = mudt項目Data(intIndex).mintPos1
                            Me.txt適用戻時間.Left = mudt項目Data(intIndex).mintPos2

                            Me.txt適用戻時間.TabIndex = mudt項目Data(intIndex).mintIndex
                            Me.txt適用戻時間.TabStop = mudt項目Data(intIndex).mintTabStop

                            gobjMixmt.mbln有効(intIndex) = True
                            mbln有効(intIndex) = True

                        End If
                    End If

                Case 9
                    Me.lbl一段設定.Visible = False
                    Me.txt数量１.Visible = False
                    gobjMixmt.mbln有効(intIndex) = False
                    mbln有効(intIndex) = False
                    If mudt項目Data(intIndex).mintLevel > 0 Then
                        If mudt項目Data(intIndex).mintLevel >= gintIni端末Level Or _
                            mudt項目Data(intIndex).mintLevel >= gintIni担当Level Then
                            Me.lbl一段設定.Visible = True
                            Me.txt数量１.Visible = True

                            Me.lbl一段設定.Text = mudt項目Data(intIndex).mstrName
                            Me.lbl一段設定.Top = mudt項目Data(intIndex).mintLine
                            Me.txt数量１.Top = mudt項目Data(intIndex).mintLine
                            Me.lbl一段設定.Left = mudt項目Data(intIndex).mintPos1
                            Me.txt数量１.Left = mudt項目Data(intIndex).mintPos2

                            Me.txt数量１.TabIndex = mudt項目Data(intIndex).mintIndex
                            Me.txt数量１.TabStop = mudt項目Data(intIndex).mintTabStop
                            gobjMixmt.mbln有効(intIndex) = True
                            mbln有効(intIndex) = True

                        End If
                    End If

                ' Amount boxes have no caption of their own and take their Left from Pos1, whereas
                ' each quantity box puts its caption at Pos1 and itself at Pos2.
                Case 10
                    Me.txt金額１.Visible = False
                    gobjMixmt.mbln有効(intIndex) = False
                    mbln有効(intIndex) = False
                    If mudt項目Data(intIndex).mintLevel > 0 Then
                        If mudt項目Data(intIndex).mintLevel >= gintIni端末Level Or _
                            mudt項目Data(intIndex).mintLevel >= gintIni担当Level Then
                            Me.txt金額１.Visible = True

                            Me.txt金額１.Top = mudt項目Data(intIndex).mintLine
                            Me.txt金額１.Left = mudt項目Data(intIndex).mintPos1

                            Me.txt金額１.TabIndex = mudt項目Data(intIndex).mintIndex
                            Me.txt金額１.TabStop = mudt項目Data(intIndex).mintTabStop
                            gobjMixmt.mbln有効(intIndex) = True
                            mbln有効(intIndex) = True
                        End If
                    End If

                Case 11
                    Me.lbl二段設定.Visible = False
                    Me.txt数量２.Visible = False
                    gobjMixmt.mbln有効(intIndex) = False
                    mbln有効(intIndex) = False
                    If mudt項目Data(intIndex).mintLevel > 0 Then
                        If mudt項目Data(intIndex).mintLevel >= gintIni端末Level Or _
                            mudt項目Data(intIndex).mintLevel >= gintIni担当Level Then
                            Me.lbl二段設定.Visible = True
                            Me.txt数量２.Visible = True

                            Me.lbl二段設定.Text = mudt項目Data(intIndex).mstrName
                            Me.lbl二段設定.Top = mudt項目Data(intIndex).mintLine
                            Me.txt数量２.Top = mudt項目Data(intIndex).mintLine
                            Me.lbl二段設定.Left = mudt項目Data(intIndex).mintPos1
                            Me.txt数量２.Left = mudt項目Data(intIndex).mintPos2

                            Me.txt数量２.TabIndex = mudt項目Data(intIndex).mintIndex
                            Me.txt数量２.TabStop = mudt項目Data(intIndex).mintTabStop
                            gobjMixmt.mbln有効(intIndex) = True
                            mbln有効(intIndex) = True

                        End If
                    End If

                Case 12
                    Me.txt金額２.Visible = False
                    gobjMixmt.mbln有効(intIndex) = False
                    mbln有効(intIndex) = False
                    If mudt項目Data(intIndex).mintLevel > 0 Then
                        If mudt項目Data(intIndex).mintLevel >= gintIni端末Level Or _
                            mudt項目Data(intIndex).mintLevel >= gintIni担当Level Then
                            Me.txt金額２.Visible = True

                            Me.txt金額２.Top = mudt項目Data(intIndex).mintLine
                            Me.txt金額２.Left = mudt項目Data(intIndex).mintPos1

                            Me.txt金額２.TabIndex = mudt項目Data(intIndex).mintIndex
                            Me.txt金額２.TabStop = mudt項目Data(intIndex).mintTabStop
                            gobjMixmt.mbln有効(intIndex) = True
                            mbln有効(intIndex) = True

                        End If
                    End If

                Case 13
                    Me.lbl三段設定.Visible = False
                    Me.txt数量３.Visible = False
                    gobjMixmt.mbln有効(intIndex) = False
                    mbln有効(intIndex) = False
                    If mudt項目Data(intIndex).mintLevel > 0 Then
                        If mudt項目Data(intIndex).mintLevel >= gintIni端末Level Or _
                            mudt項目Data(intIndex).mintLevel >= gintIni担当Level Then
                            Me.lbl三段設定.Visible = True
                            Me.txt数量３.Visible = True

                            Me.lbl三段設定.Text = mudt項目Data(intIndex).mstrName
                            Me.lbl三段設定.Top = mudt項目Data(intIndex).mintLine
                            Me.txt数量３.Top = mudt項目Data(intIndex).mintLine
                            Me.lbl三段設定.Left = mudt項目Data(intIndex).mintPos1
                            Me.txt数量３.Left = mudt項目Data(intIndex).mintPos2

                            Me.txt数量３.TabIndex = mudt項目Data(intIndex).mintIndex
                            Me.txt数量３.TabStop = mudt項目Data(intIndex).mintTabStop
                            gobjMixmt.mbln有効(intIndex) = True
                            mbln有効(intIndex) = True

                        End If
                    End If

                Case 14
                    Me.txt金額３.Visible = False
                    gobjMixmt.mbln有効(intIndex) = False
                    mbln有効(intIndex) = False
                    If mudt項目Data(intIndex).mintLevel > 0 Then
                        If mudt項目Data(intIndex).mintLevel >= gintIni端末Level Or _
                            mudt項目Data(intIndex).mintLevel >= gintIni担当Level Then
                            Me.txt金額３.Visible = True

                            Me.txt金額３.Top = mudt項目Data(intIndex).mintLine
                            Me.txt金額３.Left = mudt項目Data(intIndex).mintPos1

                            Me.txt金額３.TabIndex = mudt項目Data(intIndex).mintIndex
                            Me.txt金額３.TabStop = mudt項目Data(intIndex).mintTabStop
                            gobjMixmt.mbln有効(intIndex) = True
                            mbln有効(intIndex) = True
                        End If
                    End If

            End Select

        Next
        ' Flag 15 is forced on in both arrays; the field loop never reaches index 15.
        gobjMixmt.mbln有効(15) = True
        mbln有効(15) = True

    End Sub
#End Region

#Region "画面項目初期化"
    ''' <summary>
    ''' Returns the screen to its idle state. It clears every box, the comment label and the grid,
    ''' resets Fkey, reopens the number box, forgets the current mix number, and reapplies the store
    ''' rule. It is called at load, on F中止 and after every save attempt, so anything typed since the
    ''' last lookup is discarded.
    ''' </summary>
    Private Sub sub画面初期化()

        '入力項目が存在する場合初期化（追加部分）
        Me.txtTENPO.Text = ""
        Me.lbl店舗名称.Text = ""
        Me.txtCD.Text = ""
        Me.txtﾐｯｸｽﾏｯﾁ名.Text = ""
        Me.lblミックスマッチコメント.Text = ""

        Me.txt適用日付.Text = ""
        Me.txt適用時間.Text = ""
        Me.txt適用戻日.Text = ""
        Me.txt適用戻時間.Text = ""

        Me.txt数量１.Text = ""
        Me.txt金額１.Text = ""
        Me.txt数量２.Text = ""
        Me.txt金額２.Text = ""
        Me.txt数量３.Text = ""
        Me.txt金額３.Text = ""
        'Table初期化
        If Me.mrsSYOHN.MaxMRows > 0 Then
            Me.mrsSYOHN.Clear()
            Me.mrsSYOHN.MaxMRows = 0
        End If

        'ファンクション初期化

        Fkey(F終了) = True
        ' Idle set: 商品選択 and 実行 stay off until a lookup puts the screen into a mode with a record.
        Fkey(F中止) = True
        Fkey(Fフリー) = True
        Fkey(F新規) = True
        Fkey(F変更) = True
        Fkey(F削除) = True
        Fkey(F出力) = True
        Fkey(F商品選択) = False
        Fkey(F検索) = True
        Fkey(F実行) = False
        Fkey(F担当) = True
        Fkey(F設定) = True

        'Fキーの設定
        subFkey_Function()

        mblnChk_Cancel = False

        '初期メンテModeの設定
        If gintIniメンテMode < 3 Then
            ' Only INI modes 0 to 2 (free, new, change) are applied; any other value leaves the
            ' current mode and colours as they are.
            mint処理区分 = gintIniメンテMode  'INI情報によるフリー、新規、変更
            sub処理区分画面設定()  'スクリーン色設定
        End If

        'Added 2014-09-23 機種変更に伴うGRID変更対応 identify by 20140923
        mrsSYOHN.AllowUserToAddMRows = False

        Me.lblミックスマッチコメント.Text = ""

        ' The lookup handlers lock the number box, so it must be reopened here for the next entry.
        txtCD.Enabled = True

        mintCD = 0  'ミックスマッチ番号格納       

        '処理店舗のCheak
        処理店舗＿Cheak()

    End Sub
#End Region

#Region "処理店舗のCheak"
    ''' <summary>
    ''' Applies the INI store setting. The value 99999 leaves the store box editable with an empty
    ''' name. Any other value is written to the box and to mintTENPO, looked up through
    ''' subTENPONM_Get, and then the box is locked with focus on the number box.
    ''' </summary>
    Private Sub 処理店舗＿Cheak()

        If gintIni処理店舗 = 99999 Then

            txtTENPO.Enabled = True
            Me.lbl店舗名称.Text = ""

        Else
            ' The box must be filled before subTENPONM_Get runs, because that method reads the
            ' store code back from the box.
            txtTENPO.Text = gintIni処理店舗
            mintTENPO = gintIni処理店舗
            subTENPONM_Get()
            Me.lbl店舗名称.Text = ""
            Me.lbl店舗名称.Text = gobjTenpo.mstrTENPO_Name

            txtTENPO.Enabled = False
            txtCD.Focus()
        End If

    End Sub

#End Region

#Region "キーダウン処理"
    ''' <summary>
    ''' These are form-level key handlers; in WinForms they only see keys typed in the child boxes
    ''' when KeyPreview is on.
    ''' </summary>
    Private Sub FrmMT1218_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            Case Keys.ShiftKey
                ' Holding Shift shows footer page 2, and the KeyUp handler restores page 1.
                CntFP.cntsubFP_Disp(2)

            Case Keys.F1 To Keys.F24
                ' Converts the key to a number from 1 to 24; for example, F7 gives 7, which is
                ' F変更.
                CntFP.cntFkey_Down_Chk(e.KeyCode - (Keys.F1) + 1)

            Case Keys.Home
                ' 現在の項目によって、フォーカスの移動先を変動した場合に対応するモノ
                Dim intIndex As Integer
                Dim intHome As Integer

                ' A control whose Tag is Nothing converts to 0, so it is treated as the staff
                ' entry.
                intIndex = CInt(Me.ActiveControl.Tag)

                intHome = mudt項目Data(intIndex).mintHome

                ' フォーカスの移動先が存在する時のみ、処理を行う
                If intHome > 0 Then
                    subHome_Key_Down(intIndex)
                End If

            Case Keys.PageUp
                ' PageUp goes to the number box, or to the control after it in tab order when the
                ' box is locked.
                If txtCD.Enabled = True Then
                    txtCD.Focus()
                Else
                    Me.SelectNextControl(Me.txtCD, True, True, True, True)
                End If

            Case Keys.PageDown
                ' PageDown selects the control that comes before the number box in tab order.
                Me.SelectNextControl(Me.txtCD, False, True, True, True)

        End Select

    End Sub
#End Region

#Region "キーアップ処理"
    Private Sub FrmMT1218_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        Select Case e.KeyCode
            Case Keys.ShiftKey
                CntFP.cntsubFP_Disp(1)
        End Select

    End Sub
#End Region

#Region "Fキーマウス押下処理"
    ''' <summary>
    ''' Raised when the mouse enters (e True) or leaves (e False) function key intI. Over 終了, 中止 or
    ''' 担当, it clears NnsExitCheck on the box whose Tag matches the active control and, while an
    ''' error is pending, raises mblnChk_Cancel so the LostFocus lookups skip. Leaving any key
    ''' lowers both flags and sets NnsExitCheck back on all thirteen boxes.
    ''' </summary>
    Private Sub CntFP_cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer) Handles CntFP.cntFkey_Mouse

        If e = True Then    'マウスオンのとき

            If F終了 = intI Or F中止 = intI Or F担当 = intI Then
                '終了、中止、担当のイベントが発生した場合
                Select Case CInt(Me.ActiveControl.Tag)
                    Case 2
                        txtTENPO.NnsExitCheck = False
                    Case 3
                        txtCD.NnsExitCheck = False
                    Case 4
                        txtﾐｯｸｽﾏｯﾁ名.NnsExitCheck = False
                    Case 5
                        txt適用日付.NnsExitCheck = False
                    Case 6
                        txt適用時間.NnsExitCheck = False
                    Case 7
                        txt適用戻日.NnsExitCheck = False
                    Case 8
                        txt適用戻時間.NnsExitCheck = False
                    Case 9
                        txt数量１.NnsExitCheck = False
                    Case 10
                        txt金額１.NnsExitCheck = False
                    Case 11
                        txt数量２.NnsExitCheck = False
                    Case 12
                        txt金額２.NnsExitCheck = False
                    Case 13
                        txt数量３.NnsExitCheck = False
                    Case 14
                        txt金額３.NnsExitCheck = False

                End Select

                If mblnERR_On And Not mblnFButton_On Then
                    mblnChk_Cancel = True
                End If


            End If
        Else
            mblnChk_Cancel = False
            mblnFButton_On = False

            'カーソル移動チェックのセット
            txtTENPO.NnsExitCheck = True
            txtCD.NnsExitCheck = True
            txtﾐｯｸｽﾏｯﾁ名.NnsExitCheck = True
            txt適用日付.NnsExitCheck = True
            txt適用時間.NnsExitCheck = True
            txt適用戻日.NnsExitCheck = True
            txt適用戻時間.NnsExitCheck = True
            txt数量１.NnsExitCheck = True
            txt金額１.NnsExitCheck = True
            txt数量２.NnsExitCheck = True
            txt金額２.NnsExitCheck = True
            txt数量３.NnsExitCheck = True
            txt金額３.NnsExitCheck = True

        End If


    End Sub
#End Region

#Region "Fキーファンクション処理"
    ''' <summary>
    ''' Dispatches a function key by its number. Mode keys only change mint処理区分 and the screen
    ''' colour; 中止 discards input through sub画面初期化; 検索 runs the Home lookup defined for the
    ''' mix-number entry; 担当 runs the lookup for entry 0, which is the staff picker.
    ''' </summary>
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down

        If e = F終了 Then '終了
            Me.Close()
        ElseIf e = F中止 Then   '中止 
            sub画面初期化()
        ElseIf e = Fフリー Then  'フリー
            mint処理区分 = フリー
            sub処理区分画面設定()  'スクリーン色設定
        ElseIf e = F新規 Then  '新規
            mint処理区分 = 新規
            sub処理区分画面設定()  'スクリーン色設定
        ElseIf e = F変更 Then  '変更
            mint処理区分 = 変更
            sub処理区分画面設定()  'スクリーン色設定
        ElseIf e = F削除 Then  '削除
            mint処理区分 = 削除
            sub処理区分画面設定()  'スクリーン色設定
        ElseIf e = F出力 Then
            subOUT()
        ElseIf e = F商品選択 Then
            sub商品選択処理()
        ElseIf e = F検索 Then

            subHome_Key_Down(3)

        ElseIf e = F実行 Then

            ' Makes sub実行処理 show its confirmation prompt.
            gblnIni実行chk = True

            ' While NnsErrValueSh is set, 実行 only moves focus onward from the footer and nothing
            ' is saved.
            If NnsTextBox.NnsTextBox.NnsErrValueSh Then

                Me.SelectNextControl(Me.CntFP, True, True, True, True)

            Else

                Call sub実行処理()

            End If

        ElseIf e = F担当 Then
            '担当者ボタンの処理
            mblnChk_Cancel = True
            ' The cancel flag raised just before keeps the store and number LostFocus checks from
            ' running as focus moves to the picker.
            subHome_Key_Down(0)

        ElseIf e = F設定 Then  '設定
            ' Opens the settings form modally and redraws footer page 1 once it closes.
            Dim objSettei As New FrmMT1218_設定

            'フォームを表示する
            objSettei.ShowDialog()
            'フォームを破棄する
            objSettei = Nothing

            CntFP.cntsubFP_Disp(1)

        End If

    End Sub
#End Region

#Region "担当者情報の取得"
    ''' <summary>
    ''' Checks the staff code in header slot 8 against gobjTanto for the INI company. With blnCheck
    ''' False, a known code is accepted directly. With True, a nonzero stored password must match
    ''' what the password dialog returns. An unknown code or a wrong password leaves mblnERR_On set
    ''' and, while the grid is empty, opens the staff picker, whose choice comes back here with
    ''' blnCheck True. Nothing is checked while mblnChk_Cancel is set, and the flag is always
    ''' cleared on exit.
    ''' </summary>
    Private Sub subTANTO_Get(ByVal blnCheck As Boolean)
        Dim blnTanto As Boolean
        Dim lngTanto As Long

        mblnERR_On = True  'エラー有りフラグセット
        With gobjTanto
            If mblnChk_Cancel = False Then  '取消なし
                lngTanto = CLng(CntHP.mcntHP_NAME(8))

                .mintKAISYA = gintIni会社
                .mlngCD = lngTanto
                blnTanto = .fncTANTO_Check

                If blnTanto = True Then
                    If blnCheck = False Then  'パスワードチェックしない場合
                        Call subTANTO_OK(lngTanto)
                    Else
                        ' A stored password of 0 means no password is asked for.
                        If .mintPassWord = 0 Then  'パスワードがない場合
                            Call subTANTO_OK(lngTanto)
                        Else
                            gobjPassWord.ShowDialog()
                            If .mintPassWord = gobjPassWord.mintPassWord Then
                                Call subTANTO_OK(lngTanto)
                            Else
                                MsgBox("パスワードが違います。担当者入力できません")
                                mblnERR_On = True  'エラー有りフラグセット
                                subHome_Key_Down(0)
                            End If
                        End If
                    End If

                Else
                    ' Header slot 9 shows the staff name, or this notice when the code is unknown.
                    CntHP.mcntHP_NAME(9) = "担当者未登録"
                    mblnERR_On = True  'エラー有りフラグセット
                    subHome_Key_Down(0)
                End If
            End If
        End With
        'ヘッダー表示
        CntHP.mcntHP_Disp()
        mblnChk_Cancel = False

    End Sub
    ''' <summary>
    ''' Accepts the staff member: writes the code as six digits (42 becomes 000042) and the name to
    ''' the header, stores the code and level in the globals, clears the error flag, and moves to
    ''' the number box or, if it is locked, to the control after it.
    ''' </summary>
    Private Sub subTANTO_OK(ByVal lngTANTO As Long)

        CntHP.mcntHP_NAME(8) = Format(lngTANTO, "000000")
        CntHP.mcntHP_NAME(9) = gobjTanto.mstrTANTO_Name
        glngIni担当者 = lngTANTO
        ' The new level is not applied to field visibility, which sub画面項目セット処理 fixed at load.
        gintIni担当Level = gobjTanto.mintLevel

        mblnERR_On = False  'エラー有りフラグクリア
        If txtCD.Enabled = True Then
            txtCD.Focus()
        Else
            Me.SelectNextControl(Me.txtCD, True, True, True, True)
        End If

    End Sub
#End Region

#Region "出力処理"
    ''' <summary>
    ''' Opens the output form in mode 1 for master 18 with every field flag on. When a store has
    ''' been entered, the store range is limited to it and the range boxes are locked.
    ''' </summary>
    Private Sub subOUT()
        Dim objFrmMIX As New frmMIXMT_Out.mFrmMIXMT_OUT
        Dim intI As Integer
        With objFrmMIX
            .mintInMode = 1
            .mintInMaster = 18
            .mintInKaisya = gintIni会社
            ' Keeps the LostFocus lookups from running while focus moves to the dialog.
            mblnChk_Cancel = True
            ' Flags 1 to 50 are set; index 0 is left as the form holds it.
            For intI = 1 To 50
                .mblnIn有効(intI) = True
            Next

            If txtTENPO.Text = vbNullString Then

            Else
                .mlngInCond1_From = txtTENPO.Text
                .mlngInCond1_To = txtTENPO.Text
                .txtinPnl1_F.ReadOnly = True
                .txtinPnl1_T.ReadOnly = True
            End If

            'フォームを表示する
            .ShowDialog()

            ' The With block holds its own reference to the form, so clearing the variable does
            ' not stop the next line from reaching it.
            objFrmMIX = Nothing
            .mintInMode = 0
        End With

    End Sub
#End Region

#Region "処理区分に従った画面設定"
    ''' <summary>
    ''' Sets the form colour and mode label for mint処理区分, then refocuses mconCONTROL. For 変更 and 削除
    ''' it also unlocks or marks every grid row through subモード変更, so switching between those keys
    ''' with products loaded changes the rows immediately. Modes 5 and 6 change nothing except the
    ''' focus.
    ''' </summary>
    Private Sub sub処理区分画面設定()

        Select Case mint処理区分

            Case フリー ' 処理区分Freeの時
                Me.BackColor = gcolBフリー
                lbl処理区分.ForeColor = gcolFフリー
                lbl処理区分.Text = gstrフリー処理

            Case 新規 ' 処理区分新規の時
                BackColor = gcolB新規
                lbl処理区分.Text = gstr新規処理
                lbl処理区分.ForeColor = gcolF新規
                lbl処理区分.Text = gstr新規処理

            Case 変更 ' 処理区分変更の時
                BackColor = gcolB変更
                lbl処理区分.Text = gstr新規処理
                lbl処理区分.ForeColor = gcolF変更
                lbl処理区分.Text = gstr変更処理
                subモード変更()

            Case 削除 ' 処理区分削除の時
                BackColor = gcolB削除
                lbl処理区分.Text = gstr新規処理
                lbl処理区分.ForeColor = gcolF削除
                lbl処理区分.Text = gstr削除処理
                subモード変更()

            Case 出力 ' 処理区分出力の時
                BackColor = gcolB印字
                lbl処理区分.Text = gstr印字処理
                lbl処理区分.ForeColor = gcolF印字
                lbl処理区分.Text = gstr印字処理

            Case Else

        End Select

        ' mconCONTROL must be a control on this form; Shown sets it before the first call.
        mconCONTROL.Focus()

    End Sub
#End Region

#Region "ホームポジションでの移動先変更（追加部分）"
    ''' <summary>
    ''' Runs the lookup defined as the Home target of entry intTag. With an empty grid, target 18
    ''' combined with INI search mode 1 opens the mix search form; any other target opens the
    ''' general master picker, and its result is applied according to the master number: 3 fills the
    ''' store, 10 fills the product row, 14 sets the staff. With rows in the grid, only the JAN
    ''' column triggers a lookup, which is the product search.
    ''' </summary>
    Private Sub subHome_Key_Down(ByVal intTag As Integer)
        Dim intIndex As Integer
        Dim intHome As Integer

        intIndex = intTag

        intHome = mudt項目Data(intIndex).mintHome

        ' 商品表が無い時はマスター検索、商品表のJAN列では商品検索を行う
        If fnc商品表CHK() = False Then

            ' Example: if the mix-number entry's target is 18, F検索 opens the search form when
            ' gintIni検索 is 1, and otherwise opens the general picker with master 18.
            If intHome = 18 And gintIni検索 = 1 Then

                'フォームのインスタンスを作成
                Dim objFrmMIX As New frmMIXMT_Out.mFrmMIXMT_OUT

                With objFrmMIX

                    ' Raised so the store and number LostFocus checks skip while focus moves to
                    ' the search form.
                    Me.mblnChk_Cancel = True

                    .mblnIn有効 = Me.mbln有効
                    .mbln選択 = True
                    .mintInKaisya = gintIni会社

                    .mintInMode = 0  '通常照会
                    .mintInMaster = 18

                    If txtTENPO.Text = vbNullString Then

                    Else
                        .mlngInCond1_From = txtTENPO.Text
                        .mlngInCond1_To = txtTENPO.Text
                        .txtinPnl1_F.ReadOnly = True
                        .txtinPnl1_T.ReadOnly = True
                    End If

                    'フォームを表示する
                    .ShowDialog()

                    'フォームを破棄する
                    objFrmMIX = Nothing

                    .mbln選択 = False

                    ' After a choice, the store and number are filled in and focus steps forward
                    ' three times from the store box. Each step leaves a control, so the LostFocus
                    ' handlers of the boxes passed can run on the new values.
                    If .mblnOutFlag Then

                        ' Format "#0" writes the code without leading zeros; for example, 12 stays
                        ' 12.
                        txtTENPO.Text = Format(.mlngOutTENPO, "#0")

                        txtCD.Text = Format(.mlngOutCD, "#0")

                        Me.SelectNextControl(Me.txtTENPO, True, True, True, True)
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)

                    End If

                End With

            Else

                With gFrmMs_Get

                    ' The picker is driven by the master number, for example 3 for stores or 14
                    ' for staff.
                    .mintInMaster = intHome

                    .mintInKaisya = gintIni会社

                    mblnChk_Cancel = True

                    ' mblnInCond1_Flag がTrueの時に使用
                    .mblnInCond1_Flag = False
                    .mstrInCond1_Name = ""

                    ' An empty store box asks for the full range 0 to 99999; otherwise the range
                    ' is that one store.
                    If txtTENPO.Text = vbNullString Then
                        .mlngInCond1_From = 0
                        .mlngInCond1_To = 99999
                    Else
                        .mlngInCond1_From = txtTENPO.Text
                        .mlngInCond1_To = txtTENPO.Text
                    End If

                    ' mblnInCond2_Flagによって画面の高さが変わる為
                    ' フラグに合わせて画面の高さを変更
                    If .mblnInCond1_Flag = True Then
                        .Height = 500
                        If .mblnInCond2_Flag = True Then
                            .Height = 525
                        End If
                    End If

                    ' Show処理
                    If intHome <> 0 Then
                        .ShowDialog()
                    End If

                    ' Show処理後
                    If .mblnOutFlag Then
                        Select Case .mintInMaster
                            Case 3
                                ' Writes the store as five digits, so 12 shows as 00012.
                                Me.txtTENPO.Text = Format(.mlngOutCD, "00000")
                                lbl店舗名称.Text = gFrmMs_Get.mstrOutNM
                                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)

                            Case 10
                                ' Writes the picked product into the active grid row as a 13-digit
                                ' code (123 becomes 0000000000123) together with its name only,
                                ' without the price lookup that sub商品HOMEキー検索処理 does.
                                mrsSYOHN(mrsSYOHN.ActiveMRowIndex, "JAN").Text = Format(.mlngOutCD, "0000000000000")
                                mrsSYOHN(mrsSYOHN.ActiveMRowIndex, "SYOHNNM").Text = gFrmMs_Get.mstrOutNM

                            Case 14     '担当'
                                Me.CntHP.mcntHP_NAME(8) = Format(.mlngOutCD, "000000")
                                ' A staff code chosen from the picker goes through the password
                                ' step.
                                subTANTO_Get(True)
                                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                                'Fキーの設定
                                subFkey_Function()
                                Me.txtTENPO.Focus()
                        End Select
                    ElseIf intTag = 0 Then
                        'Fキーの設定
                        subFkey_Function()
                    End If

                End With

            End If

        ElseIf mrsSYOHN.ActiveCellKey = "JAN" Then

            Call sub商品HOMEキー検索処理()

        End If

    End Sub
#End Region

#Region "店舗名称の取得"
    ''' <summary>
    ''' The store name is looked up every time the store box loses focus.
    ''' </summary>
    Private Sub txt店舗コード_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTENPO.LostFocus

        Call subTENPONM_Get()

    End Sub
    ''' <summary>
    ''' Reads the store code from the box, looks it up in gobjTenpo for the INI company and shows
    ''' the name. It skips while mblnChk_Cancel or the box's error flag is set, and an empty box
    ''' keeps focus and sets mblnERR_On. On success, the box is rewritten without leading zeros
    ''' (00012 becomes 12) and focus moves to the number box. On failure, the name shows 店舗未登録 and
    ''' the text is selected for retyping. mblnChk_Cancel is cleared on every exit through e_Ret.
    ''' </summary>
    Private Sub subTENPONM_Get()
        Dim intTENPO As Integer

        ' Remembers where focus is, for the refocus after a mode change.
        mconCONTROL = Me.ActiveControl

        If mblnChk_Cancel Or Me.txtTENPO.NnsErrValue Then
            GoTo e_Ret
        End If

        '店舗マスターから名称を取得する
        If Me.txtTENPO.Text = vbNullString Then
            Me.txtTENPO.Focus()
            mblnERR_On = True
            GoTo e_Ret
        End If

        Dim blnTENPO As Boolean
        intTENPO = CInt(txtTENPO.Text)
        ' mintTENPO is updated before the lookup, so it changes even when the store turns out to
        ' be unknown.
        mintTENPO = CInt(txtTENPO.Text)

        If txtTENPO.Text = "" Then
            Exit Sub
        End If

        '取得する店舗の設定
        With gobjTenpo

            ' Resets the store buffer before the check.
            ReDim .mudtTENPO(0)

            .mintKAISYA = gintIni会社
            .mintCD = intTENPO
            blnTENPO = gobjTenpo.fncTENPO_Check()

            If blnTENPO = True Then
                txtTENPO.Text = intTENPO
                Me.lbl店舗名称.Text = .mstrTENPO_Name

                Me.txtCD.Focus()
                mblnERR_On = False  'エラー有りフラグクリア

            Else
                lbl店舗名称.Text = "店舗未登録"
                Me.txtTENPO.SelectAll()

            End If
        End With

e_Ret:
        mblnChk_Cancel = False
    End Sub
#End Region

#Region "日付時間入力チェック"
    Private Sub 適応日_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt適用戻日.LostFocus

        Dim intStart_Time As Integer
        Dim intEnd_Time As Integer
        Dim intStart_Date As Integer
        Dim intEnd_Date As Integer

        intStart_Date = Val(Replace(txt適用日付.Text, "/", ""))
        intEnd_Date = Val(Replace(txt適用戻日.Text, "/", ""))

        intStart_Time = Val(Replace(txt適用時間.Text, ":", "")) * 100
        intEnd_Time = Val(Replace(txt適用戻時間.Text, ":", "")) * 100 + 59

    End Sub
#End Region

#Region "ミックスマッチ番号チェック"
    ''' <summary>
    ''' Looks up the mix record using the first five characters of the store and the first three of
    ''' the number; for example, number text 1234 is read as 123. A found record goes to
    ''' subミックスマッチ判定_Get and a missing one to _Noget, and those two pick the mode and lock the key
    ''' boxes. An empty store box turns this into a no-op by raising mblnChk_Cancel, which is
    ''' cleared again on exit.
    ''' </summary>
    Private Sub txtミックスマッチ番号_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCD.LostFocus
        Dim intTenPo As Integer
        Dim intCd As Integer
        Dim blnRet As Boolean

        If txtTENPO.Text = Nothing Then
            mblnChk_Cancel = True
        End If

        mconCONTROL = Me.ActiveControl

        ' Skipped after a cancel or when the box reports an error value; e_Ret still lowers the
        ' cancel flag.
        If mblnChk_Cancel Or Me.txtCD.NnsErrValue Then
            GoTo e_Ret
        End If

        'ﾐｯｸｽﾏｯﾁ番号が何も入力されていないならリターン
        If txtCD.Text = Nothing Then
            txtCD.Focus()
            mblnERR_On = True
            GoTo e_Ret
        End If

        intTenPo = Mid(txtTENPO.Text, 1, 5)              '店舗コード５ケタ
        intCd = Mid(txtCD.Text, 1, 3)                    'ミックスマッチ番号３ケタ


        ' Resets the record buffer so that only this key is sent to fncミックスマッチ_get.
        ReDim gobjMixmt.mudtMIXMT(0)  'データクリア

        With gobjMixmt                                      'KEY
            .mudtMIXMT(0).mintKAISYA = gintIni会社        '会社
            .mudtMIXMT(0).mintTENPO = intTenPo              '店舗コード
            .mudtMIXMT(0).mintCD = intCd                    'ミックスマッチ番号
            blnRet = gobjMixmt.fncミックスマッチ_get()    'ミックスマッチ取得
        End With

        If blnRet = True Then
            'ミックスマッチ情報の表示
            subミックスマッチ判定_Get(intTenPo, intCd)
            ' Checked after _Get, which may have turned フリー into 変更, so a free-mode lookup of an
            ' existing record also loads its products.
            If mint処理区分 = 変更 Or mint処理区分 = 削除 Then
                '商品情報の表示（複数ヒットの可能性あり）
                sub該当商品()
            End If
        Else
            subミックスマッチ判定_Noget(intTenPo, intCd)
        End If

e_Ret:
        mblnChk_Cancel = False

    End Sub

    ''' <summary>
    ''' Leaving the last amount box in new or change mode opens the grid for adding product rows.
    ''' </summary>
    Private Sub txt最後_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt金額３.LostFocus
        If mint処理区分 = 新規 Or mint処理区分 = 変更 Then
            'Added 2014-09-23 機種変更に伴うGRID変更対応 identify by 20140923
            mrsSYOHN.AllowUserToAddMRows = True
        End If
    End Sub
#End Region

#Region "登録済みミックスマッチ 表示処理"
    ''' <summary>
    ''' Handles an existing record. In free, change or delete mode, it shows the record, turns free
    ''' into change, limits the keys to 中止, 変更, 削除, 実行 and (except in delete) 商品選択, locks store and
    ''' number, and keeps the key in mintTENPO and mintCD for the product lookups. In new mode, the
    ''' number is rejected as already registered, the label shows it as four digits (5 as 0005), and
    ''' the box is cleared.
    ''' </summary>
    Private Sub subミックスマッチ判定_Get(ByVal intTenpo As Integer, ByVal intCd As Integer)
        If mint処理区分 = フリー Or mint処理区分 = 変更 Or mint処理区分 = 削除 Then
            'ミックスマッチ内容の表示
            subミックスマッチ内容表示()

            Me.lblミックスマッチコメント.Text = ""
            If mint処理区分 = フリー Then                        '処理区分の設定
                mint処理区分 = 変更
            End If
            ' Runs after the mode change above, so the colour and grid state match the new mode.
            sub処理区分画面設定()               'スクリーン色設定
            Fkey(F中止) = True                   'Fキー表示あり
            Fkey(F変更) = True                   'Fキー表示あり
            Fkey(F削除) = True                   'Fキー表示あり
            Fkey(F実行) = True                   'Fキー表示あり
            Fkey(F終了) = False                  'Fキー表示なし
            Fkey(Fフリー) = False                'Fキー表示なし
            Fkey(F新規) = False                  'Fキー表示なし
            Fkey(F出力) = False                  'Fキー表示なし
            Fkey(F検索) = False                  'Fキー表示なし
            Fkey(F担当) = False                  'Fキー表示なし
            Fkey(F設定) = False                  'Fキー表示なし

            'Fキーの設定
            If mint処理区分 = 削除 Then
                Fkey(F商品選択) = False
            Else
                Fkey(F商品選択) = True
            End If

            subFkey_Function()

            mblnERR_On = False
            Me.txtﾐｯｸｽﾏｯﾁ名.Focus()      'カーソル移動
            ' Locking the key boxes keeps the record key fixed until the screen is reset.
            Me.txtTENPO.Enabled = False              '入力項目ロック
            Me.txtCD.Enabled = False              '入力項目ロック

            CntFP.mcntFPstrMsg = ""
            CntFP.cntsubFP_Disp(5)  'メッセージ表示

            ' These are the values sub該当商品 and the product lookups use.
            mintTENPO = intTenpo
            mintCD = intCd

        Else
            'リターンメッセージ
            Me.lblミックスマッチコメント.Text = Format(intCd, "0000") & " は登録済みです。"
            MsgBox("すでにミックスマッチ番号登録済みです。", , "注意")
            mblnERR_On = True              'エラー有りフラグセット

            Me.txtCD.Text = ""
            Me.txtﾐｯｸｽﾏｯﾁ名.Text = ""       'クリア

            Me.txtCD.Focus()

        End If

    End Sub
#End Region

#Region "未登録ミックスマッチ 処理"
    ''' <summary>
    ''' Handles a missing record. In free or new mode, it switches to new, fills every field from
    ''' the definitions' new-record defaults, allows only 中止, 実行 and 商品選択, and locks store and
    ''' number; mintTENPO keeps the value set by the store lookup. In change or delete mode, the
    ''' number is rejected as unregistered and cleared.
    ''' </summary>
    Private Sub subミックスマッチ判定_Noget(ByVal intTenpo As Integer, ByVal intCd As Integer)

        If mint処理区分 = フリー Or mint処理区分 = 新規 Then
            Me.lblミックスマッチコメント.Text = ""
            mint処理区分 = 新規
            '全フィールドをクリアせずにﾁｪｯｸできる項目はｾｯﾄしたまま残しておく
            Me.txtﾐｯｸｽﾏｯﾁ名.Text = mudt項目Data(4).mstrNewSet.Trim

            Me.txt適用日付.Text = Format(mudt項目Data(5).mstrNewSet.Trim, "0000/00/00")
            Me.txt適用時間.Text = Format(mudt項目Data(6).mstrNewSet.Trim, "00:00")
            Me.txt適用戻日.Text = Format(mudt項目Data(7).mstrNewSet.Trim, "0000/00/00")
            Me.txt適用戻時間.Text = Format(mudt項目Data(8).mstrNewSet.Trim, "00:00")

            ' The defaults for entries 9 to 14 go through CInt, so each one must be whole-number
            ' text.
            Me.txt数量１.Text = Format(CInt(mudt項目Data(9).mstrNewSet.Trim), "##0")
            Me.txt金額１.Text = Format(CInt(mudt項目Data(10).mstrNewSet.Trim), "######0")
            Me.txt数量２.Text = Format(CInt(mudt項目Data(11).mstrNewSet.Trim), "##0")
            Me.txt金額２.Text = Format(CInt(mudt項目Data(12).mstrNewSet.Trim), "######0")
            Me.txt数量３.Text = Format(CInt(mudt項目Data(13).mstrNewSet.Trim), "##0")
            Me.txt金額３.Text = Format(CInt(mudt項目Data(14).mstrNewSet.Trim), "######0")

            sub処理区分画面設定()               'スクリーン色設定

            Fkey(F中止) = True                   'Fキー表示あり
            Fkey(F実行) = True                   'Fキー表示あり
            Fkey(F終了) = False                  'Fキー表示なし
            Fkey(Fフリー) = False                'Fキー表示なし
            Fkey(F新規) = False                  'Fキー表示なし
            Fkey(F変更) = False                  'Fキー表示なし
            Fkey(F削除) = False                  'Fキー表示なし
            Fkey(F出力) = False                  'Fキー表示なし
            Fkey(F検索) = False                  'Fキー表示なし
            Fkey(F担当) = False                  'Fキー表示なし
            Fkey(F設定) = False                  'Fキー表示なし

            If mint処理区分 = 削除 Then
                Fkey(F商品選択) = False
            Else
                Fkey(F商品選択) = True
            End If

            mblnERR_On = False              'エラー有りフラグクリア

            ' The key boxes stay locked until sub画面初期化 reopens them.
            Me.txtTENPO.Enabled = False            '入力項目ロック
            Me.txtCD.Enabled = False              '入力項目ロック

            'Fキーの設定
            subFkey_Function()

            txtCD.Focus()

            CntFP.mcntFPstrMsg = ""
            CntFP.cntsubFP_Disp(5)  'メッセージ表示

            mintCD = intCd
        Else
            'リターンメッセージ
            Me.lblミックスマッチコメント.Text = intCd & " は未登録です。"
            MsgBox("ミックスマッチ番号は未登録です。", , "注意")
            mblnERR_On = True              'エラー有りフラグセット

            Me.txtCD.Text = ""

            Me.txtCD.Focus()

        End If

    End Sub
#End Region

#Region "商品Home検索"
    ''' <summary>
    ''' Opens the general picker for products (master 10) within the entered store, or all stores
    ''' when the box is empty. On a choice, it writes the 13-digit code into the active row, looks
    ''' the product up in gobjSyohn for mintTENPO, fills in the name, department and both prices,
    ''' and moves to the next row. If the lookup fails, the code stays in the row and the other
    ''' cells are left unchanged.
    ''' </summary>
    Private Sub sub商品HOMEキー検索処理()
        Dim blnRet As Boolean

        Dim intSet_Row As Integer
        Dim lngJan As Long

        With gFrmMs_Get

            .mblnInCond1_Flag = False
            .mstrInCond1_Name = ""
            .mlngInCond1_From = 0
            .mlngInCond1_To = 99999

            .mblnInCond2_Flag = False
            .mstrInCond2_Name = ""
            .mlngInCond2_From = 0
            .mlngInCond2_To = 0

            .mintInMaster = 10
            .mintInKaisya = gintIni会社

            ' Keeps the LostFocus checks from running while the picker has focus.
            mblnChk_Cancel = True

            .mblnInCond1_Flag = False
            .mstrInCond1_Name = "Syohn　　"

            If txtTENPO.Text = vbNullString Then
                .mlngInCond1_From = 0
                .mlngInCond1_To = 99999
            Else
                .mlngInCond1_From = txtTENPO.Text
                .mlngInCond1_To = txtTENPO.Text
            End If

            ' mblnInCond2_Flagによって画面の高さが変わる為
            ' フラグに合わせて画面の高さを変更
            If .mblnInCond1_Flag = True Then

                .Height = 500

                If .mblnInCond2_Flag = True Then

                    .Height = 525

                End If
            End If

            ' Show処理

            .ShowDialog()

            ' Show処理後
            lngJan = 0
            ' The row is read after the dialog closes, so it is the row active at that moment.
            intSet_Row = mrsSYOHN.ActiveMRowIndex

            If .mblnOutFlag Then

                Select Case .mintInMaster

                    Case 10     '商品コード'
                        mrsSYOHN(intSet_Row, "JAN").Text = Format(.mlngOutCD, "0000000000000")
                        ' Reads back the first 13 characters as the lookup key.
                        lngJan = Mid(mrsSYOHN(intSet_Row, "JAN").Text, 1, 13)

                        With gobjSyohn
                            ReDim .mudtSYOHN(0)
                            .mudtSYOHN(0).mintKAISYA = gintIni会社
                            .mudtSYOHN(0).mintTENPO = mintTENPO
                            .mudtSYOHN(0).mlngCD = lngJan
                        End With

                        blnRet = gobjSyohn.fnc商品_get()

                        If blnRet = True Then

                            mrsSYOHN(intSet_Row, "SYOHNNM").Value = gobjSyohn.mudtSYOHN(0).mstrNM
                            mrsSYOHN(intSet_Row, "BUMON").Value = gobjSyohn.mudtSYOHN(0).mintBUMON
                            mrsSYOHN(intSet_Row, "DKINS").Value = gobjSyohn.mudtSYOHN(0).mdecDKINS
                            mrsSYOHN(intSet_Row, "UKINS").Value = gobjSyohn.mudtSYOHN(0).mdecUKINS

                            ' Moves to the next row only after a successful fill.
                            Call mrsSYOHN.KeyAction(MKeyAction.NextMRow)
                        End If

                End Select

            End If

        End With

    End Sub
#End Region

#Region "ミックスマッチ内容表示"
    ''' <summary>
    ''' Copies the record in gobjMixmt slot 0 into the boxes. Times are stored with seconds: 123000
    ''' divides to 1230 and shows as 12:30, and an end time saved as 180059 also shows as 18:00
    ''' because Int drops the fraction. Amounts get thousands separators, so 1500 shows as 1,500.
    ''' </summary>
    Private Sub subミックスマッチ内容表示()

        With gobjMixmt

            Me.txtﾐｯｸｽﾏｯﾁ名.Text = .mudtMIXMT(0).mstrNM
            Me.txt適用日付.Text = Format(.mudtMIXMT(0).mintSTRDATE, "0000/00/00")
            Me.txt適用時間.Text = Format(Int(.mudtMIXMT(0).mintSTRTIME / 100), "00:00")
            Me.txt適用戻日.Text = Format(.mudtMIXMT(0).mintENDDATE, "0000/00/00")
            Me.txt適用戻時間.Text = Format(Int(.mudtMIXMT(0).mintENDTIME / 100), "00:00")
            Me.txt数量１.Text = Format(.mudtMIXMT(0).mintKOSU1, "##0")
            Me.txt金額１.Text = Format(.mudtMIXMT(0).mintKIN1, "#,###,##0")
            Me.txt数量２.Text = Format(.mudtMIXMT(0).mintKOSU2, "##0")
            Me.txt金額２.Text = Format(.mudtMIXMT(0).mintKIN2, "#,###,##0")
            Me.txt数量３.Text = Format(.mudtMIXMT(0).mintKOSU3, "##0")
            Me.txt金額３.Text = Format(.mudtMIXMT(0).mintKIN3, "#,###,##0")
        End With


    End Sub
#End Region

#Region "該当する商品を見つける"
    ''' <summary>
    ''' Loads the products linked to the current mix number into gDBTable through gobjSyohn and
    ''' shows them in change or delete mode. Fnc商品_Mix_削除 walks the same table when saving, so the
    ''' products loaded here are the ones it re-sends after running the removal SQL.
    ''' </summary>
    Private Sub sub該当商品()

        Dim str検索SQL As String = Nothing
        Dim blnRet As Boolean

        With gobjSyohn
            .mintKaisya = gintIni会社
            .mintTenpo = mintTENPO
            .mintMix = mintCD  'Mix番号
        End With

        blnRet = gobjSyohn.fnc商品複数MIX_get()

        If blnRet = True Then

            gobjSyohn.subミックス検索(str検索SQL)

            If gobjSyohn.fncSQL_DataTable_EXEC(str検索SQL) Then

                ' gDBTable is shared with the save path.
                gDBTable = gobjSyohn.mDBTable

            End If

            If mint処理区分 = 変更 Or mint処理区分 = 削除 Then
                ' The table is shown only when it has columns.
                If gDBTable.Columns.Count > 0 Then
                    'テーブルにデータを表示するCall
                    Call subテーブル表示(True)
                End If
            End If

        Else
            MsgBox("該当する商品がありません。" & vbNewLine & vbNewLine, MsgBoxStyle.OkOnly, "警告")
        End If

    End Sub
#End Region

#Region "ミックスマッチに含まれている商品を表示する"
    ''' <summary>
    ''' Writes the gDBTable rows into the grid by row number: column 0 goes to JAN, 1 to the name, 2
    ''' to the department, 6 to DKINS and 4 to UKINS. The grid is hidden while it is filled, and in
    ''' delete mode subモード変更 then marks the rows.
    ''' </summary>
    Private Sub subテーブル表示(ByVal blnRet As Boolean)

        Dim row As DataRow
        Dim cnt As Integer = 0

        ' Row adding is switched on before the rows are written.
        mrsSYOHN.AllowUserToAddMRows = True

        Me.mrsSYOHN.Visible = False

        For Each row In gDBTable.Rows

            'JAN
            mrsSYOHN(cnt, "JAN").Value = CStr(row(0))
            '名称
            mrsSYOHN(cnt, "SYOHNNM").Value = CStr(row(1))
            '部門
            mrsSYOHN(cnt, "BUMON").Value = CStr(row(2))
            mrsSYOHN(cnt, "DKINS").Value = CStr(row(6))
            mrsSYOHN(cnt, "UKINS").Value = CStr(row(4))

            cnt = cnt + 1
        Next

        Me.mrsSYOHN.Visible = True
        '削除モード時の処理
        If mint処理区分 = 削除 Then

            Call subモード変更()

        End If

    End Sub
#End Region

#Region "新規・変更・削除モード"
    ''' <summary>
    ''' Marks the grid rows for the current mode: change clears the delete mark and unlocks the JAN
    ''' cell, while delete sets the mark and locks it. The last row is excluded, so with MaxMRows 4
    ''' only rows 0 to 2 are visited.
    ''' </summary>
    Private Sub subモード変更()

        Dim intMaxRow As Integer
        Dim intFor As Integer

        intMaxRow = Me.mrsSYOHN.MaxMRows

        Me.mrsSYOHN.Visible = False

        For intFor = 0 To intMaxRow - 2
            'データがあるなら
            If Me.mrsSYOHN(intFor, "JAN").Value Is "" Then

            Else
                Select Case mint処理区分
                    Case 変更
                        ' An unchecked delete box is what lets SubSyohn_Data_Get keep the row on
                        ' save.
                        Me.mrsSYOHN(intFor, "DELCHK").Text = "UnChecked"       '削除印を外す
                        Me.mrsSYOHN(intFor, "DELCHK").CanActivate = True     '入力項目開放
                        Me.mrsSYOHN(intFor, "JAN").Enabled = True   '入力項目開放


                    Case 削除
                        ' A checked delete box makes SubSyohn_Data_Get leave the row out of
                        ' mudt格納.
                        Me.mrsSYOHN(intFor, "DELCHK").Text = "Checked"       'Rowに削除印を付ける
                        Me.mrsSYOHN(intFor, "DELCHK").CanActivate = False     '入力項目ストップ
                        Me.mrsSYOHN(intFor, "JAN").Enabled = False   '入力項目ストップ


                End Select
            End If
        Next

        Me.mrsSYOHN.Visible = True

    End Sub
#End Region

#Region "格納"
    Private Sub sub格納()
        Dim intSet_Row As Integer = 0
        Dim intI As Integer = 0
        Dim intMaxRow As Integer

        intMaxRow = mrsSYOHN.MaxMRows

        ReDim mudt格納(intMaxRow)

        For intI = 0 To intMaxRow - 1
            intSet_Row = intI + 1
            With mudt格納(intSet_Row)
                .mlngJAN = CLng(mrsSYOHN(intI, "JAN").Value)
            End With

        Next

    End Sub

#End Region

#Region "商品選択処理"
    ''' <summary>
    ''' Merges the current grid rows with the products picked in the selection dialog and redraws
    ''' the grid. Existing rows 0 to MaxMRows-2 with a nonzero JAN keep their positions in
    ''' mudtSYOHN_SET, and picked products not already in the grid are appended after them. The grid
    ''' is then cleared, and every slot with a nonzero code is written back at its own index.
    ''' </summary>
    Private Sub sub商品選択処理()
        Dim intI As Integer
        Dim intSet_Row As Integer
        Dim lngからJAN As Long

        ' Row count before the dialog; it sizes the merge buffer and marks where appended products
        ' start.
        intSet_Row = mrsSYOHN.MaxMRows

        ' 商品選択 CALL

        With gFrmSyohn_Select_Dsp
            .mintSyohnTenpoLock = gintSyohnTenpoLock

            ' Empties the merge buffer before the dialog runs.
            ReDim Me.mudtSYOHN_SET(0)
            Me.mint表示Syohn_Max = 0

            .mintInTENPO = mintTENPO
            .mintInKaisya = gintIni会社
            .ShowDialog()

        End With


        With gFrmSyohn_Select_Dsp

            ' When the dialog returns nothing, a message is shown and the grid is left as it was.
            If .mblnOutFlag = False Then
                MsgBox("表示対象データが設定されていません")
                Me.mint表示Syohn_Max = 0
            Else
                Me.mint表示Syohn_Max = .mintOutSYOHN_Max

                If Me.mint表示Syohn_Max = 0 Then

                Else

                    '表示中の商品と選択された商品の格納エリア
                    ReDim Me.mudtSYOHN_SET(intSet_Row + Me.mint表示Syohn_Max)

                    ' After this loop, intI is intSet_Row - 1, or 0 when the grid is empty, and
                    ' that is where appended products start. Example: with MaxMRows 3, rows 0 and
                    ' 1 are copied and the first new product lands at 2.
                    For intI = 0 To intSet_Row - 2

                        lngからJAN = CLng(mrsSYOHN(intI, "JAN").Value)

                        If lngからJAN <> 0 Then

                            Me.mudtSYOHN_SET(intI).lngCD = mrsSYOHN(intI, "JAN").Value
                            Me.mudtSYOHN_SET(intI).strSYOHNNM = mrsSYOHN(intI, "SYOHNNM").Value
                            Me.mudtSYOHN_SET(intI).intBUMON = mrsSYOHN(intI, "BUMON").Value
                            Me.mudtSYOHN_SET(intI).decDKIN = mrsSYOHN(intI, "DKINS").Value
                            Me.mudtSYOHN_SET(intI).decUKIN = mrsSYOHN(intI, "UKINS").Value

                        End If

                    Next

                    Dim int格納No2 As Integer = 0

                    For int格納No2 = 0 To UBound(gFrmSyohn_Select_Dsp.mudtOutSYOHN)

                        lngからJAN = gFrmSyohn_Select_Dsp.mudtOutSYOHN(int格納No2).lngCD

                        ' Only codes that are not already in a grid row are appended.
                        If fnc商品重複CHK(lngからJAN) Then

                            Me.mudtSYOHN_SET(intI).lngCD = gFrmSyohn_Select_Dsp.mudtOutSYOHN(int格納No2).lngCD
                            Me.mudtSYOHN_SET(intI).strSYOHNNM = gFrmSyohn_Select_Dsp.mudtOutSYOHN(int格納No2).strSYOHNNM
                            Me.mudtSYOHN_SET(intI).intBUMON = gFrmSyohn_Select_Dsp.mudtOutSYOHN(int格納No2).intBUMON
                            Me.mudtSYOHN_SET(intI).decDKIN = gFrmSyohn_Select_Dsp.mudtOutSYOHN(int格納No2).decDKIN
                            Me.mudtSYOHN_SET(intI).decUKIN = gFrmSyohn_Select_Dsp.mudtOutSYOHN(int格納No2).decUKIN
                            intI = intI + 1

                        End If

                    Next
                    'Table内のデータをクリア
                    mrsSYOHN.Clear()

                    'データを表示

                    For intI = 0 To UBound(Me.mudtSYOHN_SET)

                        ' Slots left at code 0, such as skipped blank rows, are not written back.
                        lngからJAN = mudtSYOHN_SET(intI).lngCD

                        If lngからJAN <> 0 Then

                            mrsSYOHN.AllowUserToAddMRows = True
                            mrsSYOHN(intI, "JAN").Value = Me.mudtSYOHN_SET(intI).lngCD
                            mrsSYOHN(intI, "SYOHNNM").Value = Me.mudtSYOHN_SET(intI).strSYOHNNM
                            mrsSYOHN(intI, "BUMON").Value = Me.mudtSYOHN_SET(intI).intBUMON
                            mrsSYOHN(intI, "DKINS").Value = Me.mudtSYOHN_SET(intI).decDKIN
                            mrsSYOHN(intI, "UKINS").Value = Me.mudtSYOHN_SET(intI).decUKIN
                        End If
                    Next
                End If
            End If
        End With

    End Sub
#End Region

    ''' <summary>
    ''' Returns True when lngCD is not in any grid row's JAN, so the caller may add it.
    ''' </summary>
    Private Function fnc商品重複CHK(ByVal lngCD As Long) As Boolean

        Dim intI As Integer
        Dim intMax As Integer
        Dim lngからJAN As Long

        intMax = mrsSYOHN.MaxMRows

        For intI = 0 To intMax - 1

            lngからJAN = CLng(mrsSYOHN(intI, "JAN").Value)

            If lngCD = lngからJAN Then
                Return False
            End If
        Next
        Return True
    End Function

#Region "mrsSYOHNのメソッド"

    Private Sub mrsSYOHN_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles mrsSYOHN.GotFocus
    End Sub
    ''' <summary>
    ''' Handles Enter in the product grid. Below the first row, it saves the cell and moves to the
    ''' next row. In the first row's JAN cell, it saves and runs fnc商品検索 on the first 13 characters,
    ''' opening the grid for more rows when the product is found.
    ''' </summary>
    Private Sub mrsSYOHN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles mrsSYOHN.KeyDown
        Dim intReset As Integer = mrsSYOHN.ActiveMRowIndex
        Dim 商品検索 As Long
        If e.KeyCode = Keys.Enter Then
            If intReset > 0 Then
                Call mrsSYOHN.KeyAction(MKeyAction.CurrentCellSave)
                Call mrsSYOHN.KeyAction(MKeyAction.NextMRow)
            Else
                Call mrsSYOHN.KeyAction(MKeyAction.CurrentCellSave)
                If mrsSYOHN.ActiveCellKey = "JAN" Then
                    If mrsSYOHN(intReset, "JAN").Text <> Nothing Then 商品検索 = Mid(mrsSYOHN(intReset, "JAN").Text, 1, 13)
                    If mrsSYOHN(intReset, "JAN").Text <> Nothing AndAlso fnc商品検索(商品検索, sender) Then
                        'Added 2014-09-23 機種変更に伴うGRID変更対応 identify by 20140923
                        mrsSYOHN.AllowUserToAddMRows = True
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' When the JAN cell is left in new or change mode, looks the product up and checks that it is
    ''' not already in another row. A duplicate cancels the move and blanks the row's other cells. A
    ''' product that is not found, or is declined in fncCheage_Quest, also cancels the move; if the
    ''' row then holds the blank values ("" and zeros) that fnc商品検索 writes for a missing product and
    ''' the grid has more than one row, adding rows is switched off. An empty JAN cell passes
    ''' without checks.
    ''' </summary>
    Private Sub mrsSYOHN_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.MLeaveCellEventArgs) Handles mrsSYOHN.LeaveCell

        Dim intReset As Integer = mrsSYOHN.ActiveMRowIndex
        Dim 商品検索 As Long
        Dim blnRet As Boolean
        Dim strCtName As String = mrsSYOHN.ActiveCellKey

        If mint処理区分 = 新規 Or mint処理区分 = 変更 Then
            If mrsSYOHN.ActiveCellKey = "JAN" Then
                'JANが何も入力されていないならリターン
                If mrsSYOHN(intReset, "JAN").Text = Nothing Then
                    Exit Sub
                End If

                商品検索 = Mid(mrsSYOHN(intReset, "JAN").Text, 1, 13)

                If fnc商品検索(商品検索, sender) Then

                    Dim lngJAN As Long = 0
                    lngJAN = CLng(mrsSYOHN(intReset, strCtName).Value)

                    ' The duplicate check compares numeric codes against every other row.
                    blnRet = fncJANCode_Chk(lngJAN, intReset)
                    If blnRet = False Then
                        e.Cancel = True
                        mrsSYOHN(intReset, "SYOHNNM").Text = ""
                        mrsSYOHN(intReset, "BUMON").Text = ""
                        mrsSYOHN(intReset, "DKINS").Text = ""
                        mrsSYOHN(intReset, "UKINS").Text = ""
                    Else
                        'Added 2014-09-23 機種変更に伴うGRID変更対応 identify by 20140923
                        mrsSYOHN.AllowUserToAddMRows = True
                    End If
                Else
                    e.Cancel = True
                    'Added 2014-09-23 機種変更に伴うGRID変更対応 identify by 20140923
                    If mrsSYOHN.MaxMRows > 1 Then
                        ' These are exactly the values fnc商品検索 writes when a product is missing.
                        If intReset > -1 AndAlso (mrsSYOHN(intReset, "SYOHNNM").Text = "" And mrsSYOHN(intReset, "BUMON").Text = "0" And mrsSYOHN(intReset, "DKINS").Text = "0" And mrsSYOHN(intReset, "UKINS").Text = "0") Then
                            mrsSYOHN.AllowUserToAddMRows = False
                        End If
                    End If

                End If

            End If

        End If

    End Sub
    Private Sub mrsSYOHN_MRowInserted(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.MRowInsertedEventArgs) Handles mrsSYOHN.MRowInserted
        'Added 2014-09-23 機種変更に伴うGRID変更対応 identify by 20140923
        mrsSYOHN.AllowUserToAddMRows = True

    End Sub


#End Region

#Region "商品検索"
    ''' <summary>
    ''' Looks lngJAN up for mintTENPO and fills the active row on success. The store, date and time
    ''' boxes are parsed first, so each must hold numeric text or CInt raises. A product already
    ''' tied to a mix number other than 0 and mintCD needs confirmation: with mintCD 5, a product in
    ''' mix 7 prompts, while one in 0 or 5 does not. A missing product shows a warning and gets ""
    ''' and zeros written into the row.
    ''' </summary>
    Private Function fnc商品検索(ByVal lngJAN As Long, ByVal sender As Object) As Boolean
        Dim blnRet As Boolean = False
        Dim intSet_Row As Integer = mrsSYOHN.ActiveMRowIndex
        Dim int適用時間 As Integer
        Dim int適用戻時間 As Integer
        Dim int適用日付 As Integer
        Dim int適用戻日 As Integer
        Dim int店舗コード As Integer

        int店舗コード = CInt(txtTENPO.Text)

        int適用日付 = CInt(Replace(txt適用日付.Text.Trim(), "/", ""))
        int適用時間 = CInt(Replace(txt適用時間.Text.Trim(), ":", "")) * 100

        int適用戻日 = CInt(Replace(txt適用戻日.Text.Trim(), "/", ""))
        int適用戻時間 = CInt(Replace(txt適用戻時間.Text.Trim(), ":", "")) * 100 + 59

        '商品マスター検索
        With gobjSyohn
            .sub商品_Clear_All()
            .mudtSYOHN(0).mintKAISYA = gintIni会社       '会社
            .mudtSYOHN(0).mintTENPO = mintTENPO             '店舗コード
            .mudtSYOHN(0).mlngCD = lngJAN              '商品コード
            blnRet = gobjSyohn.fnc商品_get()

            'ミックスマッチチェック
            '別のミックスマッチで使用されている場合は確認する
            If .mudtSYOHN(0).mintMIX = mintCD Or .mudtSYOHN(0).mintMIX = 0 Then

            Else
                ' Declining the takeover returns False before any row values are filled.
                If fncCheage_Quest() = False Then
                    Return False
                End If
            End If


            If blnRet = True Then

                '商品情報ができた場合、表示処理
                With gobjSyohn

                    mrsSYOHN(intSet_Row, "SYOHNNM").Value = .mudtSYOHN(0).mstrNM
                    mrsSYOHN(intSet_Row, "BUMON").Value = .mudtSYOHN(0).mintBUMON
                    mrsSYOHN(intSet_Row, "DKINS").Value = .mudtSYOHN(0).mdecDKINS
                    mrsSYOHN(intSet_Row, "UKINS").Value = .mudtSYOHN(0).mdecUKINS

                End With

            Else
                MsgBox("入力された商品コードは存在しません。" & vbNewLine & vbNewLine, MsgBoxStyle.OkOnly, "警告")
                mrsSYOHN(intSet_Row, "SYOHNNM").Value = ""
                mrsSYOHN(intSet_Row, "BUMON").Value = 0
                mrsSYOHN(intSet_Row, "DKINS").Value = 0
                mrsSYOHN(intSet_Row, "UKINS").Value = 0
                ' The False result makes mrsSYOHN_LeaveCell cancel the move off the cell.
                blnRet = False

            End If

        End With
        Return blnRet

    End Function

#End Region

#Region "ミックスマッチコード変更確認"
    ''' <summary>
    ''' Asks whether to take over a product that gobjSyohn reports under another mix number. Cancel
    ''' clears the row's name, department and prices and returns False; OK returns True and leaves
    ''' the row untouched.
    ''' </summary>
    Private Function fncCheage_Quest() As Boolean
        Dim iNow_Row As Integer
        Dim MString_Titel As String
        Dim str処理確認 As System.Windows.Forms.DialogResult

        iNow_Row = mrsSYOHN.ActiveMRowIndex
        MString_Titel = "ﾐｯｸｽﾏｯﾁｺｰﾄﾞの変更確認"
        str処理確認 = MessageBox.Show("すでに、ﾐｯｸｽﾏｯﾁｺｰﾄﾞ " & gobjSyohn.mudtSYOHN(0).mintMIX & "にて使用されています。", MString_Titel, MessageBoxButtons.OKCancel)
        If str処理確認 = System.Windows.Forms.DialogResult.Cancel Then
            mrsSYOHN(iNow_Row, "SYOHNNM").Value = ""
            mrsSYOHN(iNow_Row, "BUMON").Text = ""
            mrsSYOHN(iNow_Row, "DKINS").Text = ""
            mrsSYOHN(iNow_Row, "UKINS").Text = ""

            Return False
        End If

        Return True

    End Function
#End Region


#Region "JANコード重複チェック"
    ''' <summary>
    ''' Returns False, after a warning, when lngWorkCD appears in any row other than intNowRow. Rows
    ''' are compared by their numeric JAN value, so leading zeros do not matter.
    ''' </summary>
    Private Function fncJANCode_Chk(ByVal lngWorkCD As Long, ByVal intNowRow As Integer) As Boolean
        Dim i As Integer
        Dim intSet_Row As Integer

        intSet_Row = Me.mrsSYOHN.MaxMRows

        For i = 0 To intSet_Row - 1
            '同じコードがあるかどうかチェックし同じならエラー
            'intNowRow = 検索する為のi行は抜かす
            If intNowRow <> i Then

                If lngWorkCD = CLng(mrsSYOHN(i, "JAN").Value) Then
                    MsgBox("商品コード" & mrsSYOHN(i, "JAN").Text & "が重複しています。" & vbNewLine & vbNewLine, MsgBoxStyle.OkOnly, "警告")
                    Return False
                End If
            End If
        Next

        Return True

    End Function
#End Region

#Region "商品表テーブル のチェック"
    ''' <summary>
    ''' Returns True when the grid has at least one row; subHome_Key_Down uses this to choose
    ''' between master lookups and the product search.
    ''' </summary>
    Private Function fnc商品表CHK() As Boolean

        Dim intCnt As Integer

        intCnt = Me.mrsSYOHN.MaxMRows

        If intCnt = 0 Then
            Return False

        End If

        Return True

    End Function

#End Region

#Region "実行処理"

    ''' <summary>
    ''' Saves the current record in one transaction. It asks for confirmation when gblnIni実行chk is
    ''' set, copies store and number into gintM_Tenpo and gintM_Cd, and rereads the record to catch
    ''' changes made elsewhere since the lookup: new requires it to be absent, while change and
    ''' delete require it to be present. Each mode writes and sends the mix master and clears the
    ''' product links, and new and change then register the grid's products. Any False result or
    ''' exception rolls everything back, and the screen is reset afterwards whatever the outcome.
    ''' </summary>
    Private Sub sub実行処理()
        Dim strMsg As String
        Dim strMsgTitel As String
        Dim str処理確認 As System.Windows.Forms.DialogResult
        Dim blnBitO As Boolean
        Dim blnRet As Boolean
        strMsg = ""

        '実行確認
        If gblnIni実行chk = True Then

            If mint処理区分 = 新規 Then
                strMsg = "　新規登録処理　を実行してもいいですか？　"

            ElseIf mint処理区分 = 変更 Then
                strMsg = "　変更登録処理　を実行してもいいですか？　"

            ElseIf mint処理区分 = 削除 Then
                strMsg = "　削除処理　を実行してもいいですか？　"
            End If

            strMsgTitel = "確認"
            str処理確認 = MessageBox.Show(strMsg, strMsgTitel, MessageBoxButtons.YesNo)

            ' Answering No leaves both the screen and the database untouched.
            If str処理確認 = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If
        ' These globals must be set before SubSyohn_Data_Get, SubMix_Data_Get and the product
        ' functions run, because they read them instead of the boxes.
        gintM_Tenpo = CInt(txtTENPO.Text)
        gintM_Cd = CInt(txtCD.Text)

        ' Resets the record buffer so the reread uses only the key copied above.
        ReDim gobjMixmt.mudtMIXMT(0)

        With gobjMixmt                                      'KEY
            .mudtMIXMT(0).mintKAISYA = gintIni会社        '会社
            .mudtMIXMT(0).mintTENPO = gintM_Tenpo              '店舗コード
            .mudtMIXMT(0).mintCD = gintM_Cd                    'ミックスマッチ番号
            blnBitO = gobjMixmt.fncミックスマッチ_get()    'ミックスマッチ取得
        End With


        'TRAN開始
        gtrnOracle = gcnnMate.BeginTransaction()

        ' A step that raises fails the save like one that returns False, so it is rolled back below.
        Try
            ' Both data objects share the transaction, so their writes commit or roll back
            ' together.
            gobjSyohn.mtrnOracle = gtrnOracle
            gobjMixmt.mtrnOracle = gtrnOracle

            Select Case mint処理区分

                Case 新規

                    ' A record found by the reread means another session registered it first.
                    If blnBitO = True Then
                        MsgBox("すでに登録されています。" & vbNewLine & vbNewLine & "メンテナンス中に他で登録されたと思われます。", MsgBoxStyle.OkOnly, "警告")
                        blnRet = False
                    Else

                        CntFP.mcntFPstrMsg = "ミックスマッチ登録中です。"
                        CntFP.cntsubFP_Disp(5)  'メッセージ表示

                        '格納配列にコピー
                        Call SubSyohn_Data_Get()

                        ' Order: the grid rows are collected first, then the master is inserted
                        ' and sent with code 1, and the old product links are cleared before the
                        ' new ones are written.
                        With gobjMixmt
                            .mintKAISYA = gintIni会社        '会社
                            .mintTENPO = gintM_Tenpo              '店舗コード
                            .mintCD = gintM_Cd                    'ミックスマッチ番号
                            If FncMIX_新規処理() Then
                                blnRet = .Fnc送信ミックス処理(1) '登録
                            Else
                                blnRet = False
                            End If
                        End With

                        '商品にMix登録する
                        If blnRet AndAlso Fnc商品_Mix_削除() Then
                            blnRet = Fnc商品_Mix_登録()

                        Else
                            blnRet = False
                        End If

                    End If

                Case 変更
                    ' A change needs the record to still exist at save time.
                    If Not blnBitO Then
                        MsgBox("まだ登録されていません。" & vbNewLine & vbNewLine & "メンテナンス中に他で削除されたと思われます。", MsgBoxStyle.OkOnly, "警告")
                        blnRet = False
                    Else

                        CntFP.mcntFPstrMsg = "ミックスマッチ変更中です。"
                        CntFP.cntsubFP_Disp(5)  'メッセージ表示

                        '格納配列にコピー
                        Call SubSyohn_Data_Get()

                        With gobjMixmt
                            .mintKAISYA = gintIni会社        '会社
                            .mintTENPO = gintM_Tenpo              '店舗コード
                            .mintCD = gintM_Cd               'ミックスマッチ番号
                            If FncMIX_変更処理() Then
                                blnRet = .Fnc送信ミックス処理(1) '登録
                            Else
                                blnRet = False
                            End If
                        End With

                        '商品にMix登録する
                        If blnRet AndAlso Fnc商品_Mix_削除() Then
                            blnRet = Fnc商品_Mix_登録()

                        Else
                            blnRet = False
                        End If

                    End If

                Case 削除
                    If Not blnBitO Then
                        MsgBox("まだ登録されていません。" & vbNewLine & vbNewLine & "メンテナンス中に他で削除されたと思われます。", MsgBoxStyle.OkOnly, "警告")
                        blnRet = False
                    Else
                        CntFP.mcntFPstrMsg = "ミックスマッチ削除中です。"
                        CntFP.cntsubFP_Disp(5)  'メッセージ表示

                        With gobjMixmt
                            .mintKAISYA = gintIni会社              '会社
                            .mintTENPO = gintM_Tenpo               '店舗コード
                            .mintCD = gintM_Cd                     'ミックスマッチ番号
                            ' Delete sends with code 2 before running the delete SQL, which is the
                            ' reverse of the order used by new and change.
                            If .Fnc送信ミックス処理(2) Then
                                blnRet = FncMIX_削除処理()
                            Else
                                blnRet = False
                            End If
                        End With

                        '商品のMix登録を削除する
                        If Not Fnc商品_Mix_削除() Then
                            blnRet = False
                        End If
                    End If
            End Select
        Catch ex As Exception
            blnRet = False
        End Try


        '戻り値を判定してコミット
        If blnRet = True Then

            ' Commits only when every step returned True; for new and change, the log line records
            ' the store, number, product count from SubSyohn_Data_Get, and staff.
            gtrnOracle.Commit()
            Select Case mint処理区分

                Case 新規
                    Call gobjCommDB.psbログ出力(gstrPGMID & ",店舗コード:" & Format(gintM_Tenpo, "00000") & ",ﾐｯｸｽﾏｯﾁコード:" & Format(gintM_Cd, "000") & ",商品件数:" & Format(gintM_Max, "#0") & ",担当者:" & Format(glngIni担当者, "00000") & " をミックスマッチマスターに新規登録しました。")
                    CntFP.mcntFPstrMsg = "ミックスマッチコード : " & gintM_Cd & " を新規登録しました。"

                Case 変更
                    Call gobjCommDB.psbログ出力(gstrPGMID & ",店舗コード:" & Format(gintM_Tenpo, "00000") & ",ﾐｯｸｽﾏｯﾁコード:" & Format(gintM_Cd, "000") & ",商品件数:" & Format(gintM_Max, "#0") & ",担当者:" & Format(glngIni担当者, "00000") & " をミックスマッチマスターに変更登録しました。")
                    CntFP.mcntFPstrMsg = "ミックスマッチコード : " & gintM_Cd & " を変更登録しました。"

                Case 削除
                    Call gobjCommDB.psbログ出力(gstrPGMID & ",店舗コード:" & Format(gintM_Tenpo, "00000") & ",ﾐｯｸｽﾏｯﾁコード:" & Format(gintM_Cd, "000") & " 担当者:" & Format(glngIni担当者, "00000") & " をミックスマッチマスターに変更登録しました。")
                    CntFP.mcntFPstrMsg = "ミックスマッチコード : " & gintM_Cd & " を削除しました。"

            End Select
            CntFP.cntsubFP_Disp(5)  'メッセージ表示

        Else
            ' The failure message names mintCD, the number from the last lookup.
            gtrnOracle.Rollback()
            MsgBox("ミックスマッチコード : " & mintCD & " の登録(削除)に失敗しました。")
        End If

        ' The screen is always reset, so after a failure the user must look the record up again.
        sub画面初期化()

    End Sub

    ''' <summary>
    ''' Runs the removal SQL built by gobjSyohn.Fncミックス削除 for the company, store and mix number,
    ''' then re-sends every product listed in gDBTable by its code in column 0, stopping at the
    ''' first send that fails. A failure to build or execute the SQL returns False without sending
    ''' anything, and with an empty table the result is simply the SQL outcome.
    ''' </summary>
    Private Function Fnc商品_Mix_削除() As Boolean

        Dim intI As Integer
        Dim intMax As Integer
        Dim strwork_SQL As String = ""
        Dim blnRet As Boolean = True


        ' The row count is taken from the table loaded by sub該当商品.
        intMax = gDBTable.Rows.Count
        With gobjSyohn
            .mintKaisya = gintIni会社
            .mintTenpo = gintM_Tenpo
            .mintMix = gintM_Cd

            strwork_SQL = ""
            If .Fncミックス削除(strwork_SQL) Then
                If .FncSQL_write_Exec_No(strwork_SQL) Then

                    For intI = 0 To intMax - 1
                        Dim r As DataRow
                        r = gDBTable.Rows(intI)  '1行抜き出し

                        With gobjSyohn
                            .sub商品_Clear_All()
                            .mudtSYOHN(0).mintKAISYA = gintIni会社       '会社
                            .mudtSYOHN(0).mintTENPO = gintM_Tenpo             '店舗コード
                            .mudtSYOHN(0).mlngCD = CLng(r(0))              '商品ｺｰﾄﾞ
                            ' Send code 1 is the same one Fnc商品_Mix_登録 uses after writing a link.
                            blnRet = .Fnc送信商品ファイル処理(1)
                        End With

                        If blnRet = False Then
                            Exit For
                        End If
                    Next
                Else
                    'SQL_EXEC異常
                    blnRet = False
                End If
            Else
                'SQL作成異常
                blnRet = False
            End If
        End With


        Return blnRet

    End Function

    ''' <summary>
    ''' Writes one link for each entry of mudt格納, indices 1 to gintM_Max, and re-sends that product.
    ''' blnRet only ever changes from True to False: an SQL failure marks the call as failed but
    ''' lets later entries run, while a failed send stops the loop. With gintM_Max 0, it returns
    ''' True without writing anything.
    ''' </summary>
    Private Function Fnc商品_Mix_登録() As Boolean

        Dim intI As Integer
        Dim strwork_SQL As String = ""
        Dim blnRet As Boolean = True

        With gobjSyohn
            .mintKaisya = gintIni会社


            For intI = 1 To gintM_Max


                ' Store, code and mix number all come from the entry that SubSyohn_Data_Get built.
                .mintTenpo = mudt格納(intI).mintTenpo
                .mlngCd = mudt格納(intI).mlngJAN
                .mintMix = mudt格納(intI).mintMIX

                strwork_SQL = ""
                If .Fncミックス登録(strwork_SQL) Then
                    If .FncSQL_write_Exec_No(strwork_SQL) Then
                        .sub商品_Clear_All()
                        .mudtSYOHN(0).mintKAISYA = gintIni会社       '会社
                        .mudtSYOHN(0).mintTENPO = mudt格納(intI).mintTenpo            '店舗コード
                        .mudtSYOHN(0).mlngCD = mudt格納(intI).mlngJAN              ' 商品ｺｰﾄﾞ
                        If .Fnc送信商品ファイル処理(1) = False Then
                            blnRet = False
                            Exit For
                        End If

                    Else
                        'SQL_EXEC異常
                        blnRet = False

                    End If
                Else
                    'SQL作成異常
                    blnRet = False
                End If

            Next
        End With

        Return blnRet

    End Function

#End Region

    ''' <summary>
    ''' Collects the grid's products for saving into mudt格納 from index 1, skipping rows with an
    ''' empty JAN and rows whose delete box is checked, and stores the count in gintM_Max. Example:
    ''' rows A, empty, B checked, C give entry 1 = A, entry 2 = C and a count of 2. It reads
    ''' gintM_Tenpo and gintM_Cd, so sub実行処理 must set them first.
    ''' </summary>
    Private Sub SubSyohn_Data_Get()
        Dim intSet_Row As Integer
        Dim intI As Integer
        Dim intMaxRow As Integer

        intMaxRow = mrsSYOHN.MaxMRows

        '格納パラメーターのクリア
        ReDim mudt格納(-1)

        intSet_Row = 0

        For intI = 0 To intMaxRow - 1

            If mrsSYOHN(intI, "JAN").Text = Nothing Then

            ElseIf mrsSYOHN(intI, "DELCHK").Text = "Checked" Then

            Else
                intSet_Row = intSet_Row + 1

                ' ReDim Preserve grows the array one slot at a time; the first growth also creates
                ' slot 0, which stays unused.
                ReDim Preserve mudt格納(intSet_Row)

                mudt格納(intSet_Row).mintTenpo = gintM_Tenpo
                mudt格納(intSet_Row).mintMIX = gintM_Cd
                mudt格納(intSet_Row).mlngJAN = CLng(mrsSYOHN(intI, "JAN").Text)

            End If

        Next

        ' The count bounds the loop in Fnc商品_Mix_登録 and appears in the success log.
        gintM_Max = intSet_Row

    End Sub
#Region "更新処理"
    ''' <summary>
    ''' Insert, update and delete share one shape: fill gobjMixmt from the screen, let it build the
    ''' SQL for that operation, and execute it, returning whether execution succeeded.
    ''' </summary>
    Private Function FncMIX_新規処理() As Boolean
        Dim blnRet As Boolean = True
        Dim strwork_SQL As String = ""

        With gobjMixmt
            .subミックスマッチ_Clear_All()
            Call SubMix_Data_Get()
            .sub新規_SQL(strwork_SQL)
            blnRet = .FncSQL_write_Exec_No(strwork_SQL)
        End With

        Return blnRet
    End Function
    ''' <summary>
    ''' Same steps as the insert, using the update SQL.
    ''' </summary>
    Private Function FncMIX_変更処理() As Boolean
        Dim blnRet As Boolean = True
        Dim strwork_SQL As String = ""

        With gobjMixmt
            .subミックスマッチ_Clear_All()
            Call SubMix_Data_Get()
            .sub変更_SQL(strwork_SQL)
            blnRet = .FncSQL_write_Exec_No(strwork_SQL)
        End With

        Return blnRet
    End Function
    ''' <summary>
    ''' Same steps again with the delete SQL; the record is filled from the screen here too.
    ''' </summary>
    Private Function FncMIX_削除処理() As Boolean
        Dim blnRet As Boolean = True
        Dim strwork_SQL As String = ""

        With gobjMixmt
            .subミックスマッチ_Clear_All()
            Call SubMix_Data_Get()
            .sub削除_SQL(strwork_SQL)
            blnRet = .FncSQL_write_Exec_No(strwork_SQL)
        End With

        Return blnRet
    End Function
    ''' <summary>
    ''' Loads slot 0 of gobjMixmt from the screen. The key comes from gintM_Tenpo and gintM_Cd, and
    ''' each other field is copied only when its mbln有効 flag is set, so hidden fields keep the value
    ''' left by subミックスマッチ_Clear_All. Times gain seconds: a start of 12:30 becomes 1230 and then
    ''' 123000, and an end of 18:00 becomes 180059, the last second of that minute.
    ''' </summary>
    Private Sub SubMix_Data_Get()

        gobjMixmt.subミックスマッチ_Clear_All()
        gobjMixmt.mlngTANTO = glngIni担当者
        gobjMixmt.mbln有効 = mbln有効

        With gobjMixmt
            .mudtMIXMT(0).mintKAISYA = gintIni会社                  '会社
            .mudtMIXMT(0).mintTENPO = gintM_Tenpo                   '店舗コード
            .mudtMIXMT(0).mintCD = gintM_Cd                         'ミックスマッチ番号

            ' Each flag comes from the level check in sub画面項目セット処理.
            If mbln有効(4) Then
                .mudtMIXMT(0).mstrNM = Me.txtﾐｯｸｽﾏｯﾁ名.Text.Trim          '名称
            End If

            If mbln有効(5) Then
                ' Dates lose their slashes and must then be numeric text for CInt.
                .mudtMIXMT(0).mintSTRDATE = CInt(Replace(txt適用日付.Text.Trim(), "/", "")) '開始日
            End If

            If mbln有効(6) Then
                .mudtMIXMT(0).mintSTRTIME = CInt(Replace(txt適用時間.Text.Trim(), ":", "")) * 100  '開始時間
            End If

            If mbln有効(7) Then
                .mudtMIXMT(0).mintENDDATE = CInt(Replace(txt適用戻日.Text.Trim(), "/", ""))  '終了日
            End If

            If mbln有効(8) Then
                .mudtMIXMT(0).mintENDTIME = CInt(Replace(txt適用戻時間.Text.Trim(), ":", "")) * 100 + 59 '終了時間
            End If

            If mbln有効(9) Then
                .mudtMIXMT(0).mintKOSU1 = CInt(Me.txt数量１.Text.Trim)  '個数１
            End If

            If mbln有効(10) Then
                .mudtMIXMT(0).mintKIN1 = CInt(Me.txt金額１.Text.Trim)  '金額１
            End If

            If mbln有効(11) Then
                .mudtMIXMT(0).mintKOSU2 = CInt(Me.txt数量２.Text.Trim)  '個数２
            End If

            If mbln有効(12) Then
                .mudtMIXMT(0).mintKIN2 = CInt(Me.txt金額２.Text.Trim)  '金額２
            End If

            If mbln有効(13) Then
                .mudtMIXMT(0).mintKOSU3 = CInt(Me.txt数量３.Text.Trim)  '個数３
            End If

            If mbln有効(14) Then
                .mudtMIXMT(0).mintKIN3 = CInt(Me.txt金額３.Text.Trim)  '金額３
            End If

            ' Terminal and program ID are always written, regardless of the flags.
            .mudtMIXMT(0).mintTNMTNO = gintIni端末                     '端末コード
            .mudtMIXMT(0).mstrPGMID = gstrPGMID
        End With

    End Sub


#End Region

End Class
