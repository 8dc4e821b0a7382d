' Start-up code for a CSV import form. Load opens or adopts the database connection through
' gobjCommDB and gives that connection and helper to every master-table object. It then copies the
' XML initial settings into globals and reads the system and miscellaneous-name masters to derive
' lock dates, rounding and flags. Shown reads the screen-definition XML, builds the read, OK and
' NG file paths, sets up the header and function-key panels and requires an operator. In auto-run
' mode it reads, executes and closes the form. Shown relies on the connection and globals set in
' Load.
Namespace H0492MH
Partial Public Class CsvImportForm
    Inherits System.Windows.Forms.Form

#Region "起動時処理"

    ''' <summary>
    ''' pfc共通開始 must succeed before the database is opened. If either step fails, a message is shown
    ''' and End terminates the whole process.
    ''' </summary>
    Private Sub mFrmH0492MH_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        gstrVER = "Ver " & Me.ProductVersion
        gstrAPL_PATH = Application.StartupPath
        gobjCommDB.mstrPATH = gstrAPL_PATH

        '共通処理開始宣言
        If gobjCommDB.pfc共通開始(Nothing) = False Then
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            End
        End If

        'DBオープンする
        If mcnnMate.State = ConnectionState.Closed Then
            ' If this form has no open connection, the helper opens one and the form adopts it,
            ' and mblnDBOpen records that the form opened it. Otherwise the form's existing
            ' connection is pushed into the helper and the flag stays False.
            If gobjCommDB.pfcDBOpen() = False Then
                MsgBox("データベースに接続できませんでした。強制終了いたします。")
                End
                Exit Sub
            Else
                mcnnMate = gobjCommDB.mcnnMate
                mblnDBOpen = True ' ###080763
            End If
        Else
            gobjCommDB.mcnnMate = mcnnMate
            mblnDBOpen = False ' ###080763
        End If

        'マスター共通
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate
        ' Every master object and the store-selection form share the single connection held by
        ' gobjCommDB, so these assignments must follow the open step above.
        gobjBumon.mcnnMate = gobjCommDB.mcnnMate
        gobjTanto.mcnnMate = gobjCommDB.mcnnMate
        gobjSiire.mcnnMate = gobjCommDB.mcnnMate
        gobjSystm.mcnnMate = gobjCommDB.mcnnMate
        gobjMaker.mcnnMate = gobjCommDB.mcnnMate
        gobjClass.mcnnMate = gobjCommDB.mcnnMate
        gobjHinban.mcnnMate = gobjCommDB.mcnnMate
        gobjSname.mcnnMate = gobjCommDB.mcnnMate
        gobjSyohn.mcnnMate = gobjCommDB.mcnnMate
        gobjTaxMF.mcnnMate = gobjCommDB.mcnnMate

        gFrm店舗選択.mcnnMate = gobjCommDB.mcnnMate
        gudtIDOT.mcnnMate = gobjCommDB.mcnnMate

        ' Each object also gets the same gobjCommDB reference, so they all share its state, for
        ' example the system date and the initial settings.
        gobjTenpo.mobjcommDB = gobjCommDB
        gobjBumon.mobjcommDB = gobjCommDB
        gobjTanto.mobjcommDB = gobjCommDB
        gobjSiire.mobjcommDB = gobjCommDB
        gobjSystm.mobjcommDB = gobjCommDB
        gobjMaker.mobjcommDB = gobjCommDB
        gobjClass.mobjcommDB = gobjCommDB
        gobjHinban.mobjcommDB = gobjCommDB
        gobjSname.mobjcommDB = gobjCommDB
        gobjSyohn.mobjcommDB = gobjCommDB
        gobjTaxMF.mobjcommDB = gobjCommDB

        gFrm店舗選択.gobjcommDB = gobjCommDB
        gudtIDOT.mobjcommDB = gobjCommDB

        ' Fills mintSYSDATE and mintSYSDATE_Time, which are read next as the start date and time.
        gobjCommDB.pfcGetSysdate

        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        ' The XML initial settings are copied into globals once here. Later code reads the
        ' globals, not the helper.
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
        gintIni処理店舗 = gobjCommDB.Xml初期設定.Xml処理店舗
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター
        gintIni週開始曜日 = gobjCommDB.Xml初期設定.Xml週開始曜日
        gintIni下代表示 = gobjCommDB.Xml初期設定.Xml下代表示

        gintIniTotalPage = gobjCommDB.Xml初期設定.XmlTotalPage

        '-------------------------------------------------------------
        '   システムマスター読込
        '-------------------------------------------------------------
        'システムマスターから切捨位置を取得する
        With gobjSystm
            Dim bln As Boolean

            Dim strLockDate As String

            ' mintHasu stays 0 if no system record is found for the company.
            mintHasu = 0
            .subシステム_Clear_All()
            ' The system master is keyed by company in slot 0. fncシステム_get returns True only when
            ' a record was read into mudtSYSTM(0).
            .mudtSYSTM(0).mintKAISYA = gintIni会社
            bln = .fncシステム_get()
            If bln = True Then
                gintLockDate = .mudtSYSTM(0).mintSIRLOCK

                '### 20170531 FOR INSERT BEGIN -------------------------------------
                strLockDate = gintLockDate
                ' mintSIRLOCK is expected as yyyyMMdd; fewer than 8 digits makes Substring throw.
                ' Example: 20170515 becomes 2017/05/16 after one day, month start 2017/05/01, next
                ' month 2017/06/01, minus one day gives gintLockDateEnd 20170531. With 20170531
                ' the next day is 2017/06/01, so the end is 20170630.
                strLockDate = strLockDate.Substring(0, 4) & "/" & strLockDate.Substring(4, 2) & "/" & strLockDate.Substring(6, 2)
                With Date.Parse(strLockDate)
                    Dim dt As New DateTime
                    dt = .AddDays(1)
                    Dim dt1st As DateTime
                    dt1st = New DateTime(dt.Year, dt.Month, 1)
                    Dim dt2nd = dt1st.AddMonths(1)
                    Dim dtEnd = dt2nd.AddDays(-1)
                    gintLockDateEnd = Format(dtEnd, "yyyyMMdd")
                End With
                '### 20170531 FOR INSERT  E N D   -------------------------------------

                mintHasu = .mudtSYSTM(0).mintHASU

                '###2019 消費要件 2019/08/02 ------------------------------
                gintIDODENGYO = .mudtSYSTM(0).mintIDDENGYO
                ' A stored 0 is treated as unset and replaced by 100. Any other value is kept as
                ' read.
                If gintIDODENGYO = 0 Then
                    gintIDODENGYO = 100
                Else
                    gintIDODENGYO = gintIDODENGYO
                End If
                '-----------------------------------------------------------------

            End If
        End With


        'その他名マスターからシステム規定値を取得する(共通)
        gobjSyohn.mintSyohnTenpoLock = 0
        ' The record with main 999 and sub 40 holds VALUE1, which is converted to Int32 for
        ' mintSyohnTenpoLock. If the record is missing, the 0 set just above remains.
        With gobjSname
            Dim bln As Boolean
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 40
            bln = .fncその他名_get()
            If bln = True Then
                gobjSyohn.mintSyohnTenpoLock = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
        End With


        'その他名マスターからシステム規定値を取得する(システムロック日付有効)
        With gobjSname.mudtSNAME(0)
            ' The same slot 0 is reused with sub 179. The two lock-date flags default to True, and
            ' a found record sets each one to True only when its value is nonzero.
            .mintKAISYA = gintIni会社
            .mintMAIN = 999
            .mlngSUB = 179

            '初期値を予め設定しておく
            gblnEnableLockDate_SDate = True
            gblnEnableLockDate_DDate = True

            Dim bln As Boolean
            bln = gobjSname.fncその他名_get()
            If bln = True Then
                gblnEnableLockDate_SDate = Convert.ToBoolean(gobjSname.mudtSNAME(0).mdecVALUE1)
                gblnEnableLockDate_DDate = Convert.ToBoolean(gobjSname.mudtSNAME(0).mdecVALUE2)
            End If
        End With
    End Sub

