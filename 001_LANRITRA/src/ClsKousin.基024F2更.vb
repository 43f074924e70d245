' Recomputes stored totals for rows of 様式24HF02 and 様式24HF02N that match the current year and
' prefecture held in gﾈﾝﾄﾞ and gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ. Each method opens a reader over the matching rows.
' For each row it issues a separate UPDATE through db that writes back H01001 to H01004 and sets
' each ...I column to the sum of its four numbered parts. It also fills 省令8条 by a Refer lookup
' into 算定省令. The 様式24HF02N method also copies H001 from the matching 様式24HF02 row through Refer2,
' and both methods dispose their reader whether they succeed or fail.
Imports System.Data.Odbc
Partial Public Class ClsKousin

	''' <summary>
	''' gikbn1 sets the scope: 0 updates only the row of the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 updates
	''' every insurer of the prefecture whose 保険者マスタ SEL is 1. Any other value makes both WHERE
	''' branches false, so no rows are read and the method still returns True.
	''' </summary>
	Public Function 基024F2更(gikbn1 As Integer) As Boolean
		' Declared outside the Try so the Finally block can dispose it even when the query itself
		' throws.
		Dim r As OdbcDataReader = Nothing
		基024F2更 = False
		'-----------------------------------------------
		'   SELECT部
		'-----------------------------------------------
		Dim sql As String = "select "

		sql &= "" & " tb1.PKSEQ as tb1_PKSEQ"
		sql &= "," & "tb1.年度 as tb1_年度"
		sql &= "," & "tb1.都道府県番号 as tb1_都道府県番号"
		sql &= "," & "tb1.保険者番号 as tb1_保険者番号"
		sql &= "," & "tb1.H001 as tb1_H001"
		sql &= "," & "tb1.H01001 as tb1_H01001"
		sql &= "," & "tb1.H01002 as tb1_H01002"
		sql &= "," & "tb1.H01003 as tb1_H01003"
		sql &= "," & "tb1.H01004 as tb1_H01004"
		sql &= "," & "tb1.H05601 as tb1_H05601"
		sql &= "," & "tb1.H05602 as tb1_H05602"
		sql &= "," & "tb1.H05603 as tb1_H05603"
		sql &= "," & "tb1.H05604 as tb1_H05604"
		sql &= "," & "tb1.H06601 as tb1_H06601"
		sql &= "," & "tb1.H06602 as tb1_H06602"
		sql &= "," & "tb1.H06603 as tb1_H06603"
		sql &= "," & "tb1.H06604 as tb1_H06604"
		sql &= "," & "tb1.H05701 as tb1_H05701"
		sql &= "," & "tb1.H05702 as tb1_H05702"
		sql &= "," & "tb1.H05703 as tb1_H05703"
		sql &= "," & "tb1.H05704 as tb1_H05704"
		sql &= "," & "tb1.H05801 as tb1_H05801"
		sql &= "," & "tb1.H05802 as tb1_H05802"
		sql &= "," & "tb1.H05803 as tb1_H05803"
		sql &= "," & "tb1.H05804 as tb1_H05804"
		sql &= "," & "tb1.H05901 as tb1_H05901"
		sql &= "," & "tb1.H05902 as tb1_H05902"
		sql &= "," & "tb1.H05903 as tb1_H05903"
		sql &= "," & "tb1.H05904 as tb1_H05904"
		sql &= "," & "tb1.H06001 as tb1_H06001"
		sql &= "," & "tb1.H06002 as tb1_H06002"
		sql &= "," & "tb1.H06003 as tb1_H06003"
		sql &= "," & "tb1.H06004 as tb1_H06004"
		sql &= "," & "tb1.H056I as tb1_H056I"
		sql &= "," & "tb1.H066I as tb1_H066I"
		sql &= "," & "tb1.H057I as tb1_H057I"
		sql &= "," & "tb1.H058I as tb1_H058I"
		sql &= "," & "tb1.H059I as tb1_H059I"
		sql &= "," & "tb1.H060I as tb1_H060I"
		sql &= "," & "tb1.省令8条 as tb1_省令8条"

		sql &= " from 様式24HF02 as tb1"
		'-----------------------------------------------
		'   WHERE部
		'-----------------------------------------------
		sql &= " " & " where tb1.年度 = " & " '" & gﾈﾝﾄﾞ & "'"
		' The prefecture number is appended unquoted, so the column is compared as a number, while
		' the year above is compared as a quoted string.
		sql &= " " & " and " & " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
		' gikbn1 is placed into the SQL as a literal, so each branch starts with a constant test.
		' For gikbn1 = 0 the text reads "(( 0 = 0 and tb1.保険者番号 = n)", and the second branch
		' begins "1= 1"-style only when gikbn1 is 1.
		sql &= " " & " and " & " (( " & gikbn1.ToString & " = 0 " & " and " & " tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")"
		' A correlated subquery fetches SEL for the master row with the same prefecture (TCD) and
		' insurer (HCD). If no master row exists the subquery gives NULL, the comparison is not
		' true, and the row is skipped.
		sql &= " " & " or " & " ( " & gikbn1.ToString & "= 1 " & " and " & " " & " (select SEL from 保険者マスタ where TCD = " & " tb1.都道府県番号 " & " and " & " HCD = tb1.保険者番号) " & " = 1)) "
		'-----------------------------------------------
		'   UPDATE部
		'-----------------------------------------------

		'-----------------------------------------------
		Dim UPDATE_sql As String

	
		Try

			' The reader stays open for the whole loop, and every update below runs through db
			' while this reader is still positioned on a row.
			r = db.ExecuteSql2(sql)
			' With no matching rows the loop is skipped and the method returns True without
			' issuing any UPDATE.
			If r.HasRows Then
				Do While r.Read

					'-----------------------------------------------
					'   変数定義 & セット
					'-----------------------------------------------


					Dim wtb1_年度 As Date = r.Item("tb1_年度")
					' The key and numeric columns are cast directly with no DBNull check. A NULL
					' in any of them throws, which the Catch below rewraps, ending the loop at
					' that row.
					Dim wtb1_都道府県番号 As Decimal = r.Item("tb1_都道府県番号")
					Dim wtb1_保険者番号 As Decimal = r.Item("tb1_保険者番号")
					' A NULL text column is turned into an empty string, so it is written back as
					' '' rather than NULL. IIf evaluates both branches, which only means the item
					' is read twice here.
					Dim wtb1_H01001 As String = IIf(IsDBNull(r.Item("tb1_H01001")), "", r.Item("tb1_H01001"))
					Dim wtb1_H01002 As String = IIf(IsDBNull(r.Item("tb1_H01002")), "", r.Item("tb1_H01002"))
					Dim wtb1_H01003 As String = IIf(IsDBNull(r.Item("tb1_H01003")), "", r.Item("tb1_H01003"))
					Dim wtb1_H01004 As String = IIf(IsDBNull(r.Item("tb1_H01004")), "", r.Item("tb1_H01004"))
					Dim wtb1_H05601 As Decimal = r.Item("tb1_H05601")
					Dim wtb1_H05602 As Decimal = r.Item("tb1_H05602")
					Dim wtb1_H05603 As Decimal = r.Item("tb1_H05603")
					Dim wtb1_H05604 As Decimal = r.Item("tb1_H05604")
					Dim wtb1_H06601 As Decimal = r.Item("tb1_H06601")
					Dim wtb1_H06602 As Decimal = r.Item("tb1_H06602")
					Dim wtb1_H06603 As Decimal = r.Item("tb1_H06603")
					Dim wtb1_H06604 As Decimal = r.Item("tb1_H06604")
					Dim wtb1_H05701 As Decimal = r.Item("tb1_H05701")
					Dim wtb1_H05702 As Decimal = r.Item("tb1_H05702")
					Dim wtb1_H05703 As Decimal = r.Item("tb1_H05703")
					Dim wtb1_H05704 As Decimal = r.Item("tb1_H05704")
					Dim wtb1_H05801 As Decimal = r.Item("tb1_H05801")
					Dim wtb1_H05802 As Decimal = r.Item("tb1_H05802")
					Dim wtb1_H05803 As Decimal = r.Item("tb1_H05803")
					Dim wtb1_H05804 As Decimal = r.Item("tb1_H05804")
					Dim wtb1_H05901 As Decimal = r.Item("tb1_H05901")
					Dim wtb1_H05902 As Decimal = r.Item("tb1_H05902")
					Dim wtb1_H05903 As Decimal = r.Item("tb1_H05903")
					Dim wtb1_H05904 As Decimal = r.Item("tb1_H05904")
					Dim wtb1_H06001 As Decimal = r.Item("tb1_H06001")
					Dim wtb1_H06002 As Decimal = r.Item("tb1_H06002")
					Dim wtb1_H06003 As Decimal = r.Item("tb1_H06003")
					Dim wtb1_H06004 As Decimal = r.Item("tb1_H06004")
					'-----------------------------------------------
					'   UPDATE実行 ：　変数使用
					'-----------------------------------------------

					'-----------------------------------------------
					'   UPDATE部
					'-----------------------------------------------
					UPDATE_sql = "UPDATE " & "様式24HF02" & " SET "
					' Single quotes are doubled so the text stays inside its SQL literal, for
					' example O'X is written as 'O''X'.
					UPDATE_sql &= "" & " H01001 = " & " '" & Replace(wtb1_H01001, "'", "''") & "'"
					UPDATE_sql &= "," & "H01002 = " & " '" & Replace(wtb1_H01002, "'", "''") & "'"
					UPDATE_sql &= "," & "H01003 = " & " '" & Replace(wtb1_H01003, "'", "''") & "'"
					UPDATE_sql &= "," & "H01004 = " & " '" & Replace(wtb1_H01004, "'", "''") & "'"
					' Each total is the plain sum of its four parts: parts 1, 2, 3 and 4 give
					' H056I = 10. The same pattern repeats for H066I, H057I, H058I, H059I and
					' H060I.
					UPDATE_sql &= "," & "H056I = " & " " & (wtb1_H05601 + wtb1_H05602 + wtb1_H05603 + wtb1_H05604)
					UPDATE_sql &= "," & "H066I = " & " " & (wtb1_H06601 + wtb1_H06602 + wtb1_H06603 + wtb1_H06604)
					UPDATE_sql &= "," & "H057I = " & " " & (wtb1_H05701 + wtb1_H05702 + wtb1_H05703 + wtb1_H05704)
					UPDATE_sql &= "," & "H058I = " & " " & (wtb1_H05801 + wtb1_H05802 + wtb1_H05803 + wtb1_H05804)
					UPDATE_sql &= "," & "H059I = " & " " & (wtb1_H05901 + wtb1_H05902 + wtb1_H05903 + wtb1_H05904)
					UPDATE_sql &= "," & "H060I = " & " " & (wtb1_H06001 + wtb1_H06002 + wtb1_H06003 + wtb1_H06004)
					' The lookup reads column 基盤 from 算定省令 for the row's year, prefecture and
					' insurer. The year is concatenated from a Date value, so the condition
					' depends on how that Date converts to text, and the result is stored as a
					' quoted string.
					UPDATE_sql &= "," & "省令8条 = " & " '" & Refer("算定省令", "基盤", "NENDO = '" & wtb1_年度 & "' And TCD = " & wtb1_都道府県番号 & " And HCD = " & wtb1_保険者番号, "") & "'"
					' PKSEQ ties each UPDATE to exactly the row the reader is positioned on.
					UPDATE_sql += " where PKSEQ = " & r.Item("tb1_PKSEQ") & ";"
					db.ExecuteSql(UPDATE_sql)

				Loop
			End If

			' Reached only after every selected row has been updated. Any failure leaves through
			' the Catch instead, so False is never the returned value.
			Return True
		Catch ex As Exception

			' Prefixing the method name tells callers which step failed, and passing ex as the
			' inner exception keeps the original stack and type.
			Throw New Exception("基024F2更 " & ex.Message, ex)
		Finally
			' Runs on success and on failure, so the reader is disposed even when the query or an
			' update throws.
			If r IsNot Nothing Then
				r.Dispose()
			End If
		End Try
	End Function
	''' <summary>
	''' Follows the same steps as 基024F2更 with the same gikbn1 scope rules, but reads and updates
	''' 様式24HF02N and additionally sets H001.
	''' </summary>
	Public Function 基024F2続更(gikbn1 As Integer) As Boolean
		Dim r As OdbcDataReader = Nothing
		基024F2続更 = False
		'-----------------------------------------------
		'   SELECT部
		'-----------------------------------------------
		Dim sql As String = "select "

		sql &= "" & " tb1.PKSEQ as tb1_PKSEQ"
		sql &= "," & "tb1.年度 as tb1_年度"
		sql &= "," & "tb1.都道府県番号 as tb1_都道府県番号"
		sql &= "," & "tb1.保険者番号 as tb1_保険者番号"
		sql &= "," & "tb1.H001 as tb1_H001"
		sql &= "," & "tb1.H01001 as tb1_H01001"
		sql &= "," & "tb1.H01002 as tb1_H01002"
		sql &= "," & "tb1.H01003 as tb1_H01003"
		sql &= "," & "tb1.H01004 as tb1_H01004"
		sql &= "," & "tb1.H05601 as tb1_H05601"
		sql &= "," & "tb1.H05602 as tb1_H05602"
		sql &= "," & "tb1.H05603 as tb1_H05603"
		sql &= "," & "tb1.H05604 as tb1_H05604"
		sql &= "," & "tb1.H06601 as tb1_H06601"
		sql &= "," & "tb1.H06602 as tb1_H06602"
		sql &= "," & "tb1.H06603 as tb1_H06603"
		sql &= "," & "tb1.H06604 as tb1_H06604"
		sql &= "," & "tb1.H05701 as tb1_H05701"
		sql &= "," & "tb1.H05702 as tb1_H05702"
		sql &= "," & "tb1.H05703 as tb1_H05703"
		sql &= "," & "tb1.H05704 as tb1_H05704"
		sql &= "," & "tb1.H05801 as tb1_H05801"
		sql &= "," & "tb1.H05802 as tb1_H05802"
		sql &= "," & "tb1.H05803 as tb1_H05803"
		sql &= "," & "tb1.H05804 as tb1_H05804"
		sql &= "," & "tb1.H05901 as tb1_H05901"
		sql &= "," & "tb1.H05902 as tb1_H05902"
		sql &= "," & "tb1.H05903 as tb1_H05903"
		sql &= "," & "tb1.H05904 as tb1_H05904"
		sql &= "," & "tb1.H06001 as tb1_H06001"
		sql &= "," & "tb1.H06002 as tb1_H06002"
		sql &= "," & "tb1.H06003 as tb1_H06003"
		sql &= "," & "tb1.H06004 as tb1_H06004"
		sql &= "," & "tb1.H056I as tb1_H056I"
		sql &= "," & "tb1.H066I as tb1_H066I"
		sql &= "," & "tb1.H057I as tb1_H057I"
		sql &= "," & "tb1.H058I as tb1_H058I"
		sql &= "," & "tb1.H059I as tb1_H059I"
		sql &= "," & "tb1.H060I as tb1_H060I"
		sql &= "," & "tb1.省令8条 as tb1_省令8条"

		' Only the source table differs from the first method. The year, prefecture and insurer
		' filter below is identical.
		sql &= " from 様式24HF02N as tb1"
		'-----------------------------------------------
		'   WHERE部
		'-----------------------------------------------
		sql &= " " & " where tb1.年度 = " & " '" & gﾈﾝﾄﾞ & "'"
		sql &= " " & " and " & " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
		sql &= " " & " and " & " (( " & gikbn1.ToString & " = 0 " & " and " & " tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")"
		sql &= " " & " or " & " ( " & gikbn1.ToString & "= 1 " & " and " & " " & " (select SEL from 保険者マスタ where TCD = " & " tb1.都道府県番号 " & " and " & " HCD = tb1.保険者番号) " & " = 1)) "
		'-----------------------------------------------
		'   UPDATE部
		'-----------------------------------------------

		'-----------------------------------------------
		Dim UPDATE_sql As String

	
		Try

			' As in the first method, this reader remains open while the per-row updates are
			' executed through db.
			r = db.ExecuteSql2(sql)
			If r.HasRows Then
				Do While r.Read

					'-----------------------------------------------
					'   変数定義 & セット
					'-----------------------------------------------


					Dim wtb1_年度 As Date = r.Item("tb1_年度")
					' Unchecked casts: a NULL key or part column throws here and ends the run
					' through the Catch below.
					Dim wtb1_都道府県番号 As Decimal = r.Item("tb1_都道府県番号")
					Dim wtb1_保険者番号 As Decimal = r.Item("tb1_保険者番号")
					' NULL text becomes '' on write-back, the same as in the first method.
					Dim wtb1_H01001 As String = IIf(IsDBNull(r.Item("tb1_H01001")), "", r.Item("tb1_H01001"))
					Dim wtb1_H01002 As String = IIf(IsDBNull(r.Item("tb1_H01002")), "", r.Item("tb1_H01002"))
					Dim wtb1_H01003 As String = IIf(IsDBNull(r.Item("tb1_H01003")), "", r.Item("tb1_H01003"))
					Dim wtb1_H01004 As String = IIf(IsDBNull(r.Item("tb1_H01004")), "", r.Item("tb1_H01004"))
					' These parts feed the sums below and are not written back individually.
					Dim wtb1_H05601 As Decimal = r.Item("tb1_H05601")
					Dim wtb1_H05602 As Decimal = r.Item("tb1_H05602")
					Dim wtb1_H05603 As Decimal = r.Item("tb1_H05603")
					Dim wtb1_H05604 As Decimal = r.Item("tb1_H05604")
					Dim wtb1_H06601 As Decimal = r.Item("tb1_H06601")
					Dim wtb1_H06602 As Decimal = r.Item("tb1_H06602")
					Dim wtb1_H06603 As Decimal = r.Item("tb1_H06603")
					Dim wtb1_H06604 As Decimal = r.Item("tb1_H06604")
					Dim wtb1_H05701 As Decimal = r.Item("tb1_H05701")
					Dim wtb1_H05702 As Decimal = r.Item("tb1_H05702")
					Dim wtb1_H05703 As Decimal = r.Item("tb1_H05703")
					Dim wtb1_H05704 As Decimal = r.Item("tb1_H05704")
					Dim wtb1_H05801 As Decimal = r.Item("tb1_H05801")
					Dim wtb1_H05802 As Decimal = r.Item("tb1_H05802")
					Dim wtb1_H05803 As Decimal = r.Item("tb1_H05803")
					Dim wtb1_H05804 As Decimal = r.Item("tb1_H05804")
					Dim wtb1_H05901 As Decimal = r.Item("tb1_H05901")
					Dim wtb1_H05902 As Decimal = r.Item("tb1_H05902")
					Dim wtb1_H05903 As Decimal = r.Item("tb1_H05903")
					Dim wtb1_H05904 As Decimal = r.Item("tb1_H05904")
					Dim wtb1_H06001 As Decimal = r.Item("tb1_H06001")
					Dim wtb1_H06002 As Decimal = r.Item("tb1_H06002")
					Dim wtb1_H06003 As Decimal = r.Item("tb1_H06003")
					Dim wtb1_H06004 As Decimal = r.Item("tb1_H06004")
					'-----------------------------------------------
					'   UPDATE実行 ：　変数使用
					'-----------------------------------------------

					'-----------------------------------------------
					'   UPDATE部
					'-----------------------------------------------
					UPDATE_sql = "UPDATE " & "様式24HF02N" & " SET "
					' H001 is taken from the 様式24HF02 row with the same year, prefecture and
					' insurer, and it is inserted unquoted. Whatever Refer2 returns therefore
					' becomes raw SQL, so it must be a valid literal such as a number.
					UPDATE_sql &= "" & " H001 = " & " " & Refer2("様式24HF02", "H001", "年度 = '" & wtb1_年度 & "' And 都道府県番号 = " & wtb1_都道府県番号 & " And 保険者番号 = " & wtb1_保険者番号, "")
					' Quote doubling keeps each text value inside its literal.
					UPDATE_sql &= "," & "H01001 = " & " '" & Replace(wtb1_H01001, "'", "''") & "'"
					UPDATE_sql &= "," & "H01002 = " & " '" & Replace(wtb1_H01002, "'", "''") & "'"
					UPDATE_sql &= "," & "H01003 = " & " '" & Replace(wtb1_H01003, "'", "''") & "'"
					UPDATE_sql &= "," & "H01004 = " & " '" & Replace(wtb1_H01004, "'", "''") & "'"
					' Each total is the sum of its four parts, for example 5 + 0 + 0 + 2 gives
					' H056I = 7.
					UPDATE_sql &= "," & "H056I = " & " " & (wtb1_H05601 + wtb1_H05602 + wtb1_H05603 + wtb1_H05604)
					UPDATE_sql &= "," & "H066I = " & " " & (wtb1_H06601 + wtb1_H06602 + wtb1_H06603 + wtb1_H06604)
					UPDATE_sql &= "," & "H057I = " & " " & (wtb1_H05701 + wtb1_H05702 + wtb1_H05703 + wtb1_H05704)
					UPDATE_sql &= "," & "H058I = " & " " & (wtb1_H05801 + wtb1_H05802 + wtb1_H05803 + wtb1_H05804)
					UPDATE_sql &= "," & "H059I = " & " " & (wtb1_H05901 + wtb1_H05902 + wtb1_H05903 + wtb1_H05904)
					UPDATE_sql &= "," & "H060I = " & " " & (wtb1_H06001 + wtb1_H06002 + wtb1_H06003 + wtb1_H06004)
					' This is the same 算定省令 lookup as in the first method, keyed by the row's
					' year, prefecture and insurer.
					UPDATE_sql &= "," & "省令8条 = " & " '" & Refer("算定省令", "基盤", "NENDO = '" & wtb1_年度 & "' And TCD = " & wtb1_都道府県番号 & " And HCD = " & wtb1_保険者番号, "") & "'"
					' The WHERE on PKSEQ limits each UPDATE to the current reader row of
					' 様式24HF02N.
					UPDATE_sql += " where PKSEQ = " & r.Item("tb1_PKSEQ") & ";"
					db.ExecuteSql(UPDATE_sql)

				Loop
			End If

			Return True
		Catch ex As Exception

			' The message is prefixed with this method's name, and the original exception is kept
			' as the inner exception.
			Throw New Exception("基024F2続更 " & ex.Message, ex)
		Finally
			' Disposes the reader on every exit path, including when ExecuteSql2 fails and r is
			' still Nothing, which the check guards against.
			If r IsNot Nothing Then
				r.Dispose()
			End If
		End Try
	End Function
End Class
