' Drives a CSV import screen from its function keys: CntFP_cntFkey_Down dispatches each key number
' to printing, CSV file selection, import, error export, settings dialogs, staff lookup or
' registration. F11 stores the chosen path in gstrReadFile, which the F10 import later reopens and
' holds, and the import's counts (gintOK_Co, gintOKNG_Co, gintNG_Co) decide which keys become
' enabled. The error export walks gudtIDOTZ and writes only rows flagged with an error, through
' the shared gobjCommDB writer. Staff lookup cycles through a master picker, subTANTO_Get and
' subTANTO_OK, with mblnChk_Cancel and mblnERR_On shared between them. Closing the form writes
' settings back to gobjCommDB and then releases the shared global objects.
Imports System.IO

Namespace H0492MH
Partial Public Class CsvImportForm
    Inherits System.Windows.Forms.Form

#Region " 変数定義 "

#End Region

    ''' <summary>
    ''' Releasing Shift redraws the function-key panel in mode 1; every key-up is marked handled,
    ''' not only Shift.
    ''' </summary>
    Private Sub FrmH0492MT_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.ShiftKey Then
            CntFP.cntsubFP_Disp(1)
        End If
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Mouse events from the function-key panel are received but cause no action.
    ''' </summary>
    Private Sub CntFP_cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer) Handles CntFP.cntFkey_Mouse
    End Sub

    ''' <summary>
    ''' Receives the number of the pressed function key from CntFP and runs the matching command; a
    ''' number with no Case, such as 2 or 4, does nothing.
    ''' </summary>
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
        Dim intSEL As Integer
        Select Case e
            Case 1 '終了(F1)
                Me.Close()
            Case 3 '画面クリア(F3)
                Call sub画面初期化()
            Case 5 '印刷(F5)
                Dim frm As New mFrmRptPrint
                ' gintPrintType is a shared global set before the dialog opens; the case comments
                ' use 1 for print, 2 for log and 3 for PDF.
                gintPrintType = 1
                frm.ShowDialog()
                frm = Nothing
            Case 6 'ログ(F6)
                Dim frm As New mFrmRptPrint
                gintPrintType = 2
                ' Message 24 is shown before the modal log dialog and message 25 after it closes;
                ' the Refresh forces the first message to paint before ShowDialog blocks the form.
                With gobjCommDB
                    If .FncGET_MSG(24, 24) = True Then CntFP.mcntFPstrMsg = .mstrMsg_1
                End With
                Call CntFP.cntsubFP_Disp(5)
                Me.CntFP.Refresh()
                frm.ShowDialog()
                frm = Nothing
                With gobjCommDB
                    If .FncGET_MSG(25, 25) = True Then CntFP.mcntFPstrMsg = .mstrMsg_1
                End With
                Call CntFP.cntsubFP_Disp(5)
            Case 7 'ＰＤＦ(F7)
                Dim frm As New mFrmRptPrint
                With gobjCommDB
                    If .FncGET_MSG(28, 28) = True Then CntFP.mcntFPstrMsg = .mstrMsg_1
                End With
                Call CntFP.cntsubFP_Disp(5)
                ' The report dialog opens only when subPDFFile_Out returns 0; any other return
                ' skips PDF printing and leaves message 28 on the panel.
                intSEL = subPDFFile_Out()
                If intSEL = 0 Then
                    gintPrintType = 3 'PDF印刷
                    frm.ShowDialog()
                    frm = Nothing
                End If
            Case 8 'ＣＳＶ出力(F8)
                Call ExportCsv()
            Case 9 '設定表示(F9)
                Dim frm As New FrmH0492MH_変更
                ' F9 opens the settings form read-only, while F21 below opens the same form
                ' editable.
                frm.gblnRead_only = True
                frm.ShowDialog()
                frm = Nothing
                ' After any child dialog closes, the panel is redrawn in mode 1 to restore the
                ' function-key display.
                Call CntFP.cntsubFP_Disp(1) '複数開くので
            Case 11 'ＣＳＶ検索(F11)
                ' A successful search shows the chosen file and copies it to gstrReadFile, the
                ' path the F10 import reopens after it finishes; a failed or cancelled search
                ' resets the screen.
                If FncCSV検索処理() = False Then
                    Call sub画面初期化()
                Else
                    Me.txtRead_File.Text = gstrCSV_File_Name
                    gstrReadFile = gstrCSV_File_Name
                End If
            Case 10 'ＣＳＶ取込(F10)
                ' A failed import resets the screen; a successful one shows the three counts and
                ' switches the panel to its result state.
                If FncCSV読込処理() = False Then
                    Call sub画面初期化()
                Else
                    '件数表示
                    Me.OkCountLabel.Text = Format$(gintOK_Co, "#0")
                    Me.lblOKNG_Co.Text = Format$(gintOKNG_Co, "#0")
                    Me.NgCountLabel.Text = Format$(gintNG_Co, "#0")

                    '処理結果のデータ
                    Fkey(1) = True      '終了
                    Fkey(3) = False     'クリア
                    ' Print, log, PDF and CSV export are enabled only when some row has an error.
                    ' For example, 10 OK, 0 processing-error and 0 unprocessed-error rows disable
                    ' all four.
                    If gintOKNG_Co + gintNG_Co = 0 Then
                        Fkey(5) = False      '印刷
                        Fkey(6) = False      'ログ
                        Fkey(7) = False      'pdf
                        Fkey(8) = False      'ＣＳＶ出力
                    Else
                        Fkey(5) = True      '印刷
                        Fkey(6) = True      'ログ
                        Fkey(7) = True      'pdf
                        Fkey(8) = True      'ＣＳＶ出力
                    End If

                    Fkey(10) = False      '取込
                    Fkey(9) = False      '設定表示
                    Fkey(11) = False      'ＣＳＶ検索
                    ' Registration is enabled when any rows are importable, counting OK rows plus
                    ' processing-error rows. For example, 0 OK and 3 processing-error rows still
                    ' enable F12, but 0 and 0 disable it.
                    If gintOK_Co + gintOKNG_Co = 0 Then
                        Fkey(12) = False      '登録実行
                    Else
                        Fkey(12) = True      '登録実行
                    End If
                    Fkey(13) = False      '担当者検索
                    Fkey(21) = False      '設定変更
                    Fkey(17) = False      '設定

                    ' subFkey_Function is called only after every Fkey flag above has been set;
                    ' focus then moves to the registration key.
                    Call subFkey_Function()

                    '実行後は登録実行フォーカスＳｅｔ
                    Call CntFP.cntsubFP_Focus(12)
                End If
            Case 12 '登録実行(F12)
                Call Fnc実行処理()
            Case 13 '担当者検索
                ' The cancel flag is raised before the picker opens, so a picker closed without a
                ' choice leaves no staff lookup pending.
                mblnChk_Cancel = True
                Call subHome_Key_Down(0)
            Case 17 '設定
                Dim frm As New FrmH0492MH_設定
                frm.ShowDialog()
                frm = Nothing
                Call CntFP.cntsubFP_Disp(1) '複数開くので
            Case 21 '設定変更
                Dim frm As New FrmH0492MH_変更
                ' Every screen-definition field is copied into the editable settings form; the
                ' screen is reinitialised only if that form reports gblnSetFlag.
                frm.mXml画面定義.Xml名称 = mXml画面定義.Xml名称
                frm.mXml画面定義.Xmlタイトル = mXml画面定義.Xmlタイトル
                frm.mXml画面定義.Xml種別 = mXml画面定義.Xml種別
                frm.mXml画面定義.Xmlヘダー = mXml画面定義.Xmlヘダー
                frm.mXml画面定義.Xml処理日付 = mXml画面定義.Xml処理日付
                frm.mXml画面定義.Xml店舗 = mXml画面定義.Xml店舗
                frm.mXml画面定義.Xml移動店舗 = mXml画面定義.Xml移動店舗
                frm.mXml画面定義.Xml区分 = mXml画面定義.Xml区分
                frm.mXml画面定義.Xml伝票日付 = mXml画面定義.Xml伝票日付
                frm.mXml画面定義.Xml伝票番号 = mXml画面定義.Xml伝票番号
                frm.mXml画面定義.Xml行番号 = mXml画面定義.Xml行番号
                frm.mXml画面定義.Xml担当者 = mXml画面定義.Xml担当者
                frm.mXml画面定義.Xml仕入先 = mXml画面定義.Xml仕入先
                frm.mXml画面定義.Xmlメーカー = mXml画面定義.Xmlメーカー
                frm.mXml画面定義.Xml部門 = mXml画面定義.Xml部門
                frm.mXml画面定義.Xml移動部門 = mXml画面定義.Xml移動部門
                frm.mXml画面定義.Xml商品 = mXml画面定義.Xml商品
                frm.mXml画面定義.Xml委託 = mXml画面定義.Xml委託
                frm.mXml画面定義.Xml税区分 = mXml画面定義.Xml税区分
                frm.mXml画面定義.Xml数量 = mXml画面定義.Xml数量
                frm.mXml画面定義.Xml原価 = mXml画面定義.Xml原価
                frm.mXml画面定義.Xml原価S = mXml画面定義.Xml原価S
                frm.mXml画面定義.Xml売価 = mXml画面定義.Xml売価
                frm.mXml画面定義.Xml売価S = mXml画面定義.Xml売価S
                frm.mXml画面定義.Xml原価合計 = mXml画面定義.Xml原価合計
                frm.mXml画面定義.Xml原価合計S = mXml画面定義.Xml原価合計S
                frm.mXml画面定義.Xml売価合計 = mXml画面定義.Xml売価合計
                frm.mXml画面定義.Xml売価合計S = mXml画面定義.Xml売価合計S
                frm.mXml画面定義.Xml振替区分 = mXml画面定義.Xml振替区分
                frm.mXml画面定義.Xml備考 = mXml画面定義.Xml備考
                frm.mXml画面定義.Xml入荷日付 = mXml画面定義.Xml入荷日付
                frm.mXml画面定義.Xml品番 = mXml画面定義.Xml品番
                frm.mXml画面定義.Xmlカラー = mXml画面定義.Xmlカラー
                frm.mXml画面定義.Xmlサイズ = mXml画面定義.Xmlサイズ
                frm.mXml画面定義.Xml季節 = mXml画面定義.Xml季節
                frm.mXml画面定義.Xmlカラー名称 = mXml画面定義.Xmlカラー名称
                frm.mXml画面定義.Xmlサイズ名称 = mXml画面定義.Xmlサイズ名称
                frm.mXml画面定義.Xml在庫更新 = mXml画面定義.Xml在庫更新
                frm.mXml画面定義.Xml振替種別 = mXml画面定義.Xml振替種別
                frm.mXml画面定義.Xml読込ファイル = mXml画面定義.Xml読込ファイル
                frm.mXml画面定義.Xml正常ファイル = mXml画面定義.Xml正常ファイル
                frm.mXml画面定義.Xmlエラーファイル = mXml画面定義.Xmlエラーファイル
                frm.mXml画面定義.Xml帳票ヘッダーA = mXml画面定義.Xml帳票ヘッダーA
                frm.mXml画面定義.Xmlプリンター = mXml画面定義.Xmlプリンター
                frm.gblnRead_only = False
                frm.ShowDialog()
                If frm.gblnSetFlag = True Then
                    Call sub画面初期化()
                End If
                frm = Nothing
                Call CntFP.cntsubFP_Disp(1) '複数開くので
        End Select
        e = 0
    End Sub

    Private Sub sub処理区分画面設定()

    End Sub

    ''' <summary>
    ''' Opens the master picker for the item at index intTag of gudt項目Data, using its column number
    ''' as the master kind. F13 and the retry paths in subTANTO_Get all pass tag 0.
    ''' </summary>
    Private Sub subHome_Key_Down(ByVal intTag As Integer)
        Dim intCol As Integer            '項目№
        Dim frmMASTER As frmMASTER_GET.mfrmMASTER_GET

        intCol = gudt項目Data(intTag).intColam
        'マスタ参照用画面
        frmMASTER = New frmMASTER_GET.mfrmMASTER_GET
        With frmMASTER
            'その他のDB設定
            .mobjCmn = gobjCommDB
            .mcnnMate = gobjCommDB.mcnnMate
            '画面抽出条件用
            .mblnInCond1_Flag = False
            .mstrInCond1_Name = ""
            .mlngInCond1_From = 0
            .mlngInCond1_To = 0
            .mblnInCond2_Flag = False
            .mstrInCond2_Name = ""
            .mlngInCond2_From = 0
            .mlngInCond2_To = 0
            '入力パラメータ
            '戻り先タグ
            '会社
            .mintInMaster = intCol
            .mintInKaisya = gintIni会社
            ' Set to True before the dialog; only a successful staff selection clears it again
            ' before the lookup runs.
            mblnChk_Cancel = True

            Select Case .mintInMaster
            End Select
            '抽出項目に値がはいってればセットする

            If .mblnInCond1_Flag = True Then
                ' The picker is 500 pixels tall when one filter condition is on and 525 when both
                ' are.
                .Height = 500
                If .mblnInCond2_Flag = True Then
                    .Height = 525
                End If
            End If
            .ShowDialog()

            If .mblnOutFlag = True Then
                Select Case .mintInMaster
                    ' Master 14 is staff. The picked code is written with four digits, looked up
                    ' with the password check, and focus then moves on; subTANTO_OK later rewrites
                    ' it with five digits.
                    Case 14
                        CntHP.mcntHP_NAME(8) = Format$(.mlngOutCD, "0000")
                        mblnChk_Cancel = False
                        Call subTANTO_Get(True)
                        Call Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                        Call subFkey_Function()
                    Case 25

                End Select
            Else
                ' When the picker is cancelled, function keys are refreshed only for tag 0.
                If intTag = 0 Then
                    Call subFkey_Function()
                End If
            End If
        End With
        frmMASTER = Nothing
    End Sub

    ''' <summary>
    ''' Validates the staff code in header slot 8. blnCheck = True also requires the staff member's
    ''' password. An unknown code or a wrong password reopens the picker through subHome_Key_Down,
    ''' which may call back into this method, so the cycle repeats until a valid pick or a cancel.
    ''' </summary>
    Private Sub subTANTO_Get(ByVal blnCheck As Boolean)
        '担当者
        Dim blnPass_err As Boolean
        Dim lngTantoCode As Long

        ' Error state starts raised; only subTANTO_OK clears it, so a skipped lookup, a failed
        ' check or a cancel all leave it set.
        mblnERR_On = True

        ' This evaluates as (mblnChk_Cancel = True) = False, so the lookup runs only when the
        ' cancel flag is False.
        If mblnChk_Cancel = True = False Then
            ' The header text is converted implicitly to Long, so it must hold digits; for example
            ' "0042" becomes 42.
            lngTantoCode = CntHP.mcntHP_NAME(8)

            gobjTanto.mintKAISYA = gintIni会社
            gobjTanto.mlngCD = lngTantoCode

            blnPass_err = gobjTanto.fncTANTO_Check

            If blnPass_err = True Then
                If blnCheck = False Then
                    Call subTANTO_OK(lngTantoCode)
                Else
                    ' A stored password of 0 means none is required; otherwise the value typed in
                    ' the shared gobjPassWord dialog must match exactly.
                    If gobjTanto.mintPassWord = 0 Then  'パスワードなし
                        Call subTANTO_OK(lngTantoCode)
                    Else
                        gobjPassWord.ShowDialog()
                        If gobjTanto.mintPassWord = gobjPassWord.mintPassWord Then  'パスワードOK
                            Call subTANTO_OK(lngTantoCode)
                        Else
                            MsgBox("パスワードが違います。担当者入力できません", vbOKOnly)
                            mblnERR_On = True
                            Call subHome_Key_Down(0)
                        End If
                    End If
                End If
            Else    '未登録
                CntHP.mcntHP_NAME(9) = "担当者未登録"
                mblnERR_On = True
                Call subHome_Key_Down(0)
            End If
        End If
        ' The header is always redrawn and the cancel flag cleared on exit, including after a
        ' nested retry has returned.
        CntHP.mcntHP_Disp()
        mblnChk_Cancel = False
    End Sub

    ''' <summary>
    ''' Accepts a validated staff member. The code is shown with five digits, so 42 becomes "00042";
    ''' the name, the global staff code and the staff level are taken from gobjTanto, and the error
    ''' flag is cleared.
    ''' </summary>
    Private Sub subTANTO_OK(ByVal lngTANTO As Long)
        CntHP.mcntHP_NAME(8) = Format$(lngTANTO, "00000")
        CntHP.mcntHP_NAME(9) = gobjTanto.mstrTANTO_Name
        glngIni担当者 = lngTANTO
        gintIni担当Level = gobjTanto.mintLevel
        mblnERR_On = False
    End Sub

    ''' <summary>
    ''' The staff code, staff level and last CSV folders are copied into Xml初期設定 before psb共通終了
    ''' runs. The connection is closed only if it was marked open, and then every shared global
    ''' object is released, so nothing may use them after this handler.
    ''' </summary>
    Private Sub mFrmH0492MH_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '終了処理
        Dim intI As Integer
        '取り出したものを、そのままもどすために、再設定
        gobjCommDB.Xml初期設定.Xml担当者 = Format$(glngIni担当者, "00000")
        gobjCommDB.Xml初期設定.Xml担当Level = Format$(gintIni担当Level, "0")
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast
        gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast = gstrIniCSV_READ_PATHLast
        gobjCommDB.psb共通終了()

        If mblnDBOpen = True Then
            'SQLクローズ
            gobjCommDB.mcnnMate.Close()
        End If

        gobjCommDB = Nothing
        gobjTenpo = Nothing
        gobjBumon = Nothing
        gobjTanto = Nothing
        gobjSiire = Nothing
        gobjSystm = Nothing
        gobjMaker = Nothing
        gobjClass = Nothing
        gobjHinban = Nothing
        gobjSname = Nothing
        gobjSyohn = Nothing
        gobjTaxMF = Nothing
        gobjPassWord = Nothing
        gobjJan = Nothing
        gFrm店舗選択 = Nothing
        gudtIDOT = Nothing

    End Sub

    ''' <summary>
    ''' Lets the user pick a CSV file through gobjCommDB. The starting folder is the last-used one
    ''' when gintIniCSV_READ_Last is 1, otherwise the configured one.
    ''' </summary>
    Private Function FncCSV検索処理() As Boolean
        Dim intRtn As Integer               '
        Dim blnRtn As Boolean               '
        Dim strFileName As String           'ファイル名格納
        Dim strReadPath As String           '継承したフォルダー名

        FncCSV検索処理 = True

        ' The title is gHeaderTitle with ideographic spaces (U+3000) and ASCII spaces removed; the
        ' same clean-up is used for every CSV title and file name in this file.
        gobjCommDB.mstrCSV_Read_Title = Replace(Replace(gHeaderTitle, ChrW(&H3000), ""), " ", "") + "ＣＳＶ書出し"
        '継承フォルダーのセット
        If gintIniCSV_READ_Last = 1 Then
            gobjCommDB.mstrCSV_Read_Path = gstrIniCSV_READ_PATHLast
        Else
            gobjCommDB.mstrCSV_Read_Path = gstrIniCSV_READ_PATH
        End If

        gobjCommDB.mstrCSV_Read_File_Name = "*.CSV"
        gobjCommDB.mstrCSV_Raed_Name = "*.CSV"

        gobjCommDB.mstrCSV_Read_Title = Replace(Replace(gHeaderTitle, ChrW(&H3000), ""), " ", "") + "_" + gstrPGMID + ".csv"

        '共通 "0492 "の部分は各処理のPG-IDを入れる

        Call gobjCommDB.pfcCSV_READ_Main()

        ' Status 0 keeps the chosen file name and returns True. Statuses 1 and 2 show messages 21
        ' and 22 and return False. Status 3 returns False silently. Any other status keeps the
        ' initial True without setting a file name.
        Select Case gobjCommDB.mintCSV_Read_Status
            Case 0

                FncCSV検索処理 = True
                gstrCSV_File_Name = gobjCommDB.mstrCSV_Read_File_Name

            Case 1
                With gobjCommDB
                    If .FncGET_MSG(21, 21) = True Then
                        Me.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                    Call CntFP.cntsubFP_Disp(5)
                End With
                FncCSV検索処理 = False

            Case 2
                With gobjCommDB
                    If .FncGET_MSG(22, 22) = True Then
                        Me.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                    Call CntFP.cntsubFP_Disp(5)
                End With
                FncCSV検索処理 = False

            Case 3
                FncCSV検索処理 = False
        End Select

    End Function

    ''' <summary>
    ''' Exports the error rows to a CSV file the user chooses. The folder defaults to the last-used
    ''' one when gintIniCSV_WRITE_Last is 1, and the folder is remembered only after the header,
    ''' title and all rows have been written.
    ''' </summary>
    Private Sub ExportCsv()
        Dim intRtn As Integer              '
        Dim strFileName As String          'ファイル名格納

        '初期処理
        '処理中メッセージ
        With gobjCommDB
            If .FncGET_MSG(26, 26) = True Then
                Me.CntFP.mcntFPstrMsg = .mstrMsg_1
            End If
        End With
        Call CntFP.cntsubFP_Disp(5)

        'CSV書込み処理
        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, ChrW(&H3000), ""), " ", "") + "ＣＳＶ書出し"

        If gintIniCSV_WRITE_Last = 1 Then
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATHLast
        Else
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATH
        End If

        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, ChrW(&H3000), ""), " ", "") + "_" + gstrPGMID + ".csv"
        gobjCommDB.mstrCSV_Write_Filter = "CSVファイル(*.csv)|*.CSV"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".CSV"
        Call gobjCommDB.pfcCSV_Write_Main()

        strFileName = gobjCommDB.mstrCSV_Write_File_Name

        ' Status 0 means a file was chosen and the rows are written. Statuses 1 and 2 show
        ' messages 21 and 23, and any other status is treated as a cancel and shows message 20.
        Select Case gobjCommDB.mintCSV_Write_Status
            Case 0
                If fncCSV_Write_Head() = True Then
                    If fncCSV_Write_Item() = True Then
                        'ファイル名称格納
                        With gobjCommDB
                            If .FncGET_MSG(27, 27) = True Then
                                Me.CntFP.mcntFPstrMsg = .mstrMsg_1
                            End If
                        End With
                        Call CntFP.cntsubFP_Disp(5)
                        gstrIniCSV_WRITE_PATHLast = gobjCommDB.mstrCSV_Write_Path
                    End If
                End If

            Case 1
                With gobjCommDB
                    If .FncGET_MSG(21, 21) = True Then
                        Me.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                    Call CntFP.cntsubFP_Disp(5)
                End With
            Case 2
                With gobjCommDB
                    If .FncGET_MSG(23, 23) = True Then
                        Me.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                    Call CntFP.cntsubFP_Disp(5)
                End With
            Case Else
                '処理をＣＡＮＣＥＬされました。
                With gobjCommDB
                    If .FncGET_MSG(20, 20) = True Then
                        Me.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                    Call CntFP.cntsubFP_Disp(5)
                End With
        End Select

    End Sub

    ''' <summary>
    ''' Writes the first line, the cleaned title followed by the program ID in parentheses, and then
    ''' the column-title row. It returns False at the first write that fails.
    ''' </summary>
    Private Function fncCSV_Write_Head() As Boolean

        Dim strOUTData As String

        Dim Rtn As Boolean                 '
        Dim intI As Integer

        strOUTData = Replace(Replace(gHeaderTitle, ChrW(&H3000), ""), " ", "") & "(" & gstrPGMID & ")" & vbCrLf
        ' Only this first write passes False as the second argument; the title row and the data
        ' rows pass True.
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, False, strOUTData) = True Then
            Rtn = fncCSV_Write_Title()
            If Rtn = True Then
                fncCSV_Write_Head = True
            Else
                fncCSV_Write_Head = False
                Exit Function
            End If

        Else
            With gobjCommDB
                'ＣＳＶファイルオープンエラー
                If .FncGET_MSG(20, 20) = True Then MsgBox(.mstrMsg_1, vbOKOnly)
            End With
            fncCSV_Write_Head = False
            Exit Function

        End If

    End Function

    ''' <summary>
    ''' Builds the column-title row from the eight header names of element 0 of gudt帳票ヘッダー項目Data,
    ''' each followed by a comma, so the row ends with a trailing comma.
    ''' </summary>
    Private Function fncCSV_Write_Title() As Boolean
        Dim strOUTData As String
        Dim strCSVData As String
        Dim intCNT As Integer

        strOUTData = ""

        With gudt帳票ヘッダー項目Data(0)
            strOUTData = strOUTData & .mstrHeaderNm1 & ","
            strOUTData = strOUTData & .mstrHeaderNm2 & ","
            strOUTData = strOUTData & .mstrHeaderNm3 & ","
            strOUTData = strOUTData & .mstrHeaderNm4 & ","
            strOUTData = strOUTData & .mstrHeaderNm5 & ","
            strOUTData = strOUTData & .mstrHeaderNm6 & ","
            strOUTData = strOUTData & .mstrHeaderNm7 & ","
            strOUTData = strOUTData & .mstrHeaderNm8 & ","
        End With

        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strOUTData) = True Then
            fncCSV_Write_Title = True
        Else
            With gobjCommDB
                'ＣＳＶファイルオープンエラー
                If .FncGET_MSG(20, 20) = True Then MsgBox(.mstrMsg_1, vbOKOnly)
            End With
            fncCSV_Write_Title = False
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' Writes one line for each element of gudtIDOTZ from index 1 upward whose mintERR is nonzero.
    ''' Element 0 is never written, and the progress bar counts against Length - 1.
    ''' </summary>
    Private Function fncCSV_Write_Item() As Boolean
        Dim intI As Integer
        Dim intKey_No As Integer     '画面項目№
        Dim strCSVData As String     '
        Dim strBuff As String        '
        Dim blnCSV_Status As Boolean

        intKey_No = 0
        fncCSV_Write_Item = True

        CntFP.mcntFPintPbar(0) = gudtIDOTZ.Length - 1
        CntFP.mcntFPintPbar(1) = 0
        Call CntFP.cntsubFP_Disp(6)

        For intI = 1 To gudtIDOTZ.Length - 1

            With gudtIDOTZ(intI)
                strCSVData = ""
                If .mintERR = 0 Then
                    '異常終了の場合が対象となる
                Else
                    ' The first column is the element's index in gudtIDOTZ, so line numbers in the
                    ' export have gaps wherever rows had no error.
                    strCSVData = strCSVData & Format$(intI, "#0") & ","
                    strCSVData = strCSVData & Format$(.mintSDATE, "#0") & ","
                    strCSVData = strCSVData & Format$(.mintTENPO, "#0") & ","

                    strCSVData = strCSVData & Format$(.mintSIIRE, "#0") & ","
                    strCSVData = strCSVData & Format$(.mintDENP, "#0") & ","
                    strCSVData = strCSVData & Format$(.mintGYO, "#0") & ","
                    strCSVData = strCSVData & Format$(.mlngJAN, "#0") & ","
                    ' Error kind 9 is labelled as an unprocessed error; every other nonzero kind
                    ' is labelled as a processing error.
                    If .mintERR = 9 Then
                        strCSVData = strCSVData & "未処理エラー,"
                    Else
                        strCSVData = strCSVData & "処理エラー,"
                    End If

                    strCSVData = strCSVData & .mstrErr & ","

                    ' The first failed write stops the export and returns False, leaving the
                    ' progress bar at the last written row.
                    If FncCSV_Write(strCSVData) = False Then
                        fncCSV_Write_Item = False
                        Exit Function
                    End If

                    CntFP.mcntFPintPbar(1) = intI
                    Call CntFP.cntsubFP_Disp(6)

                End If

            End With
        Next
        ' After the loop intI is one past the upper bound, so this sets the bar to its maximum.
        ' For example, Length 5 runs rows 1 to 4 and ends with intI = 5, so the bar is set to 4;
        ' Length 1 sets it to 0.
        CntFP.mcntFPintPbar(1) = intI - 1
        Call CntFP.cntsubFP_Disp(6)
        Me.CntFP.Refresh()

    End Function


    '***************************************************************************
    '*　機能：ＣＳＶ出力
    '***************************************************************************
    Private Function FncCSV_Write(ByVal strData As String) As Boolean

        ' Writes one data line through the shared writer, shows message 20 in a message box if the
        ' write fails, and returns the result.
        FncCSV_Write = True

        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strData) = True Then

        Else
            With gobjCommDB
                'ＣＳＶファイルオープンエラー
                If .FncGET_MSG(20, 20) = True Then MsgBox(.mstrMsg_1, vbOKOnly)
            End With
            FncCSV_Write = False
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Imports the selected CSV. It sets the error mode, checks the file, checks the lock dates,
    ''' runs FncCSV読込処理_GO and logs the counts, then reopens the file so it stays held. When the
    ''' file check fails, every stream whose lock flag is set is closed.
    ''' </summary>
    Private Function FncCSV読込処理() As Boolean
        Dim strMsg As String
        Dim dblNum As Double
        Dim strDate As String
        Dim strDATE_Start As String
        Dim strDATE_End As String
        Dim strDATE_ALL As String
        Dim strDATE_ALL_Dis As String
        Dim blnRtn As Boolean

        FncCSV読込処理 = True

        Me.CntFP.mcntFPstrMsg = "ＣＳＶファイル読込処理中です。"
        Call Me.CntFP.cntsubFP_Disp(5)
        Me.CntFP.Refresh()

        Call gobjCommDB.psbログ出力("読込処理開始しました。")

        ' With rbnERROff checked, the error type is 9, the same code the export labels as an
        ' unprocessed error; otherwise it is 1.
        If Me.rbnERROff.Checked = True Then
            gintERRType = 9
        Else
            gintERRType = 1
        End If

        'ロック状態を確認
        If FncFile_Check() = True Then
            '書込みデータファイルを閉じる
            Fs_READ.Close()

            If Fnc入力禁止日チェック処理() = False Then
                '開始日取得
                strDATE_Start = CStr(gintLockDate)

                ' gintLockDate must have at least eight digits in year-month-day order, or
                ' Substring throws.
                strDate = strDATE_Start.Substring(0, 4) & "/" & strDATE_Start.Substring(4, 2) & "/" & strDATE_Start.Substring(6, 2)

                Dim dtmDate As Date = CType(strDate, Date)

                ' The permitted range shown to the user starts the day after the lock date; the
                ' end date is formatted by inserting slashes into the eight-digit gintLockDateEnd.
                strDate = dtmDate.AddDays(1)

                strDATE_End = Format$(gintLockDateEnd, "0000/00/00")
                strDATE_ALL_Dis = "仕入ロック日 " & strDate & " ～ " & strDATE_End & " 以外のデータが含まれています。取り込みできません。"

                MessageBox.Show(strDATE_ALL_Dis, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                strDATE_ALL = "仕入ロック日 " & strDate & " ～ " & strDATE_End & " 以外のデータが含まれています。"
                Call gobjCommDB.psbログ出力(strDATE_ALL)

                FncCSV読込処理 = False
                Exit Function
            End If

            blnRtn = FncCSV読込処理_GO()

            Me.OkCountLabel.Text = Format$(gintOK_Co, "#0")
            Me.lblOKNG_Co.Text = Format$(gintOKNG_Co, "#0")
            Me.NgCountLabel.Text = Format$(gintNG_Co, "#0")

            Call gobjCommDB.psbログ出力("読込処理正常件数 ," & Format$(gintOK_Co, "#0") & "件")
            Call gobjCommDB.psbログ出力("読込処理処理エラー件数 ," & Format$(gintOKNG_Co, "#0") & "件")
            Call gobjCommDB.psbログ出力("読込処理未処理エラー件数 ," & Format$(gintNG_Co, "#0") & "件")

            ' File.Open with this overload shares nothing (FileShare.None), so other processes
            ' cannot open the import file while this form holds it.
            Fs_READ = File.Open(gstrReadFile, FileMode.Open, FileAccess.ReadWrite)
            gblnRead_File_Lock = True
        Else

            If gblnRead_File_Lock = True Then
                '書込みデータファイルを閉じる
                Fs_READ.Close()
                gblnRead_File_Lock = False
            End If

            If gblnOK_File_Lock = True Then
                Fs_OK.Close()
                gblnOK_File_Lock = False
            End If

            If gblnNG_File_Lock = True Then
                Fs_NG.Close()
                gblnNG_File_Lock = False
            End If

            FncCSV読込処理 = False
        End If
        ' The progress message is cleared on both branches; only the early lock-date exit above
        ' leaves it on the panel.
        Me.CntFP.mcntFPstrMsg = ""
        Call Me.CntFP.cntsubFP_Disp(5)
        Me.CntFP.Refresh()

    End Function

End Class
End Namespace
