' Maps CSV fields one at a time onto a row's import record, then fills in whatever prices and
' totals the file left out. FncCSV_Data_Set is given a row index, an item number and the raw text.
' It stores the trimmed value in gudtIDOTZ(row) and checks it when the item's check flag is 1. A
' failed check sets mintERR and appends to mstrErr instead of stopping. Several checks read fields
' set by other items (kind, store, count, colour number), so the outcome depends on the order in
' which items arrive. subDKINUKIN_SYORI works on a row whose count, prices, department, tax kind
' and slip date are already stored.
Option Strict Off
Option Explicit On

Namespace H0492MH
Partial Public Class CsvImportForm
	Inherits System.Windows.Forms.Form
	
	'
	'機能　：　データ設定
	'
	'
	
	Private Function FncCSV_Data_Set(ByVal intLine As Integer, ByVal intXml As Integer, ByVal strData As String) As Boolean
		
		Dim strKoume As String
		Dim intCheck As Integer
		
		' The result is set to True and never changed, so callers learn of failures only through
		' mintERR and mstrErr on the row.
		FncCSV_Data_Set = True
		
		' Items from 90 up have no entry in the item table, so they keep an empty name and a check
		' flag of 0.
		strKoume = ""
		intCheck = 0
		
		'別段処理
		If intXml >= 90 Then
			
		Else
			strKoume = Trim(gudt項目Data(intXml).strName)
			intCheck = gudt項目Data(intXml).intCheck
		End If
		
		' Every branch writes into this one row record. Each error appends ",name(detail)", so
		' with name Store and value 15 an empty message becomes ",Store(15)".
		With gudtIDOTZ(intLine)
			
			Select Case intXml
				Case 2 '伝票日付
					' Here the trimmed text is assigned without CInt, leaving any conversion to
					' Option Strict Off's implicit rules. Items that use CInt or CLng raise an
					' exception on non-numeric text, and this function does not catch it.
					.mintSDATE = Trim(strData)
					
					If intCheck = 1 Then
						If FncDate_check(.mintSDATE) = False Then
							'エラー処理
							.mintERR = 9
							' Errors on items 2, 3, 4, 5 and 33 use the fixed code 9, while most
							' other items use gintERRType.
							.mstrErr = .mstrErr & "," & strKoume & "(DATE)"
						End If
					End If
					' When item 7's flag is 0, the delivery date follows the slip date. If item 7
					' is read later, it overwrites this copy.
					If gudt項目Data(7).intFlag = 0 Then
						.mintDDATE = .mintSDATE
					End If
					
				Case 3 '店舗
					.mintTENPO = Trim(strData)
					
					If intCheck = 1 Then
						If FncTenpo_Check(.mintTENPO) = False Then
							'エラー処理
							.mintERR = 9
							.mstrErr = .mstrErr & "," & strKoume & "(" & .mintTENPO & ")"
						End If
					End If
					
				Case 4 'DSP AREA
					.mintATEN = Trim(strData)
					
					' This reads the kind stored by item 5, so the rule uses this row's kind only
					' if item 5 came first. Kinds 1 and 2 need a non-zero store, kinds 3, 4, 11,
					' 12 and 51 need zero, and other kinds are not checked.
					Select Case .mintKUBN
						Case 1, 2 'データ種別が直仕入、直納品の場合
							If .mintATEN = 0 Then
								'エラー処理
								.mintERR = 9
								.mstrErr = .mstrErr & "," & strKoume & "(" & .mintATEN & ")"
							ElseIf intCheck = 1 Then
								If FncTenpo_Check(.mintATEN) = False Then
									.mintERR = 9
									.mstrErr = .mstrErr & "," & strKoume & "(" & .mintATEN & ")"
								End If
							End If
							
						Case 3, 4, 11, 12, 51 'データ種別が返品、同一２５２,同一３３１,棚残り、相殺の場合
							If .mintATEN = 0 Then
								
							Else
								'エラー処理
								.mintERR = 9
								.mstrErr = .mstrErr & "," & strKoume & "(" & .mintATEN & ")"
							End If
					End Select
					
					
				Case 5 '区分
					.mintKUBN = Trim(strData)
					
					' Only kinds 11 and 12 pass; every other value is flagged.
					Select Case .mintKUBN
						Case 11, 12
						Case Else
							'エラー処理
							.mintERR = 9
							.mstrErr = .mstrErr & "," & strKoume & "(C)"
					End Select
					
				Case 7 '納品日付
					.mintDDATE = Trim(strData)
					
					If intCheck = 1 Then
						If FncDate_check(.mintDDATE) = False Then
							'エラー処理
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strKoume & "(DATE)"
						End If
					End If
					
				Case 9 '伝区
					.mintDENP = CInt(Trim(strData))
					
				Case 10 '行番号
					.mintGYO = CInt(Trim(strData))
					
				Case 12 '担当
					.mlngTANTO = CLng(Trim(strData))
					
					If intCheck = 1 Then
						If FncTanto_Check(.mlngTANTO) = False Then
							'エラー処理
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strKoume & "(" & .mlngTANTO & ")"
						End If
					End If
					
				Case 13 '仕入先コード
					.mintSIIRE = CInt(Trim(strData))
					
					If intCheck = 1 Then
						If FncSiire_Check(.mintSIIRE) = False Then
							'エラー処理
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strKoume & "(" & .mintSIIRE & ")"
						End If
					End If
					
				Case 14 'ＭＡＫ
					.mintMaker = CInt(Trim(strData))
					
					If intCheck = 1 Then
						If FncMaker_Check(.mintMaker) = False Then
							'エラー処理
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strKoume & "(" & .mintMaker & ")"
						End If
					End If
					
				Case 15 '部門
					.mintBUMON = CInt(Trim(strData))
					
					If intCheck = 1 Then
						If FncBumon_Check(.mintBUMON) = False Then
							'エラー処理
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strKoume & "(" & .mintBUMON & ")"
						End If
					End If
					
					' Items 15 and 16 mirror each other: whichever is read while the other's flag
					' is 0 is copied across.
					If gudt項目Data(16).intFlag = 0 Then
						.mintABUMON = .mintBUMON
					End If
					
				Case 16 'Ａ部門
					.mintABUMON = CInt(Trim(strData))
					
					' For kinds 1 to 4, zero is always an error, and a non-zero value is looked up
					' only when checking is on. Every other kind must have 0.
					Select Case .mintKUBN
						Case 1, 2, 3, 4
							If .mintABUMON = 0 Then
								'エラー処理
								.mintERR = gintERRType
								.mstrErr = .mstrErr & "," & strKoume & "(" & .mintABUMON & ")"
							ElseIf intCheck = 1 Then
								If FncBumon_Check(.mintABUMON) = False Then
									'エラー処理
									.mintERR = gintERRType
									.mstrErr = .mstrErr & "," & strKoume & "(" & .mintABUMON & ")"
								End If
							End If
						Case Else
							If .mintABUMON = 0 Then
								
							Else
								'エラー処理
								.mintERR = gintERRType
								.mstrErr = .mstrErr & "," & strKoume & "(" & .mintABUMON & ")"
							End If
					End Select
					
					If gudt項目Data(15).intFlag = 0 Then
						.mintBUMON = .mintABUMON
					End If
					
				Case 17 'ＪＡＮ
					.mlngJAN = CLng(Trim(strData))
					
					' Only a positive code is validated. The code check runs even when intCheck is
					' 0, while the product lookup by company, store (item 3) and code runs only
					' when it is 1.
					If .mlngJAN > 0 Then
						gobjJan.mlngInJAN = .mlngJAN
						If gobjJan.fncＪＡＮ_Chk = False Then
							'エラー処理
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strKoume & "(" & .mlngJAN & ")"
						ElseIf intCheck = 1 Then
							gobjSyohn.mintKaisya = gintIni会社
							gobjSyohn.mintTenpo = .mintTENPO
							gobjSyohn.mlngCd = .mlngJAN
							If gobjSyohn.fncSyohn_Check = False Then
								'エラー処理
								.mintERR = gintERRType
								.mstrErr = .mstrErr & "," & strKoume & "(" & .mlngJAN & ")"
							End If
						End If
					End If
					
				Case 18 'ＩＴＡＫ
					.mintITAK = CInt(Trim(strData))
					
					If .mintITAK = 0 Or .mintITAK = 1 Then
					Else
						'エラー処理
						.mintERR = gintERRType
						.mstrErr = .mstrErr & "," & strKoume & "(C)"
					End If
					
				Case 19 '消費税区分
					.mintTAXKUBN = Trim(strData)
					
					' Accepted tax kinds are 0, 1, 2 and 9.
					If .mintTAXKUBN = 0 Or .mintTAXKUBN = 1 Or .mintTAXKUBN = 2 _
					   Or .mintTAXKUBN = 9 Then
					Else
						'エラー処理
						.mintERR = gintERRType
						.mstrErr = .mstrErr & "," & strKoume & "(C)"
					End If
					
				Case 20 '個数
					.mdecKOSU = Trim(strData)
					
				Case 21 'データ金額
					.mdecDKIN = Trim(strData)
					
				Case 22 'データ数量単価
					.mdecDKINS = Trim(strData)
					
				Case 23 '売上金額
					.mdecUKIN = Trim(strData)
					
				Case 24 '売上数量単価
					.mdecUKINS = Trim(strData)
					
				Case 25 'データ額計
					.mdecDKEI = Trim(strData)
					
					If intCheck = 1 Then
						' The total must equal count times unit price exactly, using items 20 and
						' 21 as already stored: count 3 and price 120 pass only with 360.
						If .mdecKOSU * .mdecDKIN <> .mdecDKEI Then
							'エラー処理
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strKoume & "(C)"
						End If
					End If
					
				Case 26 'データ数量額計
					.mdecDKEIS = Trim(strData)
					
					If intCheck = 1 Then
						If .mdecKOSU * .mdecDKINS <> .mdecDKEIS Then
							'エラー処理
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strKoume & "(C)"
						End If
					End If
					
				Case 27 '売上額計
					.mdecUKEI = Trim(strData)
					
					If intCheck = 1 Then
						If .mdecKOSU * .mdecUKIN <> .mdecUKEI Then
							'エラー処理
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strKoume & "(C)"
						End If
					End If
					
				Case 28 '売上数量額計
					.mdecUKEIS = Trim(strData)
					
					If intCheck = 1 Then
						If .mdecKOSU * .mdecUKINS <> .mdecUKEIS Then
							'エラー処理
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strKoume & "(C)"
						End If
					End If
					
				Case 29 '返品区分
					.mintFRKUBN = Trim(strData)
					
					If intCheck = 1 Then
						' Kinds 1 to 4 require 0. For kinds 11, 12 and 51, the value tested is the
						' colour number from item 43, against name category 9, 10 or 51, not the
						' value just read.
						Select Case .mintKUBN
							Case 1, 2, 3, 4 '直仕入、直納品、返品
								If .mintFRKUBN = 0 Then
								Else
									'エラー処理
									.mintERR = gintERRType
									.mstrErr = .mstrErr & "," & strKoume & "(C)"
								End If
							Case 11
								If FncSName_Check(9, .mintCOLONO) = False Then
									'エラー処理
									.mintERR = 9
									.mstrErr = .mstrErr & "," & strKoume & "(" & .mintCOLONO & ")"
								End If
							Case 12
								If FncSName_Check(10, .mintCOLONO) = False Then
									'エラー処理
									.mintERR = 9
									.mstrErr = .mstrErr & "," & strKoume & "(" & .mintCOLONO & ")"
								End If
							Case 51
								If FncSName_Check(51, .mintCOLONO) = False Then
									'エラー処理
									.mintERR = 9
									.mstrErr = .mstrErr & "," & strKoume & "(" & .mintCOLONO & ")"
								End If
								
						End Select
					End If
					
				Case 31 '備考
					.mstrBIKOU = Trim(strData)
					
				Case 32 '集計ＯＫ区分
					.mintZKOUSIN = Trim(strData)
					
					' Only 0 and 1 are accepted.
					If .mintZKOUSIN = 0 Or .mintZKOUSIN = 1 Then
					Else
						'エラー処理
						.mintERR = gintERRType
						.mstrErr = .mstrErr & "," & strKoume & "(C)"
					End If
					
				Case 33 '入荷日付
					.mintNDATE = CInt(Trim(strData))
					
					If intCheck = 1 Then
						If FncDate_check(.mintNDATE) = False Then
							'エラー処理
							.mintERR = 9
							.mstrErr = .mstrErr & "," & strKoume & "(DATE)"
						End If
					End If
					
					' When item 8's flag is 0, the value just read is replaced by the slip date,
					' so a date that passed its check can still be discarded.
					If gudt項目Data(8).intFlag = 0 Then
						.mintNDATE = .mintSDATE
					End If
					
				Case 42 '品番
					.mstrHINBAN = Trim(strData)
					
				Case 43 '色番チェック
					.mintCOLONO = CInt(Trim(strData))
					
					If intCheck = 1 Then
						If FncSName_Check(8, .mintCOLONO) = False Then
							'エラー処理
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strKoume & "(" & .mintCOLONO & ")"
						End If
					End If
					
				Case 44 'サイズ№
					.mintSIZENO = CInt(Trim(strData))
					
					If intCheck = 1 Then
						If FncSName_Check(6, .mintSIZENO) = False Then
							'エラー処理
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strKoume & "(" & .mintSIZENO & ")"
						End If
					End If
					
				Case 45 '季節
					.mintKISETU = CInt(Trim(strData))
					
					If intCheck = 1 Then
						If FncSName_Check(3, .mintKISETU) = False Then
							'エラー処理
							.mintERR = gintERRType
							.mstrErr = .mstrErr & "," & strKoume & "(" & .mintKISETU & ")"
						End If
					End If
					
				Case 46 '色
					.mstrCOLOR = Trim(strData)
					
				Case 47 'サイズ
					.mstrSSIZE = Trim(strData)
					
				Case 48
					' Item 48 writes the same field as item 29, but without any check.
					.mintFRKUBN = Trim(strData)
					
				Case 90 'エラーフラグ
					' Items 90 and 92 only set the error code, and item 91 appends the raw text
					' unchanged to the message.
					.mintERR = gintERRType
					
				Case 91 'エラー内容
					.mstrErr = .mstrErr & "," & strData
					
				Case 92
					.mintERR = 9
					
			End Select
			
		End With
		
	End Function
	
	
	
	''' <summary>
	''' Fills the unit prices and totals the file did not supply for one row, on the data side
	''' (items 21, 22, 25, 26) and the sales side (23, 24, 27, 28). A flag of 1 in gudt項目Data counts
	''' as supplied. The local flags are raised further as values get derived, and the later steps
	''' depend on that order.
	''' </summary>
	Private Sub subDKINUKIN_SYORI(ByVal intline As Integer)
		
		Dim intDKinCheck As Integer
		Dim intDKinSCheck As Integer
		Dim intUkinCheck As Integer
		Dim intUkinSCheck As Integer
		Dim intDkeiCheck As Integer
		Dim intdkeiSCheck As Integer
		Dim intUkeiCheck As Integer
		Dim intUkeiSCheck As Integer
		
		Dim decDkin As Decimal
		Dim decDkins As Decimal
		Dim decUkin As Decimal
		Dim decUkins As Decimal
		
		intDKinCheck = gudt項目Data(21).intFlag
		intDKinSCheck = gudt項目Data(22).intFlag
		
		intUkinCheck = gudt項目Data(23).intFlag
		intUkinSCheck = gudt項目Data(24).intFlag
		
		intDkeiCheck = gudt項目Data(25).intFlag
		intdkeiSCheck = gudt項目Data(26).intFlag
		
		intUkeiCheck = gudt項目Data(27).intFlag
		intUkeiSCheck = gudt項目Data(28).intFlag
		
		' Defaults come from the first record in gobjSyohn, whatever product it holds when this
		' runs.
		With gobjSyohn.mudtSYOHN(0)
			decDkin = .mdecDKIN
			decDkins = .mdecDKINS
			
			decUkin = .mdecUKIN
			decUkins = .mdecUKINS
		End With
		
		With gudtIDOTZ(intline)
			If intDKinCheck = 0 Then
				If intDkeiCheck = 1 And .mdecKOSU <> 0 Then
					' A total of 1000 with a count of 4 gives 250; a count of 0 keeps the master
					' price. The flag is then set so the later step treats this derived price as
					' entered.
					.mdecDKIN = .mdecDKEI / .mdecKOSU
					intDKinCheck = 1
				Else
					.mdecDKIN = decDkin
				End If
			End If
			
			If intDKinSCheck = 0 Then
				If intdkeiSCheck = 1 And .mdecKOSU <> 0 Then
					' Same derivation for the DKINS price from its total; a count of 0 leaves the
					' master value.
					.mdecDKINS = .mdecDKEIS / .mdecKOSU
					intDKinSCheck = 1
				Else
					.mdecDKINS = decDkins
				End If
			End If
			
			
			'データ金額　未入力
			If intDKinCheck = 0 Then
				'データ数量売単価入力
				If intDKinSCheck = 1 Then
					'総額区分チェック
					If gobjSiire.mudtSIIRE(0).mintSOUGAKU = 0 Then
						'消費税計算
						.mdecDKIN = FncTAX_Comp(.mdecDKINS, False, .mintBUMON, .mintTAXKUBN, .mintSDATE)
					Else
						' With a non-zero SOUGAKU on the supplier's first record, the DKINS price
						' is copied unchanged; otherwise the line above converts it through
						' FncTAX_Comp. Either way this overwrites the master price, since DKIN is
						' still unflagged here only when it came from the master.
						.mdecDKIN = .mdecDKINS
					End If
				End If
			End If
			
			'データ数量売単価　未入力
			If intDKinSCheck = 0 Then
				'データ金額入力
				If intDKinCheck = 1 Then
					
					'消費税計算
					.mdecDKINS = FncTAX_Comp(.mdecDKIN, True, .mintBUMON, .mintTAXKUBN, .mintSDATE)
					
				End If
			End If
			
			' By here, if neither DKIN nor DKINS was supplied or derived, both keep their master
			' prices. Totals not supplied are unit price times count, for example 120 × 3 = 360.
			If intDkeiCheck = 0 Then
				.mdecDKEI = .mdecDKIN * .mdecKOSU
			End If
			If intdkeiSCheck = 0 Then
				.mdecDKEIS = .mdecDKINS * .mdecKOSU
			End If
			
			' The sales side repeats the data-side steps with items 23, 24, 27 and 28, using the
			' same supplier flag and tax inputs.
			If intUkinCheck = 0 Then
				If intUkeiCheck = 1 And .mdecKOSU <> 0 Then
					.mdecUKIN = .mdecUKEI / .mdecKOSU
					intUkinCheck = 1
				Else
					.mdecUKIN = decUkin
				End If
			End If
			
			If intUkinSCheck = 0 Then
				If intUkeiSCheck = 1 And .mdecKOSU <> 0 Then
					.mdecUKINS = .mdecUKEIS / .mdecKOSU
					intUkinSCheck = 1
				Else
					.mdecUKINS = decUkins
				End If
			End If
			
			
			'売上金額　未入力
			If intUkinCheck = 0 Then
				'売上数量売単価入力
				If intUkinSCheck = 1 Then
					
					'総額区分チェック
					If gobjSiire.mudtSIIRE(0).mintSOUGAKU = 0 Then
						'消費税計算
						.mdecUKIN = FncTAX_Comp(.mdecUKINS, False, .mintBUMON, .mintTAXKUBN, .mintSDATE)
					Else
						' As on the data side, SOUGAKU decides between copying and tax conversion.
						' The UKINS-to-UKIN direction passes False, while the reverse below passes
						' True.
						.mdecUKIN = .mdecUKINS
					End If
				End If
			End If
			
			'売上数量売単価　未入力
			If intUkinSCheck = 0 Then
				'売上金額入力
				If intUkinCheck = 1 Then
					
					'消費税計算
					.mdecUKINS = FncTAX_Comp(.mdecUKIN, True, .mintBUMON, .mintTAXKUBN, .mintSDATE)
					
				End If
			End If
			
			' Totals are derived last so they use the final unit prices; supplied totals are never
			' changed.
			If intUkeiCheck = 0 Then
				.mdecUKEI = .mdecUKIN * .mdecKOSU
			End If
			
			If intUkeiSCheck = 0 Then
				.mdecUKEIS = .mdecUKINS * .mdecKOSU
			End If
			
		End With
		
	End Sub
End Class
End Namespace
