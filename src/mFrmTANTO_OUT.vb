' Lists staff (TANTO) rows of one company within a code range in a grid, with an optional LIKE
' filter on code or name, and either returns the chosen row's code and name to a caller (mode 0)
' or sends the list to print, PDF or CSV. Load prepares the shared gobjCommDB settings and the
' connection, and Shown sets up the function-key panel and runs the first query. Keys arrive as
' numbers through CntFP's cntFkey_Down event, and searches rebuild mstrSQL from the range boxes
' before fcGet_Exec runs it. The result lives in the global gDBTable, which both the grid and the
' CSV export read. Closing writes the settings back and closes the connection only if this form
' opened it.
Option Strict Off
Option Explicit On

Imports Oracle.DataAccess.Client

Public Class mFrmTANTO_OUT

    ''' <summary>
    ''' A caller may hand in an already open connection here before the form loads; mfrm_Load then
    ''' shares it with gobjCommDB instead of opening one, and FormClosed leaves it open.
    ''' </summary>
    Public mcnnMate As New OracleConnection

    Dim mcmdMate As New OracleCommand
    Public mintInMode As Integer = 0                '0:画面（選択）　１：画面（マスター）　３：帳票出力
    Public mintInMaster As Integer                  '呼出し元のマスター（汎用コード）
    Public mintInKaisya As Integer                  '会社
    ''' <summary>
    ''' Indexed by item number. When entry 0 is True, the print, PDF and CSV keys are off. Entries 2
    ''' to 5 and 21 to 23 decide which grid columns exist, and entries 6 to 20 decide which flag
    ''' columns are visible. When mintInMaster is 0 on load, entries 1 to 50 are set True and entry
    ''' 0 stays False.
    ''' </summary>
    Public mblnIn有効(50) As Boolean                '有効・無効
    Public mblnInCond1_Flag As Boolean              '区間設定
    Public mstrInCond1_Name As String               '条件１　項目名
    ''' <summary>
    ''' Overwritten from the range text boxes each time subNewSQL_Set builds the query, so the boxes
    ''' decide the range, not a value set here beforehand.
    ''' </summary>
    Public mlngCD_From As Long                      '条件１　下限
    Public mlngCD_To As Long                        '条件１　上限
    Public mlngInCd As Long                         '呼出し元のコード値


    Public mbln選択 As Boolean = False               'マスター出力で集計する項目を選択するためのフラグ　true:第1集計項目名を選択　false:第2集計項目名を選択
    Public mblnOutFlag As Boolean                    '選択モード実行時（mintInMode=0）選択されて終了したとき、TRUE
    Public mlngOutCond1 As Long                     '区間設定(From or To)
    Public mlngOutCond2 As Long                     '区間設定(From or To)
    Public mlngOutCD As Long                        'データグリッドで選択されたレコードのコード値
    Public mstrOutNM As String                      'データグリッドで選択されたレコードの名称

    ''' <summary>
    ''' Assigned from mblnIn有効 in subNewSQL_Set and subSearch_Syori; array assignment makes both
    ''' names refer to the same array. Until then every entry is False, so subChangeState(0) during
    ''' load turns the output keys on.
    ''' </summary>
    Private mbln有効(50) As Boolean     '有効・無効


    ''' <summary>
    ''' Enabled flag per function-key number, where the index equals the F-key number.
    ''' subChangeState and fcGet_Exec change it, and subFkey_Function pushes it to CntFP for
    ''' display.
    ''' </summary>
    Dim Fkey(24) As Boolean
    Dim mstrPGMID As String = "mFrmTANTO_Out"

#Region "// Ｆキー等"
    ''' <summary>
    ''' Function numbers as delivered by mfrm_KeyDown, so F1 is 1 and F12 is 12; numbers without a
    ''' constant here do nothing in CntFP_cntFkey_Down.
    ''' </summary>
    Const F終了 As Integer = 1
    Const F中止 As Integer = 3
    Const F印刷 As Integer = 5  '表示
    Const F即印刷 As Integer = 6
    Const FＰＤＦ As Integer = 7
    Const FＣＳＶ As Integer = 8
    Const F検索 As Integer = 11
    Const F選択 As Integer = 12
#End Region

#Region "検索条件"
    Private mstrCD As String
    ''' <summary>
    ''' Set to 1 for code search and 2 for name search by subEdit_Selection; pnlCd_Kana_Ctrl resets
    ''' it to 0.
    ''' </summary>
    Private mintSearchMode As Integer               ' 検索モード
    Private mstrSearch1 As String                   ' コード検索の時
    Private mstrSearch2 As String                   ' 名称検索の時
#End Region

#Region "// ＳＱＬ文関連"
    ''' <summary>
    ''' mstrSQL is what fcGet_Exec runs: mstrSQL_Main, then an optional mstrSQL_Where that starts
    ''' with AND, then mstrSQL_Order.
    ''' </summary>
    Private mstrSQL As String                       ' // 実行ＳＱＬ
    Private mstrSQL_Main As String                  ' // メイン部分
    Private mstrSQL_Where As String                 ' // Where部分
    Private mstrSQL_Order As String                 ' // Order部分
#End Region

    ''' <summary>
    ''' False until subDataGrid_Set has built the columns. Shown resets it, so columns are built
    ''' once per form instance, on the first query that binds rows.
    ''' </summary>
    Private blnDataGrid_set As Boolean

#Region "区間設定条件"
    Private mlngCond1_From As Long
    Private mlngCond1_To As Long
    Private mlngCond2_From As Long
    Private mlngCond2_To As Long
    Private mlngCond3_From As Long
    Private mlngCond3_To As Long
