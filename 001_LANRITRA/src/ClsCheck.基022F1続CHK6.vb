' Cross-checks, for the chosen year and prefecture, figures in table 様式22HF1N against matching
' figures in 様式22HF12N, and adds one result row per insurer to the grid CHERRW. Both functions
' build the same joined query and filter; they differ only in which columns they compare and which
' grid cells they fill. For each row they bump the counter OUTCNT, which they do not declare, and
' widen the grid to that index. They then write the key, pattern number 8 and the form name before
' the item cells. Each item puts a code in column n, two formatted values in n+84 and n+168, and a
' ○ or × verdict in n+252.
Option Explicit On

Imports System
Imports CHKIB.Common
Imports CHKIB.ModJSCalendar
Imports System.Math
Imports CHKIB.ClsCheck

Imports CHKIB.Utility
Imports System.Transactions
Partial Public Class ClsCheck

	'-------------------------------------------------------------------------------
	'　機能：範囲外チェック・様式２－２附表(その1)続
	'　引数：g選択（0:指定保険者、1:選択済み保険者）
	'　戻値：True:正常終了、False:異常終了
	'-------------------------------------------------------------------------------
	Public Function 基022F1続CHK6(g選択 As Integer) As Boolean

		Dim SQLSTR As String
		Dim READER1 As Odbc.OdbcDataReader = Nothing

		SQLSTR = ""
		SQLSTR = "SELECT "

		' Every column gets a tb1_ or tb2_ alias so the loop can fetch it by name, and these alias
		' strings must match the names passed to READER1(...) below.
		SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
		SQLSTR = SQLSTR & ", tb1.都道府県番号 As tb1_都道府県番号"
		SQLSTR = SQLSTR & ", tb1.保険者番号 As tb1_保険者番号"
		SQLSTR = SQLSTR & ", tb1.H01301 As tb1_H01301"
		SQLSTR = SQLSTR & ", tb1.H01302 As tb1_H01302"
		SQLSTR = SQLSTR & ", tb1.H01303 As tb1_H01303"		'='追加行12（3歳未満児）
		SQLSTR = SQLSTR & ", tb1.H01304 As tb1_H01304"		'='３歳以上児
		SQLSTR = SQLSTR & ", tb1.H01401 As tb1_H01401"
		SQLSTR = SQLSTR & ", tb1.H01402 As tb1_H01402"
		SQLSTR = SQLSTR & ", tb1.H01403 As tb1_H01403"		'='追加行12（3歳未満児）
		SQLSTR = SQLSTR & ", tb1.H01404 As tb1_H01404"		'='３歳以上児

		'様式22HF12N
		SQLSTR = SQLSTR & ", tb2.H05301 As tb2_H05301"
		' For each item, tb2 gives three figures: H05xx is checked against tb1's H01xx, and H02xx
		' is checked against H06xx in the same table.
		SQLSTR = SQLSTR & ", tb2.H02301 As tb2_H02301"
		SQLSTR = SQLSTR & ", tb2.H06301 As tb2_H06301"
		SQLSTR = SQLSTR & ", tb2.H05302 As tb2_H05302"
		SQLSTR = SQLSTR & ", tb2.H02302 As tb2_H02302"
		SQLSTR = SQLSTR & ", tb2.H06302 As tb2_H06302"
		SQLSTR = SQLSTR & ", tb2.H05303 As tb2_H05303"		'='追加行12（3歳未満児）
		SQLSTR = SQLSTR & ", tb2.H02303 As tb2_H02303"		'='追加行12（3歳未満児）
		SQLSTR = SQLSTR & ", tb2.H06303 As tb2_H06303"		'='追加行12（3歳未満児）
		SQLSTR = SQLSTR & ", tb2.H05304 As tb2_H05304"		'='３歳以上児
		SQLSTR = SQLSTR & ", tb2.H02304 As tb2_H02304"		'='３歳以上児
		SQLSTR = SQLSTR & ", tb2.H06304 As tb2_H06304"		'='３歳以上児
		SQLSTR = SQLSTR & ", tb2.H05401 As tb2_H05401"
		SQLSTR = SQLSTR & ", tb2.H02401 As tb2_H02401"
		SQLSTR = SQLSTR & ", tb2.H06401 As tb2_H06401"
		SQLSTR = SQLSTR & ", tb2.H05402 As tb2_H05402"
		SQLSTR = SQLSTR & ", tb2.H02402 As tb2_H02402"
		SQLSTR = SQLSTR & ", tb2.H06402 As tb2_H06402"
		SQLSTR = SQLSTR & ", tb2.H05403 As tb2_H05403"		'='追加行12（3歳未満児）
		SQLSTR = SQLSTR & ", tb2.H02403 As tb2_H02403"		'='追加行12（3歳未満児）
		SQLSTR = SQLSTR & ", tb2.H06403 As tb2_H06403"		'='追加行12（3歳未満児）
		SQLSTR = SQLSTR & ", tb2.H05404 As tb2_H05404"		'='３歳以上児
		SQLSTR = SQLSTR & ", tb2.H02404 As tb2_H02404"		'='３歳以上児
		SQLSTR = SQLSTR & ", tb2.H06404 As tb2_H06404"		'='３歳以上児

		SQLSTR = SQLSTR & " FROM 様式22HF1N As tb1 "
		SQLSTR = SQLSTR & " INNER JOIN 様式22HF12N As tb2"
		' The inner join keeps only insurers that have a row in both tables for the same year and
		' prefecture, so an insurer missing from either table gets no result row.
		SQLSTR = SQLSTR & " On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
		' g選択 is written into the SQL as a literal, so the database picks the branch. For example,
		' with g選択=1 the text becomes (1=0 AND ...) OR (1=1 AND (select SEL ...)=1), which keeps
		' every insurer in the prefecture whose master row has SEL=1. The year is quoted as text,
		' while the prefecture and insurer numbers go in unquoted.
		SQLSTR = SQLSTR & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

		基022F1続CHK6 = False

		' The function either returns True or throws; the False set above is only its value while
		' the work is running.
		Try

			' The reader returned here is disposed by this method, both in the normal path below
			' and in Finally.
			READER1 = dbj.ExecuteSql2(SQLSTR)

			'値Check
			If READER1.HasRows Then
				' Do Until Read <> True goes on while Read returns True, so each joined row is
				' handled once.
				Do Until READER1.Read <> True
					'集計(都道府県毎)
					'年度
					Dim wNENDO As Date
					wNENDO = READER1("tb1_年度")

					' OUTCNT is not local, so each new row goes after the rows already in CHERRW
					' rather than starting again from zero.
					OUTCNT = OUTCNT + 1
					' ReDim Preserve can only resize the last dimension, which is why rows use the
					' second index. The first dimension stays 0 to 400, so every column used below
					' (up to 301) fits.
					ReDim Preserve CHERRW(400, OUTCNT)

					'年度
					CHERRW(dc.年度, OUTCNT) = READER1("tb1_年度")
					'都道府県番号
					CHERRW(dc.都道府県番号, OUTCNT) = READER1("tb1_都道府県番号")
					'保険者番号
					CHERRW(dc.保険者番号, OUTCNT) = READER1("tb1_保険者番号")
					'様式番号
					CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 8
					'様式名
					CHERRW(dc.様式名, OUTCNT) = "様式2-2附表(その1)続"

					' 20251016 ADD
					' * ③【利用人数】1号認定（２－３号認定を受けない満３歳以上の小学校就学前子ども）　※日中一時支援事業を含む
					CHERRW(8, OUTCNT) = "K1F1254"
					' Val turns the field into a Double, and "#,0" adds thousands separators with
					' no decimals, so 12345 becomes "12,345" and 2.6 becomes "3".
					CHERRW(92, OUTCNT) = Val(READER1("tb1_H01301")).ToString("#,0")
					CHERRW(176, OUTCNT) = Val(READER1("tb2_H05301")).ToString("#,0")
					' The verdict compares the raw field values, not the formatted strings. It
					' gives ○ when the tb1 figure is at least the tb2 figure and × otherwise: 5
					' against 3 gives ○, 3 against 5 gives ×, and equal values give ○.
					CHERRW(260, OUTCNT) = If(READER1("tb1_H01301") >= READER1("tb2_H05301"), "○", "×")

					CHERRW(9, OUTCNT) = "K1F1255"
					' The second check of each pair uses the next column set (n+1) and compares
					' two columns inside tb2, H02xx against H06xx, with the same ○/× rule.
					CHERRW(93, OUTCNT) = Val(READER1("tb2_H02301")).ToString("#,0")
					CHERRW(177, OUTCNT) = Val(READER1("tb2_H06301")).ToString("#,0")
					CHERRW(261, OUTCNT) = If(READER1("tb2_H02301") >= READER1("tb2_H06301"), "○", "×")

					' 20251016 ADD
					' * (イ)　うち、施設による対応
					CHERRW(12, OUTCNT) = "K1F1258"
					CHERRW(96, OUTCNT) = Val(READER1("tb1_H01302")).ToString("#,0")
					CHERRW(180, OUTCNT) = Val(READER1("tb2_H05302")).ToString("#,0")
					CHERRW(264, OUTCNT) = If(READER1("tb1_H01302") >= READER1("tb2_H05302"), "○", "×")

					CHERRW(13, OUTCNT) = "K1F1259"
					CHERRW(97, OUTCNT) = Val(READER1("tb2_H02302")).ToString("#,0")
					CHERRW(181, OUTCNT) = Val(READER1("tb2_H06302")).ToString("#,0")
					CHERRW(265, OUTCNT) = If(READER1("tb2_H02302") >= READER1("tb2_H06302"), "○", "×")

					' 20251016 ADD
					' * (ロ)　うち、事業所による対応 ＝ (イ)の内数
					CHERRW(16, OUTCNT) = "K1F1262"
					CHERRW(100, OUTCNT) = Val(READER1("tb1_H01303")).ToString("#,0")
					CHERRW(184, OUTCNT) = Val(READER1("tb2_H05303")).ToString("#,0")
					CHERRW(268, OUTCNT) = If(READER1("tb1_H01303") >= READER1("tb2_H05303"), "○", "×")

					CHERRW(17, OUTCNT) = "K1F1263"
					CHERRW(101, OUTCNT) = Val(READER1("tb2_H02303")).ToString("#,0")
					CHERRW(185, OUTCNT) = Val(READER1("tb2_H06303")).ToString("#,0")
					CHERRW(269, OUTCNT) = If(READER1("tb2_H02303") >= READER1("tb2_H06303"), "○", "×")

					' 20251016 ADD
					' * ②【利用料】　
					CHERRW(20, OUTCNT) = "K1F1266"
					CHERRW(104, OUTCNT) = Val(READER1("tb1_H01304")).ToString("#,0")
					CHERRW(188, OUTCNT) = Val(READER1("tb2_H05304")).ToString("#,0")
					CHERRW(272, OUTCNT) = If(READER1("tb1_H01304") >= READER1("tb2_H05304"), "○", "×")

					CHERRW(21, OUTCNT) = "K1F1267"
					CHERRW(105, OUTCNT) = Val(READER1("tb2_H02304")).ToString("#,0")
					CHERRW(189, OUTCNT) = Val(READER1("tb2_H06304")).ToString("#,0")
					CHERRW(273, OUTCNT) = If(READER1("tb2_H02304") >= READER1("tb2_H06304"), "○", "×")

					' 20251016 ADD
					' * ③【利用人数】2号認定（就労を事由とする2-3号認定を受けた満3歳以上の小学校就学前子ども）　※日中一時支援事業を含む
					CHERRW(36, OUTCNT) = "K1F1282"
					' Columns jump from 21 to 36 here, so cells 22 to 35 and their offset cells
					' stay unset in rows written by this method.
					CHERRW(120, OUTCNT) = Val(READER1("tb1_H01401")).ToString("#,0")
					CHERRW(204, OUTCNT) = Val(READER1("tb2_H05401")).ToString("#,0")
					CHERRW(288, OUTCNT) = If(READER1("tb1_H01401") >= READER1("tb2_H05401"), "○", "×")

					CHERRW(37, OUTCNT) = "K1F1283"
					CHERRW(121, OUTCNT) = Val(READER1("tb2_H02401")).ToString("#,0")
					CHERRW(205, OUTCNT) = Val(READER1("tb2_H06401")).ToString("#,0")
					CHERRW(289, OUTCNT) = If(READER1("tb2_H02401") >= READER1("tb2_H06401"), "○", "×")

					' 20251016 ADD
					' * (イ)　うち、施設による対応
					CHERRW(40, OUTCNT) = "K1F1286"
					CHERRW(124, OUTCNT) = Val(READER1("tb1_H01402")).ToString("#,0")
					CHERRW(208, OUTCNT) = Val(READER1("tb2_H05402")).ToString("#,0")
					CHERRW(292, OUTCNT) = If(READER1("tb1_H01402") >= READER1("tb2_H05402"), "○", "×")

					CHERRW(41, OUTCNT) = "K1F1287"
					CHERRW(125, OUTCNT) = Val(READER1("tb2_H02402")).ToString("#,0")
					CHERRW(209, OUTCNT) = Val(READER1("tb2_H06402")).ToString("#,0")
					CHERRW(293, OUTCNT) = If(READER1("tb2_H02402") >= READER1("tb2_H06402"), "○", "×")

					' 20251016 ADD
					' * (ロ)　うち、事業所による対応 ＝ (イ)の内数
					CHERRW(44, OUTCNT) = "K1F1290"
					CHERRW(128, OUTCNT) = Val(READER1("tb1_H01403")).ToString("#,0")
					CHERRW(212, OUTCNT) = Val(READER1("tb2_H05403")).ToString("#,0")
					CHERRW(296, OUTCNT) = If(READER1("tb1_H01403") >= READER1("tb2_H05403"), "○", "×")

					CHERRW(45, OUTCNT) = "K1F1291"
					CHERRW(129, OUTCNT) = Val(READER1("tb2_H02403")).ToString("#,0")
					CHERRW(213, OUTCNT) = Val(READER1("tb2_H06403")).ToString("#,0")
					CHERRW(297, OUTCNT) = If(READER1("tb2_H02403") >= READER1("tb2_H06403"), "○", "×")

					' 20251016 ADD
					' * ②【利用料】　※日中一時支援事業を含む
					CHERRW(48, OUTCNT) = "K1F1294"
					CHERRW(132, OUTCNT) = Val(READER1("tb1_H01404")).ToString("#,0")
					CHERRW(216, OUTCNT) = Val(READER1("tb2_H05404")).ToString("#,0")
					CHERRW(300, OUTCNT) = If(READER1("tb1_H01404") >= READER1("tb2_H05404"), "○", "×")

					CHERRW(49, OUTCNT) = "K1F1295"
					CHERRW(133, OUTCNT) = Val(READER1("tb2_H02404")).ToString("#,0")
					CHERRW(217, OUTCNT) = Val(READER1("tb2_H06404")).ToString("#,0")
					CHERRW(301, OUTCNT) = If(READER1("tb2_H02404") >= READER1("tb2_H06404"), "○", "×")

				Loop
			End If
			' Disposing and clearing the variable here means Finally disposes again only when an
			' exception left the reader open.
			READER1.Dispose()
			READER1 = Nothing

		Catch ex As Exception
			' The error is rethrown with the method name in front and the original kept as
			' InnerException. Rows already added to CHERRW, and the raised OUTCNT, stay as they
			' were before the failure.
			Throw New Exception("基022F1続CHK6 " & ex.Message, ex)
		Finally
			If READER1 IsNot Nothing Then
				READER1.Dispose()
			End If
		End Try
		基022F1続CHK6 = True

	End Function

	'-------------------------------------------------------------------------------
	'　機能：範囲外チェック・様式２－２附表(その1)続
	'　引数：g選択（0:指定保険者、1:選択済み保険者）
	'　戻値：True:正常終了、False:異常終了
	'-------------------------------------------------------------------------------
	Public Function 基022F1続CHK7(g選択 As Integer) As Boolean

		Dim SQLSTR As String
		Dim READER1 As Odbc.OdbcDataReader = Nothing

		SQLSTR = ""
		SQLSTR = "SELECT "

		SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
		SQLSTR = SQLSTR & ", tb1.都道府県番号 As tb1_都道府県番号"
		SQLSTR = SQLSTR & ", tb1.保険者番号 As tb1_保険者番号"
		' The query has the same shape as in 基022F1続CHK6. The H015xx items get the full pair of
		' checks, but the H017xx items get only the tb1-against-tb2 check, so tb2 gives just
		' H057xx for them.
		SQLSTR = SQLSTR & ", tb1.H01501 As tb1_H01501"
		SQLSTR = SQLSTR & ", tb1.H01502 As tb1_H01502"
		SQLSTR = SQLSTR & ", tb1.H01503 As tb1_H01503"
		SQLSTR = SQLSTR & ", tb1.H01504 As tb1_H01504"
		SQLSTR = SQLSTR & ", tb1.H01701 As tb1_H01701"
		SQLSTR = SQLSTR & ", tb1.H01702 As tb1_H01702"
		SQLSTR = SQLSTR & ", tb1.H01703 As tb1_H01703"
		SQLSTR = SQLSTR & ", tb1.H01704 As tb1_H01704"

		'様式22HF12N
		SQLSTR = SQLSTR & ", tb2.H05501 As tb2_H05501"
		SQLSTR = SQLSTR & ", tb2.H02501 As tb2_H02501"
		SQLSTR = SQLSTR & ", tb2.H06501 As tb2_H06501"
		SQLSTR = SQLSTR & ", tb2.H05502 As tb2_H05502"
		SQLSTR = SQLSTR & ", tb2.H02502 As tb2_H02502"
		SQLSTR = SQLSTR & ", tb2.H06502 As tb2_H06502"
		SQLSTR = SQLSTR & ", tb2.H05503 As tb2_H05503"
		SQLSTR = SQLSTR & ", tb2.H02503 As tb2_H02503"
		SQLSTR = SQLSTR & ", tb2.H06503 As tb2_H06503"
		SQLSTR = SQLSTR & ", tb2.H05504 As tb2_H05504"
		SQLSTR = SQLSTR & ", tb2.H02504 As tb2_H02504"
		SQLSTR = SQLSTR & ", tb2.H06504 As tb2_H06504"

		SQLSTR = SQLSTR & ", tb2.H05701 As tb2_H05701"
		SQLSTR = SQLSTR & ", tb2.H05702 As tb2_H05702"
		SQLSTR = SQLSTR & ", tb2.H05703 As tb2_H05703"
		SQLSTR = SQLSTR & ", tb2.H05704 As tb2_H05704"

		SQLSTR = SQLSTR & " FROM 様式22HF1N As tb1 "
		SQLSTR = SQLSTR & " INNER JOIN 様式22HF12N As tb2"
		SQLSTR = SQLSTR & " On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
		' The filter is the same as in 基022F1続CHK6. An insurer handled by both methods therefore
		' gets two separate CHERRW rows, each with pattern number 8 and the same form name.
		SQLSTR = SQLSTR & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

		基022F1続CHK7 = False

		Try

			' The reader is handled the same way as in 基022F1続CHK6: it is disposed here on
			' success, or in Finally on an exception.
			READER1 = dbj.ExecuteSql2(SQLSTR)

			'値Check
			If READER1.HasRows Then
				Do Until READER1.Read <> True
					'集計(都道府県毎)
					'年度
					Dim wNENDO As Date
					wNENDO = READER1("tb1_年度")

					' Each joined row again adds a new grid row, so this method's cells never land
					' in a row that 基022F1続CHK6 filled.
					OUTCNT = OUTCNT + 1
					ReDim Preserve CHERRW(400, OUTCNT)

					'年度
					CHERRW(dc.年度, OUTCNT) = READER1("tb1_年度")
					'都道府県番号
					CHERRW(dc.都道府県番号, OUTCNT) = READER1("tb1_都道府県番号")
					'保険者番号
					CHERRW(dc.保険者番号, OUTCNT) = READER1("tb1_保険者番号")
					'様式番号
					CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 8
					'様式名
					CHERRW(dc.様式名, OUTCNT) = "様式2-2附表(その1)続"

					' 20251016 ADD
					' * ①後期放課後児童クラブ：　
					CHERRW(14, OUTCNT) = "K1F1310"
					' The layout is again n, n+84, n+168, n+252: code K1F1310 in column 14 goes
					' with values in 98 and 182 and the verdict in 266.
					CHERRW(98, OUTCNT) = Val(READER1("tb1_H01501")).ToString("#,0")
					CHERRW(182, OUTCNT) = Val(READER1("tb2_H05501")).ToString("#,0")
					CHERRW(266, OUTCNT) = If(READER1("tb1_H01501") >= READER1("tb2_H05501"), "○", "×")

					' As in the first method, the paired check compares H02xx with H06xx inside
					' tb2, written one column to the right of the tb1 check.
					CHERRW(15, OUTCNT) = "K1F1311"
					CHERRW(99, OUTCNT) = Val(READER1("tb2_H02501")).ToString("#,0")
					CHERRW(183, OUTCNT) = Val(READER1("tb2_H06501")).ToString("#,0")
					CHERRW(267, OUTCNT) = If(READER1("tb2_H02501") >= READER1("tb2_H06501"), "○", "×")

					' 20251016 ADD
					' * ②一般事業所型一時預かり車業
					CHERRW(18, OUTCNT) = "K1F1314"
					CHERRW(102, OUTCNT) = Val(READER1("tb1_H01502")).ToString("#,0")
					CHERRW(186, OUTCNT) = Val(READER1("tb2_H05502")).ToString("#,0")
					CHERRW(270, OUTCNT) = If(READER1("tb1_H01502") >= READER1("tb2_H05502"), "○", "×")

					CHERRW(19, OUTCNT) = "K1F1315"
					CHERRW(103, OUTCNT) = Val(READER1("tb2_H02502")).ToString("#,0")
					CHERRW(187, OUTCNT) = Val(READER1("tb2_H06502")).ToString("#,0")
					CHERRW(271, OUTCNT) = If(READER1("tb2_H02502") >= READER1("tb2_H06502"), "○", "×")

					' 20251016 ADD
					' * ③子育て短期支援事業
					CHERRW(22, OUTCNT) = "K1F1318"
					CHERRW(106, OUTCNT) = Val(READER1("tb1_H01503")).ToString("#,0")
					CHERRW(190, OUTCNT) = Val(READER1("tb2_H05503")).ToString("#,0")
					CHERRW(274, OUTCNT) = If(READER1("tb1_H01503") >= READER1("tb2_H05503"), "○", "×")

					CHERRW(23, OUTCNT) = "K1F1319"
					CHERRW(107, OUTCNT) = Val(READER1("tb2_H02503")).ToString("#,0")
					CHERRW(191, OUTCNT) = Val(READER1("tb2_H06503")).ToString("#,0")
					CHERRW(275, OUTCNT) = If(READER1("tb2_H02503") >= READER1("tb2_H06503"), "○", "×")

					' 20251016 ADD
					CHERRW(26, OUTCNT) = "K1F1322"
					CHERRW(110, OUTCNT) = Val(READER1("tb1_H01504")).ToString("#,0")
					CHERRW(194, OUTCNT) = Val(READER1("tb2_H05504")).ToString("#,0")
					CHERRW(278, OUTCNT) = If(READER1("tb1_H01504") >= READER1("tb2_H05504"), "○", "×")

					CHERRW(27, OUTCNT) = "K1F1323"
					CHERRW(111, OUTCNT) = Val(READER1("tb2_H02504")).ToString("#,0")
					CHERRW(195, OUTCNT) = Val(READER1("tb2_H06504")).ToString("#,0")
					CHERRW(279, OUTCNT) = If(READER1("tb2_H02504") >= READER1("tb2_H06504"), "○", "×")

					' 20251016 ADD
					' * ①養育支援訪問事業：　
					CHERRW(42, OUTCNT) = "K1F1338"
					' From here each item gets only one comparison, so columns 43, 45 and 47 and
					' their offset cells stay unset in this row.
					CHERRW(126, OUTCNT) = Val(READER1("tb1_H01701")).ToString("#,0")
					CHERRW(210, OUTCNT) = Val(READER1("tb2_H05701")).ToString("#,0")
					CHERRW(294, OUTCNT) = If(READER1("tb1_H01701") >= READER1("tb2_H05701"), "○", "×")

					' 20251016 ADD
					' * ②子どもを守る地域ネットワーク機能強化事業：
					CHERRW(44, OUTCNT) = "K1F1340"
					' Columns 44 and 48 also hold codes in 基022F1続CHK6, but that method writes its
					' own rows, so neither overwrites the other.
					CHERRW(128, OUTCNT) = Val(READER1("tb1_H01702")).ToString("#,0")
					CHERRW(212, OUTCNT) = Val(READER1("tb2_H05702")).ToString("#,0")
					CHERRW(296, OUTCNT) = If(READER1("tb1_H01702") >= READER1("tb2_H05702"), "○", "×")

					' 20251016 ADD
					' * ③親子関係構築支援事業
					CHERRW(46, OUTCNT) = "K1F1342"
					CHERRW(130, OUTCNT) = Val(READER1("tb1_H01703")).ToString("#,0")
					CHERRW(214, OUTCNT) = Val(READER1("tb2_H05703")).ToString("#,0")
					CHERRW(298, OUTCNT) = If(READER1("tb1_H01703") >= READER1("tb2_H05703"), "○", "×")

					' 20251016 ADD
					' * ④　その他の事業
					CHERRW(48, OUTCNT) = "K1F1344"
					CHERRW(132, OUTCNT) = Val(READER1("tb1_H01704")).ToString("#,0")
					CHERRW(216, OUTCNT) = Val(READER1("tb2_H05704")).ToString("#,0")
					CHERRW(300, OUTCNT) = If(READER1("tb1_H01704") >= READER1("tb2_H05704"), "○", "×")

				Loop
			End If
			' Clearing READER1 after disposal stops Finally from disposing the same reader a
			' second time.
			READER1.Dispose()
			READER1 = Nothing

		Catch ex As Exception
			' The method name is put in front of the message here too, so a caller can tell which
			' of the two checks failed.
			Throw New Exception("基022F1続CHK7 " & ex.Message, ex)
		Finally
			If READER1 IsNot Nothing Then
				READER1.Dispose()
			End If
		End Try
		基022F1続CHK7 = True

	End Function

End Class