#End Region

#Region "フォーム　ＳＨＯＷＮ　以降処理"

    ''' <summary>
    ''' Runs after Load, once the form is visible, so the connection and the global settings are
    ''' already in place.
    ''' </summary>
    Private Sub FrmH0492MT_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim intCnt As Integer

        ' Clears mbln有効 entries 0 through 80.
        For intCnt = 0 To 80
            gobjSyohn.mbln有効(intCnt) = False
        Next

        ' Keeps the raw command-line argument string.
        mstrCommand = Command()

        subXml_画面定義_Read()

        ' Items 201–203 of the screen definition give each file's folder (strDummy) and name. The
        ' read path is used as given. The OK file gets today's yyyyMMdd and ".csv", and the NG
        ' file gets only ".csv".
        gstrReadFile = gudt項目Data(201).strDummy & "\" & gudt項目Data(201).strName
        gstrOKFile = gudt項目Data(202).strDummy & "\" & gudt項目Data(202).strName & "_" & Format(Now, "yyyyMMdd") & ".csv"
        gstrNGFile = gudt項目Data(203).strDummy & "\" & gudt項目Data(203).strName & ".csv"

        CntHP.mcntHP_Init()
        CntFP.mcntFP_Init()

        'XMLファイル読込で定義変更する場合があるのでココにフォームのタイトル代入
        Me.Text = " "

        ' Header slots 0–8 hold the title, program id, version, and label/value pairs for store,
        ' terminal and operator. They are displayed by mcntHP_Disp.
        CntHP.mcntHP_NAME(0) = gHeaderTitle
        CntHP.mcntHP_NAME(1) = gstrPGMID
        CntHP.mcntHP_NAME(2) = gstrVER
        CntHP.mcntHP_NAME(3) = "店舗番号:"
        CntHP.mcntHP_NAME(4) = Format(gintIni店舗, "####0")
        CntHP.mcntHP_NAME(5) = "端末番号:"
        CntHP.mcntHP_NAME(6) = Format(gintIni端末, "####0")
        CntHP.mcntHP_NAME(7) = "担当者:"
        CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "####0")

        CntHP.mcntHP_Disp()

        '画面下部ファンクションキー設定

        CntFP.mcntFPintF_FUNC(0) = True
        ' Each slot sets an enabled flag, key label, caption and colours. Slot 11 (search) is
        ' disabled. Slots 13, 17 and 21 are labelled F1, F5 and F9 again, which matches slot 12+n
        ' for key n. The Shift key switches the panel with cntsubFP_Disp(2).
        CntFP.mcntFPintF_FUNC(1) = True : CntFP.mcntFPstrL_NAME(1) = "F1" : CntFP.mcntFPstrB_NAME(1) = "終了" : CntFP.mcntFPcolBColor(1) = Color.LightCoral : CntFP.mcntFPcolFColor(1) = Color.Black
        CntFP.mcntFPintF_FUNC(3) = True : CntFP.mcntFPstrL_NAME(3) = "F3" : CntFP.mcntFPstrB_NAME(3) = "中止" : CntFP.mcntFPcolBColor(3) = Color.LightPink : CntFP.mcntFPcolFColor(3) = Color.Red
        CntFP.mcntFPintF_FUNC(5) = True : CntFP.mcntFPstrL_NAME(5) = "F5" : CntFP.mcntFPstrB_NAME(5) = "ｴﾗｰ表示" : CntFP.mcntFPcolBColor(5) = gcolBフリー : CntFP.mcntFPcolFColor(5) = gcolFフリー
        CntFP.mcntFPintF_FUNC(6) = True : CntFP.mcntFPstrL_NAME(6) = "F6" : CntFP.mcntFPstrB_NAME(6) = "ｴﾗｰ印字" : CntFP.mcntFPcolBColor(6) = gcolB新規 : CntFP.mcntFPcolFColor(6) = gcolF新規
        CntFP.mcntFPintF_FUNC(7) = True : CntFP.mcntFPstrL_NAME(7) = "F7" : CntFP.mcntFPstrB_NAME(7) = "ｴﾗｰPDF" : CntFP.mcntFPcolBColor(7) = gcolB変更 : CntFP.mcntFPcolFColor(7) = gcolF変更
        CntFP.mcntFPintF_FUNC(8) = True : CntFP.mcntFPstrL_NAME(8) = "F8" : CntFP.mcntFPstrB_NAME(8) = "ｴﾗｰCSV" : CntFP.mcntFPcolBColor(8) = gcolB削除 : CntFP.mcntFPcolFColor(8) = gcolF削除
        CntFP.mcntFPintF_FUNC(9) = True : CntFP.mcntFPstrL_NAME(9) = "F9" : CntFP.mcntFPstrB_NAME(9) = "定義確認" : CntFP.mcntFPcolBColor(9) = gcolB印字 : CntFP.mcntFPcolFColor(9) = gcolF印字
        CntFP.mcntFPintF_FUNC(10) = True : CntFP.mcntFPstrL_NAME(10) = "F10" : CntFP.mcntFPstrB_NAME(10) = "読込" : CntFP.mcntFPcolBColor(10) = Color.LightGray : CntFP.mcntFPcolFColor(10) = Color.Black
        CntFP.mcntFPintF_FUNC(11) = False : CntFP.mcntFPstrL_NAME(11) = "F11" : CntFP.mcntFPstrB_NAME(11) = "検索" : CntFP.mcntFPcolBColor(11) = Color.LightGray : CntFP.mcntFPcolFColor(11) = Color.Black
        CntFP.mcntFPintF_FUNC(12) = True : CntFP.mcntFPstrL_NAME(12) = "F12" : CntFP.mcntFPstrB_NAME(12) = "実行" : CntFP.mcntFPcolBColor(12) = Color.WhiteSmoke : CntFP.mcntFPcolFColor(12) = Color.DarkGreen
        CntFP.mcntFPintF_FUNC(13) = True : CntFP.mcntFPstrL_NAME(13) = "F1 " : CntFP.mcntFPstrB_NAME(13) = "担当者" : CntFP.mcntFPcolBColor(13) = Color.LightGray : CntFP.mcntFPcolFColor(13) = Color.Black
        CntFP.mcntFPintF_FUNC(21) = True : CntFP.mcntFPstrL_NAME(21) = "F9 " : CntFP.mcntFPstrB_NAME(21) = "定義変更" : CntFP.mcntFPcolBColor(21) = Color.LightPink : CntFP.mcntFPcolFColor(21) = Color.Red
        CntFP.mcntFPintF_FUNC(17) = True : CntFP.mcntFPstrL_NAME(17) = "F5 " : CntFP.mcntFPstrB_NAME(17) = "設定" : CntFP.mcntFPcolBColor(17) = Color.LightGray : CntFP.mcntFPcolFColor(17) = Color.Black

        ' Saves the enabled states of slots 1–24 in Fkey so that subFkey_Function can restore them
        ' later.
        For intCnt = 1 To 24
            Fkey(intCnt) = CntFP.mcntFPintF_FUNC(intCnt)
        Next

        CntFP.cntsubFP_Disp(1)

        sub画面初期化()

        SubOK_FIle_Delete()

        mblnChk_Cancel = False
        ' Calls subTANTO_Get again while the operator value in header slot 8 is zero or less. CLng
        ' throws if that text is not numeric.
        subTANTO_Get(False)
        CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "####0")
        Do While CLng(CntHP.mcntHP_NAME(8)) <= 0
            subTANTO_Get(False)
        Loop
        CntHP.mcntHP_Disp()

        ' Runs after the operator is known and before any auto-run processing.
        Call SubDataTable_set()

        ' In auto-run mode, execution runs only if the CSV read returned True. Each failure is
        ' logged, and the form closes whatever the outcome.
        If gblnAutoRun Then
            gobjCommDB.psbログ出力("自動実行開始しました。")
            ' CSV読込
            If FncCSV読込処理() Then
                ' 実行
                If Fnc実行処理() Then
                Else
                    gobjCommDB.psbログ出力ERR_LOG(gstrPGMID, "実行処理失敗しました。", Nothing)
                End If
            Else
                gobjCommDB.psbログ出力ERR_LOG(gstrPGMID, "読込処理失敗しました。", Nothing)
            End If

            gobjCommDB.psbログ出力("自動実行終了しました。")

            Close()
        End If
    End Sub

    ''' <summary>
    ''' Copies the saved Fkey states back into slots 1–24 and redraws the function-key panel.
    ''' </summary>
    Private Sub subFkey_Function()
        Dim intCnt As Integer

        For intCnt = 1 To 24
            CntFP.mcntFPintF_FUNC(intCnt) = Fkey(intCnt)
        Next

        CntFP.cntsubFP_Disp(1)
    End Sub


    '############################################################################################

    Private Sub subTextBox_Leave(sender As Object, e As EventArgs)
        ' Records the control that is active when a text box is left. No Handles clause wires this
        ' handler here.
        mconCONTROL = Me.ActiveControl
    End Sub

    Private Sub FrmH0492MT_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.ShiftKey Then
            CntFP.cntsubFP_Disp(2)

        ElseIf e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F24 Then
            ' Keys.F1 is 112, so subtracting 111 maps F1–F24 to 1–24, the slot numbers used by the
            ' function-key panel.
            CntFP.cntFkey_Down_Chk(e.KeyCode - 111)

        ElseIf e.KeyCode = Keys.Home Then

        End If
        Exit Sub
    End Sub

#End Region

    Private Sub subForcus実行(ByVal intTabIndex As Integer)

    End Sub

End Class

End Namespace