#End Region

    ''' <summary>
    ''' Item captions by item number, 2 to 23. A caller may fill them; otherwise subDataGrid_Set or
    ''' fncCSV_Write_Title load them from gobjTANTO when entry 2 is Nothing.
    ''' </summary>
    Public mudtItemNM(23) As String
    ''' <summary>
    ''' Combo bounds saved while a drop-down list is open and restored when it closes; both range
    ''' combos share these two fields.
    ''' </summary>
    Private intSaveLeft As Integer
    Private intSaveSize As Integer
    ''' <summary>True once the settings were read and copied and the connection is set.</summary>
    Private mblnLoaded As Boolean

    ''' <summary>
    ''' Entry point when the screen is started on its own. It runs the default form instance, so
    ''' mintInMaster is 0 and mfrm_load_sub falls back to its defaults.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        ' // 画面起動
        Application.Run(My.Forms.mFrmTANTO_OUT)
    End Sub

    ''' <summary>
    ''' Attached to both range boxes in mfrm_Shown, so a click selects the whole value and typing
    ''' replaces it.
    ''' </summary>
    Private Sub subTextBox_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        DirectCast(sender, TextBox).SelectAll()
    End Sub

    Private Sub mFrmTANTO_OUT_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyClass.FormClosed

        ' A load that stopped early read no settings to write back and opened no connection.
        If Not mblnLoaded Then Exit Sub
        ' Writes the current staff code and level back into the settings object before psb共通終了,
        ' zero-padded: staff 12 becomes "00012" and level 3 becomes "3".
        gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "00000")
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast
        gobjCommDB.psb共通終了()

        ' Only a connection opened by pfcDBOpen in mfrm_Load is closed; one handed in through
        ' mcnnMate belongs to the caller and stays open.
        If blnDBOpen = True Then
            gobjCommDB.mcnnMate.Close()
        End If


    End Sub

    Private Sub mfrm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' The version text is used later for the title in mfrm_load_sub, and the start-up path is
        ' given to gobjCommDB before pfc共通開始 is called.
        gstrVER = "Ver " & Me.ProductVersion
        gstrAPL_PATH = System.Windows.Forms.Application.StartupPath
        gobjCommDB.mstrPATH = gstrAPL_PATH

        ' //------------------
        ' // 環境の設定開始
        ' //------------------
        If gobjCommDB.pfc共通開始(Nothing) = False Then
            ' On failure the form closes and the remaining setup, including mfrm_load_sub, is skipped.
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            Me.Close()
            Exit Sub
        End If

        ' A closed mcnnMate means no caller supplied a connection, so gobjCommDB opens its own and
        ' blnDBOpen records that this form owns it.
        If mcnnMate.State = ConnectionState.Closed Then
            '//--接続
            If gobjCommDB.pfcDBOpen() = False Then
                MsgBox("データベースに接続できませんでした。強制終了いたします。")
                Me.Close()
                Exit Sub
            Else
                blnDBOpen = True
            End If
        Else
            gobjCommDB.mcnnMate = mcnnMate
            blnDBOpen = False
        End If

        ' gobjTANTO runs every query of this screen, so it must share the connection and the
        ' settings object before the staff lookup in mfrm_load_sub and the first query in Shown.
        gobjTANTO.mcnnMate = gobjCommDB.mcnnMate
        gobjTANTO.mobjcommDB = gobjCommDB

        gobjCommDB.pfcGetSysdate()
        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        ' Copies the settings into the globals the rest of the program reads; glngIni担当者,
        ' gintIni担当Level and gstrIniCSV_WRITE_PATHLast are written back in FormClosed.
        gintIni会社 = gobjCommDB.Xml初期設定.Xml会社
        gintIni店舗 = gobjCommDB.Xml初期設定.Xml店舗
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = gobjCommDB.Xml初期設定.Xml端末
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者
        gintInt複数起動 = gobjCommDB.Xml初期設定.Xml複数起動
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル

        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = gobjCommDB.Xml初期設定.XmlCSV_READ_Last

        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last

        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH

        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG

        gintIni端末Level = gobjCommDB.Xml初期設定.Xml端末Level
        gintIni担当Level = gobjCommDB.Xml初期設定.Xml担当Level
        gintIniメンテMode = gobjCommDB.Xml初期設定.XmlメンテMode
        gblnIni実行chk = gobjCommDB.Xml初期設定.Xml実行チェック

        gintIniSuperPassWord = gobjCommDB.Xml初期設定.XmlSuperPassWord
        gintIniPrintNo = gobjCommDB.Xml初期設定.XmlPrintNo
        gintIni検索 = gobjCommDB.Xml初期設定.Xml検索
        gintIniTotalPage = gobjCommDB.Xml初期設定.XmlTotalPage
        mblnLoaded = True

        ' Runs only after the connection and gobjTANTO are ready, because it queries the staff
        ' list for the combos.
        mfrm_load_sub()
    End Sub

    ''' <summary>
    ''' Finishes the load in order: defaults for a standalone start, window and grid style, range
    ''' boxes, the staff list and combos, the title by mode, and finally the empty screen state.
    ''' </summary>
    Private Sub mfrm_load_sub()

        Dim intCnt As Integer

        ' 呼出し元が直接実行したときなどのために初期値を設定する
        ' （条件は何もなしで全項目を表示する。）
        If mintInMaster = 0 Then
            mintInMaster = 7
            mintInMode = 1          'モード
            mintInKaisya = 1        '会社
            ' Index 0 is left alone, so it stays False and subChangeState keeps print, PDF and CSV
            ' on.
            For intCnt = 1 To 50    '有効・無効
                mblnIn有効(intCnt) = True
            Next intCnt
        End If

        With Me
            '//ウィンドウ初期設定.
            .ControlBox = False
            .Text = " "
            .SizeGripStyle = SizeGripStyle.Hide
            .KeyPreview = True
            .StartPosition = FormStartPosition.CenterScreen
            .MaximizeBox = False
            .MinimizeBox = False
            .FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        End With

        With Me.dgvBody
            ' Only the columns that subDataGrid_Set makes are shown; a column that mblnIn有効 leaves
            ' out must not come back from the data source.
            .AutoGenerateColumns = False
            .AllowUserToResizeRows = False
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AlternatingRowsDefaultCellStyle.BackColor = Color.LightCyan
        End With

        ' The default range runs from 0 to the largest 13-digit number, matching the 13-character
        ' limit of both boxes, so the first query covers every code.
        mlngCD_From = 0
        mlngCD_To = 9999999999999

        lblinPnl1_1.Visible = True
        ' A caller that filled mudtItemNM supplies the caption for item 2; otherwise the label
        ' reads コード.
        If mudtItemNM(2) = Nothing Then
            lblinPnl1_1.Text = "コード"
        Else
            lblinPnl1_1.Text = mudtItemNM(2)
        End If

        lblinPnl1_F.Text = ""
        lblinPnl1_T.Text = ""

        lblinPnl1_mark.Visible = True
        txtinPnl1_F.Visible = True
        txtinPnl1_F.Text = mlngCD_From
        txtinPnl1_F.NnsMaxByte = 13
        txtinPnl1_F.MaxLength = 13

        txtinPnl1_T.Visible = True
        txtinPnl1_T.Text = mlngCD_To
        txtinPnl1_T.NnsMaxByte = 13
        txtinPnl1_T.MaxLength = 13

        '担当者の名称を取得します。
        subGetTANTONM()
        'コンボボックスに項目を設定します。
        subSETcob()

        ' Only mode 0, selection, gets the search title; any other mode gets the output title.
        If mintInMode = 0 Then
            lblTITLE.Text = "担当者マスタ検索（　一覧表示　）(" & gstrVER & ")"
        Else
            lblTITLE.Text = "担当者マスタ出力処理(" & gstrVER & ")"
        End If

        '//画面初期化.
        subChangeState(0)


    End Sub

    ''' <summary>
    ''' Runs after the form first appears. It configures the function-key panel, builds the default
    ''' query from the range boxes and runs it, so the list opens already filled.
    ''' </summary>
    Private Sub mfrm_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown

        ' A form that closed in Load may still be shown once; it has no connection to query.
        If Not mblnLoaded Then Exit Sub
        ' // 終了
        With CntFP
            ' mcntFP_Init resets the panel, and then each key gets its enabled flag, labels and
            ' colours; cancel and select start off.
            .mcntFP_Init()
            .mcntFPintF_FUNC(0) = True
            .mcntFPintF_FUNC(F終了) = True
            .mcntFPstrL_NAME(F終了) = "F1"
            .mcntFPstrB_NAME(F終了) = "終了"
            .mcntFPcolBColor(F終了) = Color.LightCoral
            .mcntFPcolFColor(F終了) = Color.Black

            ' // 中止
            .mcntFPintF_FUNC(F中止) = False
            .mcntFPstrL_NAME(F中止) = "F3"
            .mcntFPstrB_NAME(F中止) = "中止"
            .mcntFPcolBColor(F中止) = Color.LightPink
            .mcntFPcolFColor(F中止) = Color.Red

            ' // 印刷
            .mcntFPintF_FUNC(F印刷) = True
            .mcntFPstrL_NAME(F印刷) = "F5"
            .mcntFPstrB_NAME(F印刷) = "表示"
            .mcntFPcolBColor(F印刷) = Color.LightGray
            .mcntFPcolFColor(F印刷) = Color.Black

            ' // 即印刷
            .mcntFPintF_FUNC(F即印刷) = True
            .mcntFPstrL_NAME(F即印刷) = "F6"
            .mcntFPstrB_NAME(F即印刷) = "即印字"
            .mcntFPcolBColor(F即印刷) = Color.LightGray
            .mcntFPcolFColor(F即印刷) = Color.Black

            ' // ＰＤＦ
            .mcntFPintF_FUNC(FＰＤＦ) = True
            .mcntFPstrL_NAME(FＰＤＦ) = "F7"
            .mcntFPstrB_NAME(FＰＤＦ) = "ＰＤＦ"
            .mcntFPcolBColor(FＰＤＦ) = Color.LightGray
            .mcntFPcolFColor(FＰＤＦ) = Color.Black

            ' // ＣＳＶ
            .mcntFPintF_FUNC(FＣＳＶ) = True
            .mcntFPstrL_NAME(FＣＳＶ) = "F8"
            .mcntFPstrB_NAME(FＣＳＶ) = "ＣＳＶ"
            .mcntFPcolBColor(FＣＳＶ) = Color.LightGray
            .mcntFPcolFColor(FＣＳＶ) = Color.Black

            ' // 検索
            .mcntFPintF_FUNC(F検索) = True
            .mcntFPstrL_NAME(F検索) = "F11"
            .mcntFPstrB_NAME(F検索) = "検索"
            .mcntFPcolBColor(F検索) = Color.LightGray
            .mcntFPcolFColor(F検索) = Color.Black

            ' // 選択
            .mcntFPintF_FUNC(F選択) = False
            .mcntFPstrL_NAME(F選択) = "F12"
            .mcntFPstrB_NAME(F選択) = "選択"
            .mcntFPcolBColor(F選択) = Color.WhiteSmoke
            .mcntFPcolFColor(F選択) = Color.DarkGreen

            ' From here Fkey holds the key states; later changes go through Fkey and
            ' subFkey_Function.
            Fkey = .mcntFPintF_FUNC

            .cntsubFP_Disp(1)
        End With

        ' The range boxes still hold 0 and 9999999999999 from load, so this query covers every
        ' code of the company.
        Call subNewSQL_Set(mintInMaster)
        blnDataGrid_set = False

        AddHandler txtinPnl1_T.MouseClick, New System.Windows.Forms.MouseEventHandler(AddressOf subTextBox_MouseClick)
        AddHandler txtinPnl1_F.MouseClick, New System.Windows.Forms.MouseEventHandler(AddressOf subTextBox_MouseClick)

        ' fcGet_Exec returns True only when rows were bound, so row 0 exists for the selection
        ' below; otherwise focus goes to the search box.
        If fcGet_Exec() = True Then
            subChangeState(1)
            dgvBody.Select()
            dgvBody.Rows(0).Cells(0).Selected = True
        Else
            NnsTxtSearch.Focus()
        End If

    End Sub


    ''' <summary>
    ''' Copies Fkey to the panel and redraws it; it is called after every change to Fkey.
    ''' </summary>
    Private Sub subFkey_Function()


        With CntFP
            .mcntFPintF_FUNC = Fkey
            .cntsubFP_Disp(1)
        End With
    End Sub


    ''' <summary>
    ''' KeyPreview is True, so the form sees keys before the focused control. Keys.F1 to Keys.F24
    ''' become function number 1 to 24, e.g. F5 becomes 5, F印刷.
    ''' </summary>
    Private Sub mfrm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        '//ファンクションキー処理
        '//F1 = 112
        '//F2 = 113
        '//F3 = 114
        '//F4 = 115
        '//F5 = 116
        '//F6 = 117
        '//F7 = 118
        '//F8 = 119
        '//F9 = 120
        '//F10 = 121
        '//F11 = 122
        '//F12 = 123

        If e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F24 Then
            ' Example: F5 has key code 116, and 116 - 112 + 1 = 5, which is F印刷. The number is
            ' handed to CntFP.cntFkey_Down_Chk, and this form acts on it in CntFP_cntFkey_Down.
            CntFP.cntFkey_Down_Chk(e.KeyCode - Keys.F1 + 1)
        End If
    End Sub

    ''' <summary>
    ''' Clears the progress bar and the message, sets the shared globals gcntFP and gudtItemNM to
    ''' this form's panel and captions, then runs the action for the key number.
    ''' </summary>
    Private Sub CntFP_cntFkey_Down(e As Integer) Handles CntFP.cntFkey_Down

        gcntFP = CntFP
        CntFP.mcntFPintPbar(1) = 0
        CntFP.cntsubFP_Disp(6)
        CntFP.mcntFPstrMsg = " "
        CntFP.cntsubFP_Disp(5)

        gudtItemNM = mudtItemNM '複数の画面から使用されるもの

        'F1終了などを押下時に中止メッセージを再度表示しないようにする
        If e = F終了 Then
            ' False tells the caller that no row was chosen.
            mblnOutFlag = False
            Me.Close()

        ElseIf e = F中止 Then
            Call subProc_Cancel()

        ElseIf e = F印刷 Then

            ' gintPrintType tells mFrmRptPrint which output to make: 1 for F5, 2 for F6, and 3 for
            ' F7 once a PDF file was chosen.
            gintPrintType = 1
            My.Forms.mFrmRptPrint.ShowDialog()
            ' Setting a My.Forms default instance to Nothing disposes it, so the next print key
            ' opens a new report form.
            My.Forms.mFrmRptPrint = Nothing

        ElseIf e = F即印刷 Then

            gintPrintType = 2
            My.Forms.mFrmRptPrint.ShowDialog()
            My.Forms.mFrmRptPrint = Nothing

        ElseIf e = FＰＤＦ Then

            CntFP.mcntFPstrMsg = "ＰＤＦ書出し中です。"
            ' The report form opens only when the file step returned 0; every other status has
            ' already shown its message.
            If fncPDFFile_Out() = 0 Then
                gintPrintType = 3
                My.Forms.mFrmRptPrint.ShowDialog()
                My.Forms.mFrmRptPrint = Nothing
            End If

        ElseIf e = FＣＳＶ Then

            Call subＣＳＶ書出処理()

        ElseIf e = F検索 Then

            Call subSearch_Syori()

        ElseIf e = F選択 Then

            Call subOutData_Set()

            mblnOutFlag = True

        End If

        e = 0
    End Sub


    '//*****************************************************************************
    '//機能       ＰＤＦファイル書き出し処理
    '//
    '//戻り値     書出し状態
    '//
    '//機能説明
    '//
    '//
    '//備考
    '//*****************************************************************************
    Private Function fncPDFFile_Out() As Integer

        ' Fills gobjCommDB's write fields with the PDF title, name, filter and extension check,
        ' and lets pfcCSV_Write_Main choose the file. It returns the status: 0 done, 1 cancelled,
        ' 2 wrong extension, any other value an error. The starting folder is always the PDF path.
        Dim intCSV_Write_Status As Integer

        gobjCommDB.mstrCSV_Write_Title = "担当者マスターＰＤＦ書出し"
        gobjCommDB.mstrCSV_Write_Path = gstrIniPDF_PATH
        gobjCommDB.mstrCSV_Write_Name = "担当者MF(TANTO).PDF"
        gobjCommDB.mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"
        Call gobjCommDB.pfcCSV_Write_Main()
        intCSV_Write_Status = gobjCommDB.mintCSV_Write_Status

        If intCSV_Write_Status = 0 Then

            CntFP.mcntFPstrMsg = "ＰＤＦ書出し終了しました"
            CntFP.cntsubFP_Disp(5)
        ElseIf intCSV_Write_Status = 1 Then

            MsgBox("ＰＤＦ書込み　キャンセル　されました。 ", MsgBoxStyle.OkOnly, "キャンセル")
        ElseIf intCSV_Write_Status = 2 Then

            MsgBox("ＰＤＦ書込み　ＰＤＦではありません。 ", MsgBoxStyle.OkOnly, "キャンセル")
        Else

            MsgBox("ＰＤＦ書込み　エラーが検出されました。 ", MsgBoxStyle.OkOnly, "キャンセル")
        End If

        Return intCSV_Write_Status

    End Function

    '//*******************************************************************************
    '//機能       検索用ＳＱＬ文を再構築する
    '//
    '//パラメタ   1) --> intMaster - (I ):呼出し元のマスタNO
    '//
    '//機能説明   担当者マスタより検索する
    '//
    '//備考
    '//*******************************************************************************
    Private Sub subNewSQL_Set(ByVal intMaster As Integer)

        ' // 変数初期化
        mstrSQL = ""
        ' Rebuilds mstrSQL_Main and mstrSQL from the range boxes. mstrSQL_Where is cleared, so a
        ' search filter can only come from subSearch_Syori after this call.
        mstrSQL_Main = ""
        mstrSQL_Where = ""
        ' Array assignment: mbln有効 now refers to the caller's mblnIn有効 array.
        mbln有効 = mblnIn有効

        ' Empty boxes fall back to the full range, so a cleared box never narrows the query.
        If txtinPnl1_F.Text = Nothing Then
            txtinPnl1_F.Text = "0"
        End If

        If txtinPnl1_T.Text = Nothing Then
            txtinPnl1_T.Text = "9999999999999"
        End If

        ' Option Strict Off lets the box text convert straight to Long.
        mlngCD_From = txtinPnl1_F.Text
        mlngCD_To = txtinPnl1_T.Text

        ' NVL turns NULL into 0 for numbers and a single space for text, so the grid and the CSV
        ' never see DBNull.
        mstrSQL_Main &= " SELECT "
        mstrSQL_Main &= "  NVL(CD , 0) AS  CD "
        mstrSQL_Main &= " ,NVL(NM,   ' ')    AS  NM "
        mstrSQL_Main &= " ,NVL(KANA, ' ')    AS  KANA "
        mstrSQL_Main &= " ,NVL(TENPO, 0 )    AS  TENPO "
        mstrSQL_Main &= " ,NVL(ANSYO, 0 )    AS  ANSYO "
        mstrSQL_Main &= " ,NVL(OPNFLG, 0 )   AS  OPNFLG "
        mstrSQL_Main &= " ,NVL(URIFLG, 0 )   AS  URIFLG "
        mstrSQL_Main &= " ,NVL(HENFLG, 0 )   AS  HENFLG"
        mstrSQL_Main &= " ,NVL(VIDFLG, 0 )  AS  VIDFLG "
        mstrSQL_Main &= " ,NVL(TENFLG, 0 )  AS  TENFLG "
        mstrSQL_Main &= " ,NVL(CLSFLG, 0 )  AS  CLSFLG "
        mstrSQL_Main &= " ,NVL(JNLFLG, 0 )  AS  JNLFLG "
        mstrSQL_Main &= " ,NVL(MONFLG, 0 )  AS  MONFLG "
        mstrSQL_Main &= " ,NVL(XPRFLG, 0 )  AS  XPRFLG "
        mstrSQL_Main &= " ,NVL(NIPFLG, 0 )  AS  NIPFLG "
        mstrSQL_Main &= " ,NVL(PRMFLG, 0 )  AS  PRMFLG "
        mstrSQL_Main &= " ,NVL(KAKFLG, 0 )  AS  KAKFLG "
        mstrSQL_Main &= " ,NVL(SYOFLG, 0 )  AS  SYOFLG "
        mstrSQL_Main &= " ,NVL(KANFLG, 0 )  AS  KANFLG "
        mstrSQL_Main &= " ,NVL(LEVELNO, 0 ) AS LEVELNO "
        mstrSQL_Main &= " ,NVL(TAISYOKU , 0 ) AS TAISYOKU "
        mstrSQL_Main &= " ,NVL(SALARY   , 0 ) AS SALARY "

        mstrSQL_Main &= " FROM TANTO"
        ' Example: company 1 and range 10 to 20 give WHERE KAISYA = 1 AND (( CD BETWEEN 10 AND 20
        ' ) OR ( CD IS NULL)), so rows without a code are kept whatever the range.
        mstrSQL_Main &= " WHERE KAISYA = " & mintInKaisya

        mstrSQL_Main &= "   AND (( CD BETWEEN " & mlngCD_From & " AND " & mlngCD_To

        mstrSQL_Main &= "  ) OR  ( CD IS NULL)) "

        ' ORDER BY 1 sorts by the first select column, CD.
        mstrSQL_Order = " ORDER BY 1 "
        mstrSQL = mstrSQL_Main & mstrSQL_Order


    End Sub


    '//*****************************************************************************
    '//機能       検索モード関連処理
    '//
    '//パラメタ   なし
    '//
    '//戻り値     なし
    '//
    '//機能説明
    '//
    '//
    '//備考
    '//*****************************************************************************
    Private Sub cmdSearch_Click(sender As System.Object, e As System.EventArgs)
        subSearch_Syori()
    End Sub

    ''' <summary>
    ''' Search entry. It rebuilds the base query from the range, adds a LIKE filter when the search
    ''' box has text, runs the query, and on success shows the grid with row 0 selected.
    ''' </summary>
    Private Sub subSearch_Syori()
        mbln有効 = mblnIn有効
        mstrSQL = ""
        mstrSQL_Where = ""

        Call subNewSQL_Set(mintInMaster)      ' // ここは引数がいると思うが・・・
        If Me.NnsTxtSearch.Text.Length = 0 Then
            ' With no search text, only the company and the range decide the rows.
            mstrSQL = mstrSQL_Main & mstrSQL_Order
        Else
            subEdit_Selection()
            ' mstrSQL_Where starts with AND, so it extends the WHERE already in mstrSQL_Main.
            mstrSQL = mstrSQL_Main & " " & mstrSQL_Where & mstrSQL_Order
        End If

        If fcGet_Exec() = True Then
            subChangeState(1)
            dgvBody.Select()
            dgvBody.Rows(0).Cells(0).Selected = True
        End If
    End Sub

    Private Sub cmdExit_Click(sender As System.Object, e As System.EventArgs)
        mblnOutFlag = False
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs)
        Call subProc_Cancel()
    End Sub

    Private Sub NnsTxtSearch_Validated(sender As Object, e As System.EventArgs) Handles NnsTxtSearch.Validated

        ' Only number mode is checked. A value of 0 or less clears the box, so "0" never becomes a
        ' code search; CInt is enough because pnlCd_Kana_Ctrl limits the box to 5 characters.
        If Trim(NnsTxtSearch.Text).Length > 0 Then
            If NnsTxtSearch.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMBER_ONLY Then
                If CInt(RTrim(NnsTxtSearch.Text)) <= 0 Then
                    NnsTxtSearch.Text = ""
                End If
            End If
        End If
    End Sub

    '//*******************************************************************************
    '//機能       コード検索／名称検索
    '//
    '//機能説明 　Labelパネル
    '//
    '//
    '//
    '//
    '//備考
    '//*******************************************************************************
    Private Sub rdbCd_CheckedChanged(sender As Object, e As System.EventArgs) Handles rdbCd.CheckedChanged
        ' Both radio buttons run the same setup, which reads which one is now checked.
        Call pnlCd_Kana_Ctrl()
        NnsTxtSearch.Focus()
    End Sub

    Private Sub rdbNm_CheckedChanged(sender As Object, e As System.EventArgs) Handles rdbNm.CheckedChanged
        Call pnlCd_Kana_Ctrl()
        NnsTxtSearch.Focus()
    End Sub

    '//*****************************************************************************
    '//機能       検索パネルのtextbox　要素変更
    '//
    '//パラメタ   なし
    '//
    '//戻り値     なし
    '//
    '//機能説明
    '//
    '//
    '//備考
    '//*****************************************************************************
    Private Sub pnlCd_Kana_Ctrl()

        ' Code search means digits only, IME off, at most 5 characters, and partial match by
        ' default. Name search means any text, hiragana IME, at most 20 characters and bytes, and
        ' front match by default. The box is cleared either way, so old text never carries into
        ' the new mode.
        If rdbCd.Checked = True Then
            rdbFront.Checked = False
            rdbPart.Visible = True
            rdbPart.Checked = True
            NnsTxtSearch.Text = ""
            NnsTxtSearch.ImeMode = System.Windows.Forms.ImeMode.Disable
            NnsTxtSearch.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMBER_ONLY
            NnsTxtSearch.MaxLength = 5
            mintSearchMode = 0
        Else
            rdbFront.Checked = True
            rdbPart.Checked = False
            rdbPart.Visible = True
            NnsTxtSearch.Text = ""
            NnsTxtSearch.ImeMode = System.Windows.Forms.ImeMode.Hiragana
            NnsTxtSearch.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.ALL_CHAR
            NnsTxtSearch.NnsFormat = ""
            NnsTxtSearch.MaxLength = 20
            NnsTxtSearch.NnsMaxByte = 20
            mintSearchMode = 0
        End If

    End Sub


    '//*******************************************************************************
    '//機能       画面制御
    '//
    '//パラメタ
    '//
    '//機能説明     背景色、状態の設定
    '//
    '//備考
    '//*******************************************************************************
    Private Sub subChangeState(mode As Integer)
        ' State 0 is the empty screen before a query or after a cancel; any other value shows the
        ' grid after a query. In both states the output keys follow mbln有効(0), and the result is
        ' pushed to the panel.
        If mode = 0 Then
            dgvBody.Visible = False

            Fkey(F中止) = False
            Fkey(F選択) = False

            ' rdbCd is set first and rdbFront second. When the CheckedChanged handler fires it
            ' chooses partial match for code search, and the next line then sets front match after
            ' it.
            rdbCd.Checked = True
            rdbFront.Checked = True
            NnsTxtSearch.Text = ""
            NnsTxtSearch.Focus()
        Else
            dgvBody.Visible = True
            Fkey(F中止) = True
            ' Select is offered only in selection mode 0; other modes list and export only.
            If mintInMode = 0 Then Fkey(F選択) = True
        End If

        ' Example: with the standalone defaults, entry 0 stays False, so print, PDF and CSV are
        ' on.
        If mbln有効(0) = False Then
            Fkey(F印刷) = True
            Fkey(F即印刷) = True
            Fkey(FＰＤＦ) = True
            Fkey(FＣＳＶ) = True
        Else
            Fkey(F印刷) = False
            Fkey(F即印刷) = False
            Fkey(FＰＤＦ) = False
            Fkey(FＣＳＶ) = False
        End If


        Call subFkey_Function()

    End Sub


    ''' <summary>
    ''' Returns to the empty screen. It hides the grid, clears the search text and range names,
    ''' resets the range boxes, the select key, the progress bar and the message. It is also used
    ''' when the user declines a list of 1000 rows or more.
    ''' </summary>
    Private Sub subProc_Cancel()
        dgvBody.Visible = False
        NnsTxtSearch.Text = ""
        Fkey(F選択) = False
        lblinPnl1_F.Text = ""
        lblinPnl1_T.Text = ""
        txtinPnl1_F.Text = "0"
        txtinPnl1_T.Text = "99999"
        NnsTxtSearch.Focus()
        Call subFkey_Function()
        CntFP.mcntFPintPbar(0) = 0
        CntFP.cntsubFP_Disp(6)
        CntFP.mcntFPstrMsg = ""
        CntFP.cntsubFP_Disp(5)

    End Sub

    '//********************************************************************************
    '//機能       検索ラジオボタンに応じて"%"をつけて検索文字列を編集する.
    '//
    '//パラメタ
    '//
    '//戻り値
    '//
    '//機能説明
    '//
    '//
    '//備考
    '//********************************************************************************
    Private Sub subEdit_Selection()
        ' Builds mstrSQL_Where from the search box for subSearch_Syori. Single quotes are doubled,
        ' so O'Neil becomes O''Neil inside the SQL literal.
        mintSearchMode = 0
        mstrSearch1 = ""
        mstrSearch2 = ""

        If rdbCd.Checked Then
            mintSearchMode = 1
            mstrSearch1 = Trim(NnsTxtSearch.Text).Replace("'", "''")
        Else
            mintSearchMode = 2
            mstrSearch2 = Trim(NnsTxtSearch.Text).Replace("'", "''")
        End If

        ' Front match adds % at the end; otherwise % goes on both sides. Only the string for the
        ' active mode is used below.
        If rdbFront.Checked Then
            mstrSearch1 &= "%"
            mstrSearch2 &= "%"
        Else
            mstrSearch1 = "%" & mstrSearch1 & "%"
            mstrSearch2 = "%" & mstrSearch2 & "%"
        End If

        If mintSearchMode = 1 Then
            ' Codes are compared as text padded to four digits. Example: input 12 with front match
            ' gives LIKE '12%', which matches 1234 ("1234") but not 120 ("0120"). With partial
            ' match, '%12%' matches both, and also 12 ("0012").
            mstrSQL_Where = " AND TO_CHAR(CD,'FM0000') LIKE '" & mstrSearch1 & "'   "
        Else
            ' Name search compares NM directly; front match on 山 gives NM LIKE '山%'.
            mstrSQL_Where = " AND NM  LIKE  '" & mstrSearch2 & "' "
        End If
    End Sub

    '//********************************************************************************
    '//機能       SQL文を実行し、実行結果に該当レコードが一件でも
    '//           ある場合はデータグリッドに表示する.
    '//           該当レコードが一件もない場合はメッセージを表示する.
    '//パラメタ
    '//機能説明
    '//
    '//
    '//
    '//
    '//備考
    '//********************************************************************************
    Private Function fcGet_Exec() As Boolean
        ' Runs mstrSQL through gobjTANTO, keeps the result in the global gDBTable that the CSV
        ' export reads, and binds it to the grid. It returns True only when rows were bound; a
        ' failed query returns False without a message here.
        Dim blnReturn As Boolean = False
        Me.Refresh()

        If (gobjTANTO.fncSQL_DataTable_EXEC(mstrSQL) = True) Then
            gDBTable = gobjTANTO.mDBTable
            ' The grid stays hidden here; the caller shows it through subChangeState(1) after a
            ' True result.
            dgvBody.Visible = False
            If mintInMode = 0 Then
                Fkey(F選択) = True
            End If

            ' An empty result turns select off again and leaves gDBTable empty, so a CSV export at
            ' this point writes only the heading and titles.
            If gDBTable.Rows.Count = 0 Then
                Fkey(F選択) = False
                MsgBox("対象データは見つかりませんでした")
                NnsTxtSearch.Focus()
                Return False
            ElseIf gDBTable.Rows.Count >= 1000 Then

                Dim returnResult As MsgBoxResult = MsgBox("対象データが多すぎます。" & vbCrLf & vbCrLf & "抽出データ数は  : " & Format(gDBTable.Rows.Count, "0000000") & vbCrLf & "１０００行を超えました。 絞込みを適切に行ってください。" & vbCrLf & vbCrLf & "このまま表示しますか？？  ", MsgBoxStyle.YesNo, "！！警告！！")
                If returnResult <> vbYes Then
                    Call subProc_Cancel()
                    Return False
                End If

            End If

            ' The columns are built before DataSource is set, so with AutoGenerateColumns off the
            ' data binds through each column's DataPropertyName.
            If blnDataGrid_set = False Then Call subDataGrid_Set()

            ' More than 10 rows gives a grid 780 pixels wide instead of 760.
            If gDBTable.Rows.Count <= 10 Then
                dgvBody.Width = 760
            Else
                dgvBody.Width = 780
            End If

            dgvBody.DataSource = gDBTable
            dgvBody.Focus()
            blnReturn = True

        End If

        Return blnReturn

    End Function

    '//********************************************************************************
    '機能       DataGrid にデータを表示する時、項目名の設定と項目幅の調整をする.
    '//
    '//パラメタ
    '//
    '//戻り値
    '//
    '//機能説明
    '//
    '//
    '//備考
    '//********************************************************************************
    Private Sub subDataGrid_Set()

        ' Builds the grid columns from mbln有効. Items 2 to 5, then 21 to 23, are created only when
        ' enabled. Items 6 to 20 are always created and then hidden when disabled. Column
        ' positions therefore depend on the flags: CD and NM are columns 0 and 1 only when items 2
        ' and 3 are both on, which subOutData_Set relies on.
        Dim i As Integer

        ' Captions come from gobjTANTO.sub_IDNM when no caller supplied item 2.
        If mudtItemNM(2) = Nothing Then
            gobjTANTO.sub_IDNM()
            mudtItemNM = gobjTANTO.mudtItemNM
        End If

        ' Removing from the end means no removal shifts an index still waiting to be removed.
        For i = dgvBody.Columns.Count - 1 To 0 Step -1
            dgvBody.Columns.RemoveAt(i)         ' // データグリッドの情報をクリア
        Next

        Dim intCount As Integer = 0

        Dim mdgcColumn As System.Windows.Forms.DataGridViewTextBoxColumn = Nothing

        '2/コード 3/名称 4/カナ 5/店舗
        For i = 2 To 5
            If mbln有効(i) = True Then
                Select Case i
                    Case 2
                        mdgcColumn = New DataGridViewTextBoxColumn
                        With mdgcColumn
                            .Name = "CD"
                            .DataPropertyName = "CD"
                            ' Code and store columns sort on a header click; name and kana do not.
                            .SortMode = DataGridViewColumnSortMode.Automatic
                            .Width = 100
                            .HeaderText = mudtItemNM(2)
                            .HeaderText &= "*"
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        End With
                    Case 3
                        mdgcColumn = New DataGridViewTextBoxColumn
                        With mdgcColumn
                            .Name = "NM"
                            .DataPropertyName = "NM"
                            .SortMode = DataGridViewColumnSortMode.NotSortable
                            .Width = 220
                            .HeaderText = mudtItemNM(3)
                            .HeaderText &= "*"
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        End With
                    Case 4
                        mdgcColumn = New DataGridViewTextBoxColumn
                        With mdgcColumn
                            .Name = "KANA"
                            .DataPropertyName = "KANA"
                            .SortMode = DataGridViewColumnSortMode.NotSortable
                            .Width = 220
                            .HeaderText = mudtItemNM(4)
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        End With
                    Case 5
                        mdgcColumn = New DataGridViewTextBoxColumn
                        With mdgcColumn
                            .Name = "TENPO "
                            .DataPropertyName = "TENPO"
                            .SortMode = DataGridViewColumnSortMode.Automatic
                            .Width = 100
                            .HeaderText = mudtItemNM(5)
                            .HeaderText &= "*"
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        End With
                End Select

                ' intCount is the next free position, so enabled columns stay packed to the left
                ' in item order.
                dgvBody.Columns.Insert(intCount, mdgcColumn)
                mdgcColumn = Nothing
                intCount += 1
            End If
        Next i

        ' Level, retirement and salary come right after the first four columns and ahead of the
        ' flag columns, which differs from the select order.
        If mbln有効(21) = True Then
            mdgcColumn = New DataGridViewTextBoxColumn
            With mdgcColumn
                .Name = "LEVELNO  "
                .DataPropertyName = "LEVELNO"
                .SortMode = DataGridViewColumnSortMode.Automatic
                .Width = 60
                .DefaultCellStyle.Format = "0"
                .HeaderText = Trim(mudtItemNM(21))
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            dgvBody.Columns.Insert(intCount, mdgcColumn)
            mdgcColumn = Nothing
            intCount += 1
        End If

        If mbln有効(22) = True Then
            mdgcColumn = New DataGridViewTextBoxColumn
            With mdgcColumn
                .Name = "TAISYOKU  "
                .DataPropertyName = "TAISYOKU"
                .SortMode = DataGridViewColumnSortMode.Automatic
                .Width = 80
                ' The 0000/00/00 format splits a number into groups, e.g. 12345678 shows as
                ' 1234/56/78; it applies only when the bound value is numeric.
                .DefaultCellStyle.Format = "0000/00/00"
                .HeaderText = Trim(mudtItemNM(22))
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            dgvBody.Columns.Insert(intCount, mdgcColumn)
            mdgcColumn = Nothing
            intCount += 1
        End If

        If mbln有効(23) = True Then
            mdgcColumn = New DataGridViewTextBoxColumn
            With mdgcColumn
                .Name = "SALARY  "
                .DataPropertyName = "SALARY"
                .SortMode = DataGridViewColumnSortMode.Automatic
                .Width = 80
                .DefaultCellStyle.Format = "0"
                .HeaderText = Trim(mudtItemNM(23))
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            dgvBody.Columns.Insert(intCount, mdgcColumn)
            mdgcColumn = Nothing
            intCount += 1
        End If

        ' Items 6 to 20 are always added, so every lookup by name in the next loop finds its
        ' column.
        For i = 6 To 20
            Select Case i
                Case 6
                    mdgcColumn = New DataGridViewTextBoxColumn
                    With mdgcColumn
                        .Name = "ANSYO"
                        .DataPropertyName = "ANSYO"
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 60
                        .DefaultCellStyle.Format = "00000"
                        .HeaderText = mudtItemNM(6)
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    End With

                Case 7
                    mdgcColumn = New DataGridViewTextBoxColumn
                    With mdgcColumn
                        .Name = "OPNFLG"
                        .DataPropertyName = "OPNFLG"
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 60
                        .DefaultCellStyle.Format = "0"
                        .HeaderText = mudtItemNM(7)
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    End With

                Case 8
                    mdgcColumn = New DataGridViewTextBoxColumn
                    With mdgcColumn
                        .Name = "URIFLG"
                        .DataPropertyName = "URIFLG"
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 60
                        .DefaultCellStyle.Format = "0"
                        .HeaderText = mudtItemNM(8)
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    End With
                Case 9
                    mdgcColumn = New DataGridViewTextBoxColumn
                    With mdgcColumn
                        .Name = "HENFLG"
                        .DataPropertyName = "HENFLG"
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 60
                        .DefaultCellStyle.Format = "0"
                        .HeaderText = mudtItemNM(9)
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    End With
                Case 10
                    mdgcColumn = New DataGridViewTextBoxColumn
                    With mdgcColumn
                        .Name = "VIDFLG"
                        .DataPropertyName = "VIDFLG"
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 60
                        .DefaultCellStyle.Format = "0"
                        .HeaderText = mudtItemNM(10)
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    End With
                Case 11
                    mdgcColumn = New DataGridViewTextBoxColumn
                    With mdgcColumn
                        .Name = "TENFLG"
                        .DataPropertyName = "TENFLG"
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 60
                        .DefaultCellStyle.Format = "0"
                        .HeaderText = mudtItemNM(11)
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    End With
                Case 12
                    mdgcColumn = New DataGridViewTextBoxColumn
                    With mdgcColumn
                        .Name = "CLSFLG"
                        .DataPropertyName = "CLSFLG"
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 60
                        .DefaultCellStyle.Format = "0"
                        .HeaderText = mudtItemNM(12)
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    End With

                Case 13
                    mdgcColumn = New DataGridViewTextBoxColumn
                    With mdgcColumn
                        .Name = "JNLFLG"
                        .DataPropertyName = "JNLFLG"
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 75
                        .DefaultCellStyle.Format = "0"
                        .HeaderText = mudtItemNM(13)
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    End With
                Case 14
                    mdgcColumn = New DataGridViewTextBoxColumn
                    With mdgcColumn
                        .Name = "MONFLG"
                        .DataPropertyName = "MONFLG"
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 60
                        .DefaultCellStyle.Format = "0"
                        .HeaderText = mudtItemNM(14)
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    End With
                Case 15
                    mdgcColumn = New DataGridViewTextBoxColumn
                    With mdgcColumn
                        .Name = "XPRFLG"
                        .DataPropertyName = "XPRFLG"
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 60
                        .DefaultCellStyle.Format = "0"
                        .HeaderText = mudtItemNM(15)
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    End With
                Case 16
                    mdgcColumn = New DataGridViewTextBoxColumn
                    With mdgcColumn
                        .Name = "NIPFLG"
                        .DataPropertyName = "NIPFLG"
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 60
                        .DefaultCellStyle.Format = "0"
                        .HeaderText = mudtItemNM(16)
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    End With
                Case 17
                    mdgcColumn = New DataGridViewTextBoxColumn
                    With mdgcColumn
                        .Name = "PRMFLG"
                        .DataPropertyName = "PRMFLG"
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 75
                        .DefaultCellStyle.Format = "0"
                        .HeaderText = mudtItemNM(17)
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    End With
                Case 18
                    mdgcColumn = New DataGridViewTextBoxColumn
                    With mdgcColumn
                        .Name = "KAKFLG"
                        .DataPropertyName = "KAKFLG"
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 60
                        .DefaultCellStyle.Format = "0"
                        .HeaderText = mudtItemNM(18)
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    End With
                Case 19
                    mdgcColumn = New DataGridViewTextBoxColumn
                    With mdgcColumn
                        .Name = "SYOFLG"
                        .DataPropertyName = "SYOFLG"
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 60
                        .DefaultCellStyle.Format = "0"
                        .HeaderText = mudtItemNM(19)
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    End With
                Case 20
                    mdgcColumn = New DataGridViewTextBoxColumn
                    With mdgcColumn
                        .Name = "KANFLG"
                        .DataPropertyName = "KANFLG"
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 60
                        .DefaultCellStyle.Format = "0"
                        .HeaderText = mudtItemNM(20)
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    End With

            End Select

            dgvBody.Columns.Insert(intCount, mdgcColumn)
            mdgcColumn = Nothing
            intCount += 1
        Next i

        ' A disabled flag column stays in the grid but is hidden.
        For i = 6 To 20

            If mbln有効(i) = False Then
                Select Case i
                    Case 6
                        dgvBody.Columns("ANSYO").Visible = False
                    Case 7
                        dgvBody.Columns("OPNFLG").Visible = False
                    Case 8
                        dgvBody.Columns("URIFLG").Visible = False
                    Case 9
                        dgvBody.Columns("HENFLG").Visible = False
                    Case 10
                        dgvBody.Columns("VIDFLG").Visible = False
                    Case 11
                        dgvBody.Columns("TENFLG").Visible = False
                    Case 12
                        dgvBody.Columns("CLSFLG").Visible = False
                    Case 13
                        dgvBody.Columns("JNLFLG").Visible = False
                    Case 14
                        dgvBody.Columns("MONFLG").Visible = False
                    Case 15
                        dgvBody.Columns("XPRFLG").Visible = False
                    Case 16
                        dgvBody.Columns("NIPFLG").Visible = False
                    Case 17
                        dgvBody.Columns("PRMFLG").Visible = False
                    Case 18
                        dgvBody.Columns("KAKFLG").Visible = False
                    Case 19
                        dgvBody.Columns("SYOFLG").Visible = False
                    Case 20
                        dgvBody.Columns("KANFLG").Visible = False

                End Select
            End If
        Next i

        ' Marks the columns as built, so fcGet_Exec does not rebuild them on later queries.
        blnDataGrid_set = True

    End Sub

    '//*******************************************************************************
    '//機能       DataGrid Mouse Double Click
    '//
    '//パラメタ   1) ---> sender
    '//           2) ---> e (-):
    '//
    '//戻り値     なし
    '//
    '//機能説明
    '//
    '//
    '//備考
    '//*******************************************************************************
    Private Sub dgvbody_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvBody.CellDoubleClick
        ' A double-click, Enter in the grid, a content click in the first column and F12 all end
        ' in subOutData_Set.
        Call subOutData_Set()
    End Sub

    Private Sub dgvbody_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgvBody.KeyDown

        If e.KeyCode = Keys.Enter Then
            Call subOutData_Set()
        End If

    End Sub

    ''' <summary>
    ''' 選択ボタンを押された時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdSelect_Click(sender As System.Object, e As System.EventArgs)

        Call subOutData_Set()

    End Sub

    Private Sub dgvBody_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvBody.CellContentClick
        ' Only content clicks in the first column select a row here.
        If e.ColumnIndex = 0 Then
            Call subOutData_Set()
        End If
    End Sub

    '//*******************************************************************************
    '//機能       選択された担当者コードを返す
    '//
    '//パラメタ
    '//
    '//戻り値
    '//
    '//機能説明     選択されたレコードのコード・名称を返します.
    '//
    '//
    '//備考
    '//*******************************************************************************
    Private Sub subOutData_Set()

        ' Copies the code and name of the current row into the public output fields and sets
        ' mblnOutFlag. In mode 0 the form then closes, so the caller can read them; in other modes
        ' they are only stored and the form stays open.
        mblnOutFlag = True
        ' Cell 0 is CD and cell 1 is NM only while grid items 2 and 3 are enabled; see
        ' subDataGrid_Set.
        mlngOutCD = dgvBody.CurrentRow.Cells(0).Value
        mstrOutNM = dgvBody.CurrentRow.Cells(1).Value.ToString

        If mintInMode = 0 Then Me.Close()

    End Sub

    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

    End Sub


