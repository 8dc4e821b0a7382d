Option Strict Off
Option Explicit On

Namespace H0492MH
Partial Public Class CsvImportForm
    Inherits System.Windows.Forms.Form

    Private Function Fnc入力禁止日チェック処理() As Boolean
        Dim strDataWrk As String '------Sting型のData--
        Dim ReadData As System.IO.StreamReader
        Dim lngLine As Integer
        Dim BlnRet As Boolean

        Fnc入力禁止日チェック処理 = True

        ReadData = New System.IO.StreamReader(gstrReadFile, System.Text.Encoding.Default)
        lngLine = 0
        '-----------------------------------------------------------------------------
        '   シーケンシャルファイル読込
        '-----------------------------------------------------------------------------
        Do While ReadData.Peek <> -1
            ' The line counter counts every physical line, including skipped header lines, so the
            ' header tests below compare against raw line positions.
            strDataWrk = ReadData.ReadLine()
            '-----------------------------------------------------------------------------
            '   弥生取込
            '-----------------------------------------------------------------------------
            lngLine = lngLine + 1

            If lngLine = 1 Then
                If gint1LineFlag + gint2LineFlag = 0 Then   'Uwork
                    BlnRet = FncDate_check(strDataWrk)
                    If BlnRet = False Then
                        Fnc入力禁止日チェック処理 = False
                    End If
                End If
            ElseIf lngLine = 2 Then '0166 20121119
                If gint1LineFlag + gint2LineFlag <= 1 Then  'UPPO仮
                    BlnRet = FncDate_check(strDataWrk)
                    If BlnRet = False Then
                        Fnc入力禁止日チェック処理 = False
                    End If
                End If
            ElseIf lngLine > 2 Then
                BlnRet = FncDate_check(strDataWrk)

                If BlnRet = False Then
                    Fnc入力禁止日チェック処理 = False
                End If
            End If
            ' Stops reading at the first failing line, so the function reports only whether a
            ' failure exists, not how many.
            If Fnc入力禁止日チェック処理 = False Then Exit Do
        Loop    '到達点
        ReadData.Close()                    'ファイル資源消去

    End Function


    '-----------------------------------------------------------------------------
    '   機能 :データチェック
    '   返送値 True: Ok    False:NG
    '-----------------------------------------------------------------------------
    Private Function FncDate_check(ByVal strData As String) As Boolean
        Dim strRec() As String
        Dim intDate As Integer

        ' Checks the columns mapped to item 2 and item 7 against the lock window. The date check
        ' for an item is skipped when its enable flag is True or gintLockDate is not positive. A
        ' value passes only when it is greater than gintLockDate and not greater than
        ' gintLockDateEnd. Example: with limits 100 and 200, a value of 100 fails, 150 passes and
        ' 201 fails.
        FncDate_check = True

        Try
            ' Split does no quote handling, so a quoted field containing a comma moves every later
            ' column one place to the right.
            strRec = Split(strData, ",")

            ' Each column is read only after its guard, so a row too short for item 2 or item 7,
            ' or an item with column 0, skips that item's check.
            If gudt項目Data(2).intColam <> 0 And strRec.Length >= gudt項目Data(2).intColam Then                     'NULL設定日付 2014/04/20
                intDate = CInt(Val(strRec(gudt項目Data(2).intColam - 1)))
                If gblnEnableLockDate_SDate = False And 0 < gintLockDate Then    '2014/02/04

                    ' Val reads only the leading numeric part, so "150abc" becomes 150. Text that
                    ' is not numeric becomes 0 and fails whenever gintLockDate is positive.
                    If CInt(Val(strRec(gudt項目Data(2).intColam - 1))) <= gintLockDate Or _
                        CInt(Val(strRec(gudt項目Data(2).intColam - 1))) > gintLockDateEnd Then
                        FncDate_check = False
                    End If
                End If
            End If

            If gudt項目Data(7).intColam <> 0 And strRec.Length >= gudt項目Data(7).intColam Then                     'NULL設定日付 2014/04/20
                intDate = CInt(Val(strRec(gudt項目Data(7).intColam - 1)))
                If gblnEnableLockDate_DDate = False And 0 < gintLockDate Then    '2014/02/04

                    If CInt(Val(strRec(gudt項目Data(7).intColam - 1))) <= gintLockDate Or _
                        CInt(Val(strRec(gudt項目Data(7).intColam - 1))) > gintLockDateEnd Then
                        FncDate_check = False
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception, such as CInt overflowing on a very large number, makes the whole line
            ' fail.
            FncDate_check = False
        End Try
    End Function

    Private Function FncCSV読込処理_GO() As Boolean

        Dim strDataWrk As String '------Sting型のData--

        Dim ReadData As System.IO.StreamReader
        Dim lngLine As Integer
        Dim intFLine As Integer = 0

        FncCSV読込処理_GO = True


        ReadData = New System.IO.StreamReader(gstrReadFile, System.Text.Encoding.Default)
        lngLine = 0
        ' Resets the counters and shrinks gudtIDOTZ to one element. Index 0 is never used for a
        ' row, because intFLine is 1 for the first data row.
        gintOK_Co = 0
        gintOKNG_Co = 0
        gintNG_Co = 0
        intFLine = 0
        ReDim gudtIDOTZ(0)

        ' The progress maximum is taken from the text already shown in lblRead_Co, so that label
        ' must be filled before this runs.
        CntFP.mcntFPintPbar(0) = Trim(lblRead_Co.Text)
        CntFP.mcntFPintPbar(1) = 0
        CntFP.cntsubFP_Disp(6)
        CntFP.Refresh()

        '-----------------------------------------------------------------------------
        '   シーケンシャルファイル読込
        '-----------------------------------------------------------------------------
        Do While ReadData.Peek <> -1
            strDataWrk = ReadData.ReadLine()
            Dim strRec() As String = Split(strDataWrk, ",")
            '-----------------------------------------------------------------------------
            '   弥生取込
            '-----------------------------------------------------------------------------
            lngLine = lngLine + 1

            If lngLine = 1 Then
                'UworkとUPPO
                If gint1LineFlag > 0 And lngLine = 1 And gstr種別 <> "" Then
                    If Trim(strRec(0)) = Trim(gstr種別) Then

                    Else
                        MsgBox("ファイルの種別が違います。")
                        FncCSV読込処理_GO = False
                        Exit Do
                    End If
                End If

                '1行目がレコードなし
                If gint1LineFlag > 0 Or gint2LineFlag > 0 Then
                Else
                    intFLine = intFLine + 1
                    If FncCSV_Data_処理(strDataWrk, intFLine) = False Then


                    End If
                End If

            ElseIf lngLine = 2 Then
                'Uworkとuppo
                If gint1LineFlag > 0 And gint2LineFlag > 0 Then
                Else
                    intFLine = intFLine + 1
                    If FncCSV_Data_処理(strDataWrk, intFLine) = False Then


                    End If
                End If

            ElseIf lngLine > 2 Then
                intFLine = intFLine + 1
                If FncCSV_Data_処理(strDataWrk, intFLine) = False Then


                End If
            End If
            '---COUNT UP----------------------------------------------------------------
            If intFLine Mod 100 = 0 Then
                OkCountLabel.Text = Format(gintOK_Co, "#,##0")
                lblOKNG_Co.Text = Format(gintOKNG_Co, "#,##0")
                NgCountLabel.Text = Format(gintNG_Co, "#,##0")
                OkCountLabel.Refresh()
                lblOKNG_Co.Refresh()
                NgCountLabel.Refresh()

            End If
            ' The progress position is updated on every physical line.
            CntFP.mcntFPintPbar(1) = intFLine
            CntFP.cntsubFP_Disp(6)

        Loop    '到達点

        ReadData.Close()                    'ファイル資源消去

        ' The final update shows counts that did not land on a multiple of 100.
        OkCountLabel.Text = Format(gintOK_Co, "#,##0")
        lblOKNG_Co.Text = Format(gintOKNG_Co, "#,##0")
        NgCountLabel.Text = Format(gintNG_Co, "#,##0")
        OkCountLabel.Refresh()
        lblOKNG_Co.Refresh()
        NgCountLabel.Refresh()

    End Function

    '-----------------------------------------------------------------------------
    '機能　：CSV読込処理⇒データ有り
    '      ：
    '　戻値：True --> 読込開始
    '      ：False --> 読込中止
    '-----------------------------------------------------------------------------
    Private Function FncCSV_Data_処理(ByVal strData As String, ByVal intLine As Integer) As Boolean

        Dim intI1 As Integer
        Dim intI2 As Integer
        Dim blnRet As Boolean

        ' ReDim Preserve grows gudtIDOTZ so that index intLine exists and keeps earlier rows. Each
        ' data row therefore gets the slot matching its data-row number.
        FncCSV_Data_処理 = True
        ReDim Preserve gudtIDOTZ(intLine)
        '-----------------------------------------------------------------------------
        '   データ項目チェック
        '-----------------------------------------------------------------------------
        Dim strRec() As String = Split(strData, ",")
        ' A row with fewer fields than gintMaxColumn gets no field checks; instead slots 92 and 91
        ' are set, slot 91 with the actual field count. Fields beyond gintMaxColumn are ignored.
        If strRec.Length < gintMaxColumn Then 'KOTAI TUIKA
            FncCSV_Data_Set(intLine, 92, "9")
            FncCSV_Data_Set(intLine, 91, "全体長(" & strRec.Length & ")")
            FncCSV_Data_処理 = False
        Else
            gudtIDOTZ(intLine).mintSIIRE = gintKoteiSiire
            '-----------------------------------------------------------------------------
            '   項目マスターの項目確認
            '   2014/04
            '-----------------------------------------------------------------------------
            For intI1 = 0 To gintMaxColumn - 1
                ' For each column, this scans item definitions 2 to 150 whose flag is 1 and whose
                ' 1-based column matches the column. Example: an item with intColam 3 is checked
                ' against strRec(2). Double quotes are removed from the field before the check.
                For intI2 = 2 To 150
                    If gudt項目Data(intI2).intFlag = 1 Then
                        If gudt項目Data(intI2).intColam = (intI1 + 1) Then
                            blnRet = FncCSV_Data_Check_Main(intLine, intI2, Replace(strRec(intI1), """", ""))
                            If blnRet = False Then
                                FncCSV_Data_処理 = False
                                Exit For
                            End If
                        End If
                    End If
                Next intI2
                If FncCSV_Data_処理 = False Then Exit For
            Next intI1
        End If

        '根拠
        If gudtIDOTZ(intLine).mintERR = 0 Then
            ' When mintERR is still 0, the follow-up routines run in order and the row counts as
            ' OK. subBUMON_Data_GET runs only when mintTAXKUBN is 9. A mintERR of 1 is counted in
            ' gintOKNG_Co, and any other nonzero value in gintNG_Co.
            Call subSyohn_Data_GET(intLine)
            If gudtIDOTZ(intLine).mintTAXKUBN = 9 Then
                Call subBUMON_Data_GET(intLine)
            End If

            Call subDKINUKIN_SYORI(intLine)
            gintOK_Co = gintOK_Co + 1       '追加      0130    20121019
        Else
            If gudtIDOTZ(intLine).mintERR = 1 Then      'ADD 0130 20121019
                gintOKNG_Co = gintOKNG_Co + 1
            Else
                gintNG_Co = gintNG_Co + 1
            End If
        End If
    End Function

    Private Function FncCSV_Data_Check_Main(ByVal intLine As Integer, ByVal intXml As Integer, ByVal strData As String) As Boolean
        Dim intByte As Integer
        Dim intNumeric As Integer
        Dim intZero As Integer
        Dim intNull As Integer
        Dim strName As String

        ' Loads the rules for item intXml from gudt項目Data. A value that passes is stored under
        ' intXml. A failure writes "1" to slot 90 and the item name with a suffix to slot 91: (N)
        ' for not numeric, (Z) for zero when zero is disallowed, and (B) for too large. The tests
        ' run in that order, so only the first failure is recorded. The return value is set only
        ' to True here.
        FncCSV_Data_Check_Main = True

        strName = Trim(gudt項目Data(intXml).strName)
        intNumeric = gudt項目Data(intXml).intNumeric
        intZero = gudt項目Data(intXml).intZero
        intByte = gudt項目Data(intXml).intByte
        intNull = gudt項目Data(intXml).intNull

        ' VB treats an empty string as equal to Nothing, so an empty field takes this branch. If
        ' the item is optional, it is stored as " " or "0". If it is required, it is marked "(Nu)".
        If strData = Nothing Then
            If intNull = 0 Then
                If intNumeric = 0 Then
                    strData = " "
                Else
                    strData = "0"
                End If
                FncCSV_Data_Set(intLine, intXml, strData)
            Else
                FncCSV_Data_Set(intLine, 90, "1")  '必須エラー
                FncCSV_Data_Set(intLine, 91, strName & "(Nu)")    '必須エラー

            End If
        Else
            '-----------------------------------------------------------------------------
            '   データ属性チェック
            '-----------------------------------------------------------------------------
            '機能    : データタイプチェック
            '   数値　Numeric
            '   戻り値 True: Ok    False:NG
            '-----------------------------------------------------------------------------
            '数字チェック
            If FncNumeric_check(strData, intNumeric) = True Then
                'オール０チェック
                If FncZero_check(strData, intZero, intNumeric) = True Then
                    'バイトチェック
                    If FncByte_check(strData, intByte, intNumeric) = True Then
                        ' The stored value is the quote-stripped text as received, not the parsed
                        ' number.
                        FncCSV_Data_Set(intLine, intXml, strData)
                    Else
                        FncCSV_Data_Set(intLine, 90, "1")  '必須エラー
                        FncCSV_Data_Set(intLine, 91, strName & "(B)")    '必須エラー
                    End If     'バイトチェック

                Else
                    FncCSV_Data_Set(intLine, 90, "1")  '必須エラー
                    FncCSV_Data_Set(intLine, 91, strName & "(Z)")    '必須エラー
                End If  'zero
            Else
                FncCSV_Data_Set(intLine, 90, "1")  '必須エラー
                FncCSV_Data_Set(intLine, 91, strName & "(N)")    '必須エラー
            End If  ' 数字チェック

        End If

    End Function

    '-----------------------------------------------------------------------------
    '機能　：数字チェック
    '　戻値：True --> OK
    '      ：False --> NG
    '-----------------------------------------------------------------------------
    Private Function FncNumeric_check(ByVal strData As String, ByVal intNumeric As Integer) As Boolean
        ' Only items with intNumeric 1 are tested. Signed and decimal text such as "-3.5" passes
        ' IsNumeric.
        FncNumeric_check = True

        If intNumeric = 1 Then
            If IsNumeric(strData) = True Then
            Else
                FncNumeric_check = False
            End If
        End If
    End Function

    '-----------------------------------------------------------------------------
    '機能　：全ゼロチェック
    '　戻値：True --> OK
    '      ：False --> NG
    '-----------------------------------------------------------------------------
    Private Function FncZero_check(ByVal strData As String, ByVal intZero As Integer, ByVal intNumeric As Integer) As Boolean
        ' Runs only after the numeric test has passed, so CDec receives text that IsNumeric
        ' accepted. When intZero is 1, text such as "0.00" or "-0" fails.
        FncZero_check = True

        If intNumeric = 1 Then
            If intZero = 1 Then
                If CDec(strData) = 0 Then
                    FncZero_check = False
                End If
            End If
        End If

    End Function

    '-----------------------------------------------------------------------------
    '機能　：バイト数チェック
    '　戻値：True --> OK
    '      ：False --> NG
    '-----------------------------------------------------------------------------
    Private Function FncByte_check(ByVal strData As String, ByVal intByte As Integer, ByVal intnumeric As Integer) As Boolean

        Dim intMAX As Integer
        Dim longMAX As Long
        '2013/08/02 String型の場合はバイト数で判断するよう修正 Start


        FncByte_check = True
        ' Text items are measured in Shift_JIS bytes, so a full-width character counts as 2. With
        ' intByte 10, five full-width characters pass and six fail.
        If intnumeric = 0 Then
            intMAX = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(strData)
            If intMAX > intByte Then
                FncByte_check = False
            End If
        Else
            ' For numeric items, intByte is a digit count. Example: intByte 3 gives a limit of
            ' 999, so both 1000 and 999.5 fail. Negative values are never rejected by this test.
            longMAX = (Math.Pow(10, intByte) - 1)
            If CDec(strData) > longMAX Then
                FncByte_check = False
            End If
        End If
    End Function
    '2013/08/02 String型の場合はバイト数で判断するよう修正 End


End Class
End Namespace
