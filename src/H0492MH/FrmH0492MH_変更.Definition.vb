' Turns the screen-definition record held in mXml画面定義, whose fields are comma-separated strings,
' into shared item-definition tables and globals. subXml_to_項目Data splits each field. It passes
' the parts either to sub各項目定義変換処理, which fills one gudt項目Data slot chosen by a fixed number, or
' to sub帳票ヘッダー項目定義変換処理 for the report header names. Position 0 of each split line is never read;
' the values start at position 1. gintMaxColumn is shared state: it is cleared partway through and
' then raised by each enabled item, so the title slot, filled before the reset, does not count
' toward it.
Option Strict Off
Option Explicit On

Namespace H0492MH
Partial Public Class FrmH0492MH_変更
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each member holds one raw comma-separated definition line. The parsing code reads position 1
    ''' as a name and, for item lines, positions 2 to 7 as integer settings, while Xmlプリンター is used
    ''' whole without splitting.
    ''' </summary>
    Structure XmlData
        Dim Xml名称 As String                       '//名称
        Dim Xmlタイトル As String                   '//タイトル
        Dim Xml種別 As String                       '//種別
        Dim Xmlヘダー As String                     '//帳票ヘッダー
        Dim Xml処理日付 As String                       '//処理日付
        Dim Xml店舗 As String                       '//店舗
        Dim Xml移動店舗 As String                       '//移動店舗
        Dim Xml区分 As String                       '//区分
        Dim Xml伝票日付 As String                   '//伝票日付
        Dim Xml伝票番号 As String                   '//伝票番号
        Dim Xml行番号 As String                     '//行番号
        Dim Xml担当者 As String                     '//担当者
        Dim Xml仕入先 As String                    '//仕入先
        Dim Xmlメーカー As String                   '//メーカー
        Dim Xml部門 As String                       '//部門
        Dim Xml移動部門 As String                   '//移動部門
        Dim Xml商品 As String                    '//商品
        Dim Xml委託 As String    '//委託
        Dim Xml税区分 As String
        Dim Xml数量 As String
        Dim Xml原価 As String                      '//原価
        Dim Xml原価S As String                      '//原価S
        Dim Xml売価 As String                       '//売価
        Dim Xml売価S As String                       '//売価S
        Dim Xml原価合計 As String                   '//原価合計
        Dim Xml原価合計S As String                  '//原価合計S
        Dim Xml売価合計 As String                   '//売価合計
        Dim Xml売価合計S As String                 '//売価合計S
        Dim Xml振替区分 As String                   '//振替区分 
        Dim Xml備考 As String 　　　'//備考
        Dim Xml入荷日付 As String 　　　'//入荷日付
        Dim Xml品番 As String
        Dim Xmlカラー As String
        Dim Xmlサイズ As String
        Dim Xml季節 As String
        Dim Xmlカラー名称 As String
        Dim Xmlサイズ名称 As String
        Dim Xml在庫更新 As String
        Dim Xml振替種別 As String
        Dim Xml読込ファイル As String
        Dim Xml正常ファイル As String
        Dim Xmlエラーファイル As String
        Dim Xml帳票ヘッダーA As String
        Dim Xmlプリンター As String　'//プリンター
    End Structure


    '//-----　ＸＭＬ　各項目定義変換処理　（Start）------------------------------------------------------------
    '=====================================================================================
    ' ProcName      : subXml_to_項目Data
    ' Parameter     : 
    ' Description   : 各項目定義変換処理
    ' Create        : 
    '=====================================================================================
    Public Sub subXml_to_項目Data()

        Dim strData() As String


        ' The later sub各項目定義変換処理 call for slot 0 replaces this value with position 3 of the title
        ' line.
        gudt項目Data(0).intColam = 14                       '//最大項目を仮設定

        ' Only position 1 is read and trimmed; a line without a comma gives a one-element array,
        ' and strData(1) then throws IndexOutOfRangeException.
        strData = Split(mXml画面定義.Xml名称, ",")
        gstrH0492MTTitle = Trim(strData(1))                 '//プログラムタイトル

        strData = Split(mXml画面定義.Xmlタイトル, ",")
        gHeaderTitle = Trim(strData(1))                     '//ヘダータイトル


        '-- 1行目 必須項目 
        strData = Split(mXml画面定義.Xml種別, ",")
        ' CInt throws InvalidCastException if position 2 is not numeric, for example when it is
        ' empty.
        gint1LineFlag = CInt(strData(2))                      '//1行入力可
        gstr種別 = Trim(strData(1))

        '-- 2行目 必須項目 
        strData = Split(mXml画面定義.Xmlヘダー, ",")
        gint2LineFlag = CInt(strData(2))                      '//2行入力可


        ' The title line is split again so it also fills item slot 0. This must stay before
        ' gintMaxColumn is cleared; otherwise slot 0's column would be counted in the maximum.
        strData = Split(mXml画面定義.Xmlタイトル, ",")
        Call sub各項目定義変換処理(strData, 0)                    '//システム日付(0)


        ' From here on each enabled item raises gintMaxColumn to its own column. After the last
        ' call it holds the largest column among the enabled items set below, and it stays 0 if
        ' none is enabled.
        gintMaxColumn = 0                                     '//------最大項目数　クリア

        ' Slot numbers are fixed and not contiguous, so each field must stay paired with its
        ' number; this method leaves slots such as 1, 4, 6 and 8 untouched.
        strData = Split(mXml画面定義.Xml処理日付, ",")
        Call sub各項目定義変換処理(strData, 2)               '//処理日付(2)


        strData = Split(mXml画面定義.Xml店舗, ",")
        Call sub各項目定義変換処理(strData, 3)                         '//拡張店舗

        strData = Split(mXml画面定義.Xml区分, ",")
        Call sub各項目定義変換処理(strData, 5)                        '//区分

        strData = Split(mXml画面定義.Xml伝票日付, ",")
        Call sub各項目定義変換処理(strData, 7)                  '//伝票日付

        strData = Split(mXml画面定義.Xml伝票番号, ",")
        Call sub各項目定義変換処理(strData, 9)                  '//伝票番号

        strData = Split(mXml画面定義.Xml行番号, ",")
        Call sub各項目定義変換処理(strData, 10)                    '//行番号

        strData = Split(mXml画面定義.Xml担当者, ",")
        Call sub各項目定義変換処理(strData, 12)                '//担当者

        strData = Split(mXml画面定義.Xml仕入先, ",")
        Call sub各項目定義変換処理(strData, 13)                 '//仕入先

        strData = Split(mXml画面定義.Xmlメーカー, ",")
        Call sub各項目定義変換処理(strData, 14)                '//メーカー

        strData = Split(mXml画面定義.Xml部門, ",")
        Call sub各項目定義変換処理(strData, 15)                   '//拡張部門

        strData = Split(mXml画面定義.Xml移動部門, ",")
        Call sub各項目定義変換処理(strData, 16)                '//移動部門

        strData = Split(mXml画面定義.Xml商品, ",")
        Call sub各項目定義変換処理(strData, 17)                '//商品

        strData = Split(mXml画面定義.Xml委託, ",")
        Call sub各項目定義変換処理(strData, 18)          '//委託

        strData = Split(mXml画面定義.Xml税区分, ",")
        Call sub各項目定義変換処理(strData, 19)          '//税区分


        strData = Split(mXml画面定義.Xml数量, ",")
        Call sub各項目定義変換処理(strData, 20)        '//数量

        strData = Split(mXml画面定義.Xml原価, ",")
        Call sub各項目定義変換処理(strData, 21)               '//原価

        strData = Split(mXml画面定義.Xml原価S, ",")
        Call sub各項目定義変換処理(strData, 22)             '//原価S


        strData = Split(mXml画面定義.Xml売価, ",")
        Call sub各項目定義変換処理(strData, 23)                '//売価


        strData = Split(mXml画面定義.Xml売価S, ",")
        Call sub各項目定義変換処理(strData, 24)               '//売価S

        strData = Split(mXml画面定義.Xml原価合計, ",")
        Call sub各項目定義変換処理(strData, 25)               '//原価合計

        strData = Split(mXml画面定義.Xml原価合計S, ",")
        Call sub各項目定義変換処理(strData, 26)             '//原価合計S


        strData = Split(mXml画面定義.Xml売価合計, ",")
        Call sub各項目定義変換処理(strData, 27)                '//売価合計


        strData = Split(mXml画面定義.Xml売価合計S, ",")
        Call sub各項目定義変換処理(strData, 28)               '//売価合計S

        strData = Split(mXml画面定義.Xml振替区分, ",")
        Call sub各項目定義変換処理(strData, 29)               '//振替区分

        strData = Split(mXml画面定義.Xml備考, ",")
        Call sub各項目定義変換処理(strData, 31)               '//備考

        strData = Split(mXml画面定義.Xml在庫更新, ",")
        Call sub各項目定義変換処理(strData, 32)               '//在庫更新

        strData = Split(mXml画面定義.Xml入荷日付, ",")
        Call sub各項目定義変換処理(strData, 33)               '//入荷日付


        strData = Split(mXml画面定義.Xml品番, ",")
        Call sub各項目定義変換処理(strData, 42)   '//品番


        strData = Split(mXml画面定義.Xmlカラー, ",")
        Call sub各項目定義変換処理(strData, 43)   '//カラー

        strData = Split(mXml画面定義.Xmlサイズ, ",")
        Call sub各項目定義変換処理(strData, 44)   '//サイズ

        strData = Split(mXml画面定義.Xml季節, ",")
        Call sub各項目定義変換処理(strData, 45)   '//季節

        strData = Split(mXml画面定義.Xmlカラー名称, ",")
        Call sub各項目定義変換処理(strData, 46)   '//カラー名称

        strData = Split(mXml画面定義.Xmlサイズ名称, ",")
        Call sub各項目定義変換処理(strData, 47)   '//サイズ名称

        strData = Split(mXml画面定義.Xml振替種別, ",")
        Call sub各項目定義変換処理(strData, 48)   '//振替種別

        ' Slots 201 to 203 lie far past the item slots, so gudt項目Data needs at least 204 entries,
        ' or this call throws IndexOutOfRangeException.
        strData = Split(mXml画面定義.Xml読込ファイル, ",")
        Call sub各項目定義変換処理(strData, 201)   '//読込ファイル

        strData = Split(mXml画面定義.Xml正常ファイル, ",")
        Call sub各項目定義変換処理(strData, 202)   '//正常ファイル

        strData = Split(mXml画面定義.Xmlエラーファイル, ",")
        Call sub各項目定義変換処理(strData, 203)   '//エラーファイル

        strData = Split(mXml画面定義.Xml帳票ヘッダーA, ",")
        ' Only header slot 0 is filled, from positions 1 to 30 of the header line.
        Call sub帳票ヘッダー項目定義変換処理(strData, 0)   '//帳票ヘッダー項目定義変換処理


        ' Copied as-is, with no split or trim, unlike the other fields read here.
        gstrPrinterNm = mXml画面定義.Xmlプリンター                       '//プリンター取得

    End Sub

    '=====================================================================================
    ' ProcName      : sub各項目定義変換処理
    ' Parameter     : 
    ' Description   : 変換する項目定義を設定
    ' Create        : 
    '=====================================================================================
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        ' Fills one slot from a split line. Position 1 becomes the trimmed name and positions 2 to
        ' 7 become integers through CInt, so the line needs at least eight parts with numeric
        ' values in 2 to 7. Otherwise IndexOutOfRangeException or InvalidCastException stops the
        ' whole load at this item.
        With gudt項目Data(intI)
            .strName = Trim(strData(1))                                     '//名称
            .intFlag = CInt(strData(2))                                     '//////-------使用
            .intColam = CInt(strData(3))                                    '//////-------カラム
            .intCheck = CInt(strData(4))                                    '//////-------ﾁｪｯｸ
            .intNumeric = CInt(strData(5))                                  '//////-------表示形式
            .intZero = CInt(strData(6))                                     '//////-------ゼロ表示
            .intByte = CInt(strData(7))                                     '//////-------バイト数（固定設定のため無効）
            ' Only items whose intFlag is above zero count toward the maximum. For example, with
            ' gintMaxColumn at 5, an enabled item with intColam 8 raises it to 8, while a disabled
            ' item with intColam 20 leaves it at 5.
            If .intFlag > 0 Then
                If .intColam > gintMaxColumn Then gintMaxColumn = .intColam '//////-------最大項目数取得
            End If
        End With
    End Sub

    '=====================================================================================
    ' ProcName      : ConvertCommandDefinition
    ' Parameter     : 
    ' Description   : 変換するコマンドを設定
    ' Create        : 
    '=====================================================================================
    Private Sub ConvertCommandDefinition(ByVal strData() As String)
    End Sub

    '=====================================================================================
    ' ProcName      : sub帳票ヘッダー項目定義変換処理
    ' Parameter     : 
    ' Description   : 変換する項目定義を設定
    ' Create        : 
    '=====================================================================================
    Private Sub sub帳票ヘッダー項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        ' Copies positions 1 to 30 untrimmed, so spaces around the commas stay in the header
        ' names. The line must split into at least 31 parts, or indexing past the end of strData
        ' throws IndexOutOfRangeException.
        With gudt帳票ヘッダー項目Data(intI)
            .mstrHeaderNm1 = strData(1)
            .mstrHeaderNm2 = strData(2)
            .mstrHeaderNm3 = strData(3)
            .mstrHeaderNm4 = strData(4)
            .mstrHeaderNm5 = strData(5)
            .mstrHeaderNm6 = strData(6)
            .mstrHeaderNm7 = strData(7)
            .mstrHeaderNm8 = strData(8)
            .mstrHeaderNm9 = strData(9)
            .mstrHeaderNm10 = strData(10)
            .mstrHeaderNm11 = strData(11)
            .mstrHeaderNm12 = strData(12)
            .mstrHeaderNm13 = strData(13)
            .mstrHeaderNm14 = strData(14)
            .mstrHeaderNm15 = strData(15)
            .mstrHeaderNm16 = strData(16)
            .mstrHeaderNm17 = strData(17)
            .mstrHeaderNm18 = strData(18)
            .mstrHeaderNm19 = strData(19)
            .mstrHeaderNm20 = strData(20)
            .mstrHeaderNm21 = strData(21)
            .mstrHeaderNm22 = strData(22)
            .mstrHeaderNm23 = strData(23)
            .mstrHeaderNm24 = strData(24)
            .mstrHeaderNm25 = strData(25)
            .mstrHeaderNm26 = strData(26)
            .mstrHeaderNm27 = strData(27)
            .mstrHeaderNm28 = strData(28)
            .mstrHeaderNm29 = strData(29)
            .mstrHeaderNm30 = strData(30)



        End With
    End Sub

End Class

End Namespace