#Region "ＣＳＶファイル書出し処理"

    '//*******************************************************************************
    '//機能       ＣＳＶファイルを書き出します。
    '//
    '//パラメタ   なし
    '//
    '//戻り値     なし
    '//
    '//機能説明   ＣＳＶ書出し場所の指定と、指定されたファイルのオープン
    '//           ヘッダー出力・項目タイトル出力後、項目出力を行います。
    '//
    '//備考
    '//*******************************************************************************
    Private Sub subＣＳＶ書出処理()

        ' Lets the user choose the CSV file, then writes the heading, the title line and one line
        ' per row of gDBTable, which holds the last query result. On success it logs the export
        ' and keeps the folder; a failed write stops after its own message.
        Dim intCSV_Write_Status As Integer
        Dim strLOG As String

        '//ファイルオープン
        gobjCommDB.mstrCSV_Write_Title = "担当者マスターＣＳＶ書出し"
        ' With gintIniCSV_WRITE_Last set to 1, the file choice starts in the folder of the last
        ' successful export; otherwise it starts in the configured CSV folder.
        If gintIniCSV_WRITE_Last = 1 Then
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATHLast
        Else
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATH
        End If
        gobjCommDB.mstrCSV_Write_Name = "担当者MF(TANTO).csv"
        gobjCommDB.mstrCSV_Write_Filter = "CSVファイル(*.csv)|*.CSV"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".CSV"
        Call gobjCommDB.pfcCSV_Write_Main()
        intCSV_Write_Status = gobjCommDB.mintCSV_Write_Status

        ' Status 0 means a file was chosen; 1, 2 and other values only show their message.
        If intCSV_Write_Status = 0 Then
            CntFP.mcntFPstrMsg = "ＣＳＶ書出し中です。"
            CntFP.cntsubFP_Disp(5)

            If fncCSV_Write_Head() = True Then

                If fncCSV_Write_Item() = True Then
                    ' The log line names this screen and the current staff code.
                    strLOG = mstrPGMID & ",担当者マスターcsv出力 ,担当者 : " & glngIni担当者
                    Call gobjCommDB.psbログ出力(strLOG)

                    CntFP.mcntFPstrMsg = "ＣＳＶ書出し終了しました。"
                    CntFP.cntsubFP_Disp(5)

                    ' Kept for the next export and written back to the settings in FormClosed.
                    gstrIniCSV_WRITE_PATHLast = gobjCommDB.mstrCSV_Write_Path

                    Exit Sub

                End If

            End If


            Exit Sub

        ElseIf intCSV_Write_Status = 1 Then

            MsgBox("ＣＳＶ書込み　キャンセル　されました。 ", MsgBoxStyle.OkOnly, "キャンセル")

        ElseIf intCSV_Write_Status = 2 Then

            MsgBox("ＣＳＶ書込み　ＣＳＶではありません。 ", MsgBoxStyle.OkOnly, "キャンセル")

        Else

            MsgBox("ＣＳＶ書込み　エラーが検出されました。 ", MsgBoxStyle.OkOnly, "キャンセル")

        End If

    End Sub

    '//*******************************************************************************
    '//機能       ＣＳＶファイルにヘッダーを出力します。
    '//
    '//戻り値     正常終了ならばTrue、エラーが発生した場合はFalseを返します。
    '//
    '//機能説明   ヘッダーを出力します。
    '//
    '//
    '//備考
    '//*******************************************************************************
    Private Function fncCSV_Write_Head() As Boolean

        ' Writes the table heading and then the item titles, returning True only when both writes
        ' succeed. The heading call passes False as the second argument, and every later write
        ' passes True.
        Dim strWrite As String


        '// ヘッダー出力
        strWrite = "担当者マスター(TANTO)" & vbCrLf
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, False, strWrite) = True Then

            '// 項目タイトル出力
            If fncCSV_Write_Title() = True Then
                Return True
            Else
                Return False
            End If

        Else
            MsgBox("ＣＳＶ書込みでエラーが発生しました")
            Return False
        End If


    End Function

    '//*****************************************************************************
    '//機能       マスタのタイトル行データを出力
    '//
    '//戻り値     正常終了ならばTrueを、エラーが発生したらばFalseを返す
    '//
    '//機能説明   項目タイトルの連結文字列を作る。
    '//           該当マスタの項目タイトルの数だけ項目を連結する。
    '//           ＣＳＶファイルに出力する。
    '//*****************************************************************************
    Private Function fncCSV_Write_Title() As Boolean

        Dim strWrite As String
        Dim intCnt As Integer

        ' The titles follow the columns of gDBTable, 2 to 23 in SELECT order. Before any list was
        ' shown, the captions come from gobjTANTO as in subDataGrid_Set.
        If mudtItemNM(2) = Nothing Then
            gobjTANTO.sub_IDNM()
            mudtItemNM = gobjTANTO.mudtItemNM
        End If
        ' The 22 titles, items 2 to 23, are joined with commas and no trailing comma, unlike the
        ' data lines.
        strWrite = mudtItemNM(2)

        For intCnt = 3 To 23
            strWrite = strWrite & "," & mudtItemNM(intCnt)
        Next


        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strWrite) = True Then
            Return True
        Else
            MsgBox("ＣＳＶ書込みでエラーが発生しました")
            Return False
        End If


    End Function


    '//*****************************************************************************
    '//機能       マスタの項目内容を１行ずつ出力する
    '//           
    '//
    '//戻り値     正常終了ならばTrueを、エラーが発生したらばFalseを返す
    '//
    '//機能説明   該当マスタの項目数だけ内容データを連結する。
    '//           継続文字「,」を連結してから次の項目の連結処理を行う。
    '//           ＣＳＶファイルに出力する。
    '//*****************************************************************************
    Private Function fncCSV_Write_Item() As Boolean

        ' Writes each row of gDBTable with every column in table order, including columns hidden
        ' in the grid. Each value is written as ToString without quoting and followed by a comma,
        ' so a row of 22 columns ends with a trailing comma. The first failed write shows a
        ' message and returns False.
        Dim intCntItem As Integer
        Dim intCnt As Integer
        Dim dtrDataRow As DataRow = Nothing
        Dim strCSVWrite As String = ""
        Dim intCount As Integer = 0
        Dim blnReturn As Boolean

        intCntItem = gDBTable.Columns.Count
        '//--進行状況表示
        CntFP.mcntFPintPbar(0) = gDBTable.Rows.Count   '画面下部の"進行状況"バーの最大値(行数)設定
        CntFP.mcntFPintPbar(1) = intCount              '"進行状況"バーの現在値設定

        blnReturn = True

        '// データをCSV出力
        For Each dtrDataRow In gDBTable.Rows
            intCount += 1                              '"進行状況"バーの現在値設定
            CntFP.mcntFPintPbar(1) = intCount
            CntFP.cntsubFP_Disp(6)                     '画面下部の"進行状況"バーの表示
            strCSVWrite = ""
            For intCnt = 0 To intCntItem - 1
                strCSVWrite = strCSVWrite & dtrDataRow(intCnt).ToString & ","
            Next
            If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strCSVWrite) = False Then
                MsgBox("ＣＳＶ書込みでエラーが発生しました")
                blnReturn = False
                Exit For
            End If
        Next

        Return blnReturn

    End Function

#End Region

    ''' <summary>
    ''' Fills the global gdtbTANTO with the staff of company mintInKaisya for the two range combos.
    ''' The schema, CD as an Int64 primary key and CDNM as text, is added only while the table has
    ''' no columns, so later loads reuse it.
    ''' </summary>
    Private Sub subGetTANTONM()
        '// テーブルスキーマ定義
        Dim keys(0) As DataColumn

        If gdtbTANTO.Columns.Count = 0 Then
            keys(0) = gdtbTANTO.Columns.Add("CD", GetType(System.Int64))
            gdtbTANTO.PrimaryKey = keys
            gdtbTANTO.Columns.Add("CDNM", GetType(System.String))
        End If

        With gobjTANTO
            .mintKAISYA = mintInKaisya
            .fncSQL_DataTable_DataGridIndex_Get(gdtbTANTO)
        End With
    End Sub

    ''' <summary>
    ''' コンボボックスを設定します
    ''' </summary>
    ''' <remarks></remarks>
    Sub subSETcob()

        ' Both combos are bound to the same table and show CDNM as their text.
        cboinPnl1_F.DataSource = gdtbTANTO

        cboinPnl1_T.DataSource = gdtbTANTO

        cboinPnl1_F.DisplayMember = "CDNM"
        cboinPnl1_T.DisplayMember = "CDNM"

    End Sub

    Private Sub cboinPnl1_F_SelectionChangeCommitted(sender As Object, e As System.EventArgs) Handles cboinPnl1_F.SelectionChangeCommitted

        Dim ldtr As DataRow

        ' The selected index is used as the row index of gdtbTANTO, which holds while the combo
        ' lists the table in its own row order. The code goes into the From box, the name into its
        ' label, and focus moves on to the To box.
        ldtr = gdtbTANTO.Rows(cboinPnl1_F.SelectedIndex)

        txtinPnl1_F.Text = ldtr.Item("CD")
        lblinPnl1_F.Text = ldtr.Item("NM").ToString
        txtinPnl1_T.Focus()

    End Sub

    Private Sub cboinPnl1_F_DropDown(sender As Object, e As System.EventArgs) Handles cboinPnl1_F.DropDown

        With cboinPnl1_F
            intSaveLeft = .Left
            intSaveSize = .Width
            ' Widens the list to the left over the text box while keeping the right edge. Example:
            ' box left 100, combo left 250 and width 30 give left 100 and width 250 - 100 + 30 =
            ' 180, with the right edge still at 280.
            .SetBounds(Me.txtinPnl1_F.Left, .Top, intSaveLeft - Me.txtinPnl1_F.Left + .Size.Width, .Height)
            .MaxDropDownItems = 10
        End With

    End Sub

    Private Sub cboinPnl1_F_DropDownClosed(sender As Object, e As System.EventArgs) Handles cboinPnl1_F.DropDownClosed

        With cboinPnl1_F
            ' Restores the bounds saved when the list opened, then moves focus to the control
            ' after the From box.
            .SetBounds(intSaveLeft, .Top, intSaveSize, .Height)
            .Refresh()
        End With
        Me.SelectNextControl(txtinPnl1_F, True, True, True, True)

    End Sub

    Private Sub txtinPnl1_F_LostFocus(sender As Object, e As System.EventArgs) Handles txtinPnl1_F.LostFocus

        Dim strNm As String = Nothing

        ' An empty box is left empty; subNewSQL_Set treats it as 0.
        If txtinPnl1_F.Text = "" Then Exit Sub

        ' Looks up the name for the typed code and strips leading zeros, so "007" becomes "7"
        ' while "0" stays "0".
        Call fncTANTO_GetNM(txtinPnl1_F.Text, strNm)
        txtinPnl1_F.Text = Format(CLng(txtinPnl1_F.Text), "############0")
        lblinPnl1_F.Text = strNm

    End Sub

    Private Sub cboinPnl1_T_SelectionChangeCommitted(sender As Object, e As System.EventArgs) Handles cboinPnl1_T.SelectionChangeCommitted

        Dim ldtr As DataRow

        ' The pick is taken only while the range in the boxes is in order; see fnc範囲.
        If fnc範囲() = False Then
            Exit Sub
        End If

        ldtr = gdtbTANTO.Rows(cboinPnl1_T.SelectedIndex)


        txtinPnl1_T.Text = Format(ldtr.Item("CD"), "####0")
        lblinPnl1_T.Text = ldtr.Item("NM").ToString

    End Sub

    Private Sub cboinPnl1_T_DropDown(sender As Object, e As System.EventArgs) Handles cboinPnl1_T.DropDown

        With cboinPnl1_T
            intSaveLeft = .Left
            intSaveSize = .Width
            .SetBounds(Me.txtinPnl1_T.Left, .Top, intSaveLeft - Me.txtinPnl1_T.Left + .Size.Width, .Height)
            .MaxDropDownItems = 10
        End With

    End Sub

    Private Sub cboinPnl1_T_DropDownClosed(sender As Object, e As System.EventArgs) Handles cboinPnl1_T.DropDownClosed
        With cboinPnl1_T
            .SetBounds(intSaveLeft, .Top, intSaveSize, .Height)
            .Refresh()
        End With
        Me.SelectNextControl(txtinPnl1_T, True, True, True, True)

    End Sub
    Private Sub txtinPnl1_T_LostFocus(sender As Object, e As System.EventArgs) Handles txtinPnl1_T.LostFocus
        Dim strNm As String = Nothing

        ' An empty To box stands for the top of the range and needs no lookup.
        If txtinPnl1_T.Text = "" Then Exit Sub

        ' A reversed range leaves the box text and its name label unchanged after fnc範囲 shows its
        ' message.
        If fnc範囲() = True Then

            Call fncTANTO_GetNM(txtinPnl1_T.Text, strNm)
            txtinPnl1_T.Text = Format(CLng(txtinPnl1_T.Text), "############0")
            lblinPnl1_T.Text = strNm

        End If

    End Sub

    ''' <summary>
    ''' 担当者データをDBから取得し、名称を返します。
    ''' </summary>
    ''' <param name="lngCD"></param>
    ''' <param name="strNM"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function fncTANTO_GetNM(ByVal lngCD As Long, ByRef strNM As String) As Boolean

        ' Sets gobjTANTO's code and runs fncTANTO_Check; the name comes back in mstrTANTO_Name.
        ' These gobjTANTO fields are shared, so the code from the last lookup stays on it.
        With gobjTANTO
            ' The lookup uses the list query's company, mintInKaisya.
            .mintKAISYA = mintInKaisya
            .mlngCD = lngCD

            .fncTANTO_Check()
            strNM = gobjTANTO.mstrTANTO_Name

        End With

    End Function

    Private Function fnc範囲() As Boolean

        ' Returns True when From is not above To. Example: From 500 and To 100 give False after
        ' the message from FncGET_MSG(16, 16). From 100 with an empty To compares 100 with
        ' 9999999999999 and gives True.
        Dim lng開始 As Long
        Dim lng終了 As Long

        ' An empty box stands for the end of the full range, as in subNewSQL_Set.
        lng開始 = If(txtinPnl1_F.Text = "", "0", txtinPnl1_F.Text)
        lng終了 = If(txtinPnl1_T.Text = "", "9999999999999", txtinPnl1_T.Text)

        ' Option Strict Off converts the box text to Long before this comparison.
        If lng開始 > lng終了 Then

            If gobjCommDB.FncGET_MSG(16, 16) = True Then
                MsgBox(gobjCommDB.mstrMsg_1)
                Return False
            End If

        Else
            Return True

        End If


    End Function


End Class
