' Recomputes derived columns for rows of 様式23HF02 and 様式23HF02N that belong to the current year
' and prefecture. Each method first selects the matching rows. It then builds and runs one UPDATE
' per row, keyed by PKSEQ, which writes the totals H056I to H060I, stores H01001 to H01004 again
' with NULL turned into an empty string, and sets 省令8条 from a Refer lookup on 算定省令. 基023F2続更 also
' copies H001 from the matching 様式23HF02 row into 様式23HF02N. Which rows are touched depends on
' gikbn1 together with the globals gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.
Partial Public Class ClsKousin

    ''' <summary>
    ''' Returns True once every selected row has had its UPDATE run; any failure is rethrown, so the
    ''' False set below never reaches a caller.
    ''' </summary>
    Public Function 基023F2更(ByVal gikbn1 As Integer) As Boolean
        Dim Reader As Odbc.OdbcDataReader = Nothing
        基023F2更 = False
        Dim SQL As String
        SQL = "select "
        SQL &= " tb1.PKSEQ as tb1_PKSEQ"
        SQL &= ",tb1.年度 as tb1_年度"
        SQL &= ",tb1.都道府県番号 as tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 as tb1_保険者番号"
        SQL &= ",tb1.H001 as tb1_H001"
        SQL &= ",tb1.H01001 as tb1_H01001"
        SQL &= ",tb1.H01002 as tb1_H01002"
        SQL &= ",tb1.H01003 as tb1_H01003"
        SQL &= ",tb1.H01004 as tb1_H01004"
        SQL &= ",tb1.H05601 as tb1_H05601"
        SQL &= ",tb1.H05602 as tb1_H05602"
        SQL &= ",tb1.H05603 as tb1_H05603"
        SQL &= ",tb1.H05604 as tb1_H05604"
        SQL &= ",tb1.H05701 as tb1_H05701"
        SQL &= ",tb1.H05702 as tb1_H05702"
        SQL &= ",tb1.H05703 as tb1_H05703"
        SQL &= ",tb1.H05704 as tb1_H05704"
        SQL &= ",tb1.H05801 as tb1_H05801"
        SQL &= ",tb1.H05802 as tb1_H05802"
        SQL &= ",tb1.H05803 as tb1_H05803"
        SQL &= ",tb1.H05804 as tb1_H05804"
        SQL &= ",tb1.H05901 as tb1_H05901"
        SQL &= ",tb1.H05902 as tb1_H05902"
        SQL &= ",tb1.H05903 as tb1_H05903"
        SQL &= ",tb1.H05904 as tb1_H05904"
        SQL &= ",tb1.H06001 as tb1_H06001"
        SQL &= ",tb1.H06002 as tb1_H06002"
        SQL &= ",tb1.H06003 as tb1_H06003"
        SQL &= ",tb1.H06004 as tb1_H06004"
        SQL &= ",tb1.H056I as tb1_H056I"
        SQL &= ",tb1.H057I as tb1_H057I"
        SQL &= ",tb1.H058I as tb1_H058I"
        SQL &= ",tb1.H059I as tb1_H059I"
        SQL &= ",tb1.H060I as tb1_H060I"
        SQL &= ",tb1.省令8条 as tb1_省令8条"
        SQL &= " from 様式23HF02 as tb1"
        ' gikbn1 is spliced in as a literal, so the database makes the choice. With 0, the first
        ' branch reads 0 = 0 and limits rows to the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, while the second
        ' reads 0= 1 and is false. With 1, every insurer of the prefecture whose 保険者マスタ row has
        ' SEL = 1 is taken. Any other value makes both branches false, so nothing is updated and
        ' True is still returned.
        SQL &= " " & " where tb1.年度 = " & " '" & gﾈﾝﾄﾞ & "' " & " and " & " tb1.都道府県番号 = " & " " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " & " and " & " (" & "(" & " " & gikbn1.ToString & " = 0 " & " and " & " tb1.保険者番号 = " & " " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") " & " or " & " (" & " " & gikbn1.ToString & "= 1 " & " and  " & " " & "(select SEL from 保険者マスタ where TCD = " & " tb1.都道府県番号 " & " and " & " HCD = tb1.保険者番号) " & " = 1" & ")) "
        Try
            Reader = db.ExecuteSql2(SQL)
            ' With no matching rows the loop is skipped and the method still reports success.
            If Reader.HasRows Then
                Dim SQL2 As String
                While Reader.Read
                    Dim p1年度 As Date = Reader("tb1_年度")
                    Dim p1都道府県番号 As Decimal = Reader("tb1_都道府県番号")
                    Dim p1保険者番号 As Decimal = Reader("tb1_保険者番号")
                    ' H01001 to H01004 may be NULL; IIf maps NULL to an empty string so the UPDATE
                    ' stores '' for them.
                    Dim p1H056 As String = IIf(IsDBNull(Reader("tb1_H01001")), "", Reader("tb1_H01001"))
                    Dim p1H057 As String = IIf(IsDBNull(Reader("tb1_H01002")), "", Reader("tb1_H01002"))
                    Dim p1H058 As String = IIf(IsDBNull(Reader("tb1_H01003")), "", Reader("tb1_H01003"))
                    Dim p1H059 As String = IIf(IsDBNull(Reader("tb1_H01004")), "", Reader("tb1_H01004"))
                    ' The twenty amount columns are read without a NULL check; a NULL in any of
                    ' them makes the Decimal conversion throw, which leaves the loop through the
                    ' Catch below.
                    Dim p1H05601 As Decimal = Reader("tb1_H05601")
                    Dim p1H05602 As Decimal = Reader("tb1_H05602")
                    Dim p1H05603 As Decimal = Reader("tb1_H05603")
                    Dim p1H05604 As Decimal = Reader("tb1_H05604")
                    Dim p1H05701 As Decimal = Reader("tb1_H05701")
                    Dim p1H05702 As Decimal = Reader("tb1_H05702")
                    Dim p1H05703 As Decimal = Reader("tb1_H05703")
                    Dim p1H05704 As Decimal = Reader("tb1_H05704")
                    Dim p1H05801 As Decimal = Reader("tb1_H05801")
                    Dim p1H05802 As Decimal = Reader("tb1_H05802")
                    Dim p1H05803 As Decimal = Reader("tb1_H05803")
                    Dim p1H05804 As Decimal = Reader("tb1_H05804")
                    Dim p1H05901 As Decimal = Reader("tb1_H05901")
                    Dim p1H05902 As Decimal = Reader("tb1_H05902")
                    Dim p1H05903 As Decimal = Reader("tb1_H05903")
                    Dim p1H05904 As Decimal = Reader("tb1_H05904")
                    Dim p1H06001 As Decimal = Reader("tb1_H06001")
                    Dim p1H06002 As Decimal = Reader("tb1_H06002")
                    Dim p1H06003 As Decimal = Reader("tb1_H06003")
                    Dim p1H06004 As Decimal = Reader("tb1_H06004")
                    SQL2 = "UPDATE 様式23HF02" & " SET "
                    ' Single quotes are doubled so that a value like O'Neil becomes 'O''Neil'
                    ' inside the SQL literal.
                    SQL2 &= " H01001 = " & " '" & Replace(p1H056, "'", "''") & "'"
                    SQL2 &= "," & "H01002 = " & " '" & Replace(p1H057, "'", "''") & "'"
                    SQL2 &= "," & "H01003 = " & " '" & Replace(p1H058, "'", "''") & "'"
                    SQL2 &= "," & "H01004 = " & " '" & Replace(p1H059, "'", "''") & "'"
                    ' Because + binds tighter than &, the four parts are added as Decimal before
                    ' concatenation; for example, H05601 to H05604 of 10, 20, 0 and 5 give H056I =
                    ' 35.
                    SQL2 &= "," & "H056I = " & " " & p1H05601 + p1H05602 + p1H05603 + p1H05604
                    SQL2 &= "," & "H057I = " & " " & p1H05701 + p1H05702 + p1H05703 + p1H05704
                    SQL2 &= "," & "H058I = " & " " & p1H05801 + p1H05802 + p1H05803 + p1H05804
                    SQL2 &= "," & "H059I = " & " " & p1H05901 + p1H05902 + p1H05903 + p1H05904
                    SQL2 &= "," & "H060I = " & " " & p1H06001 + p1H06002 + p1H06003 + p1H06004
                    ' 省令8条 comes from Refer on 算定省令, column 基盤, filtered by this row's year,
                    ' prefecture and insurer; the result is quote-escaped and stored as text.
                    SQL2 &= "," & "省令8条 = " & " '" & Replace(Refer("算定省令", "基盤", "NENDO = '" & p1年度 & "' And TCD = " & p1都道府県番号 & " And HCD = " & p1保険者番号, ""), "'", "''") & "'"
                    ' PKSEQ ties the UPDATE to the row just read, so each selected row gets
                    ' exactly one statement.
                    SQL2 += " where PKSEQ = " & Reader("tb1_PKSEQ") & ";"
                    db.ExecuteSql(SQL2)
                End While
            End If
            基023F2更 = True
        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as the
            ' inner one, so a caller can tell which step failed.
            Throw New Exception("基023F2更 " & ex.Message, ex)
        Finally
            ' Runs on success and on failure alike, releasing the reader returned by ExecuteSql2.
            If Reader IsNot Nothing Then Reader.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Follows the same flow as 基023F2更 but reads and writes 様式23HF02N, and also sets H001 from
    ''' 様式23HF02.
    ''' </summary>
    Public Function 基023F2続更(ByVal gikbn1 As Integer) As Boolean
        Dim Reader As Odbc.OdbcDataReader = Nothing
        基023F2続更 = False
        Dim SQL As String
        SQL = "select "
        SQL &= " tb1.PKSEQ as tb1_PKSEQ"
        SQL &= ",tb1.年度 as tb1_年度"
        SQL &= ",tb1.都道府県番号 as tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 as tb1_保険者番号"
        SQL &= ",tb1.H001 as tb1_H001"
        SQL &= ",tb1.H01001 as tb1_H01001"
        SQL &= ",tb1.H01002 as tb1_H01002"
        SQL &= ",tb1.H01003 as tb1_H01003"
        SQL &= ",tb1.H01004 as tb1_H01004"
        SQL &= ",tb1.H05601 as tb1_H05601"
        SQL &= ",tb1.H05602 as tb1_H05602"
        SQL &= ",tb1.H05603 as tb1_H05603"
        SQL &= ",tb1.H05604 as tb1_H05604"
        SQL &= ",tb1.H05701 as tb1_H05701"
        SQL &= ",tb1.H05702 as tb1_H05702"
        SQL &= ",tb1.H05703 as tb1_H05703"
        SQL &= ",tb1.H05704 as tb1_H05704"
        SQL &= ",tb1.H05801 as tb1_H05801"
        SQL &= ",tb1.H05802 as tb1_H05802"
        SQL &= ",tb1.H05803 as tb1_H05803"
        SQL &= ",tb1.H05804 as tb1_H05804"
        SQL &= ",tb1.H05901 as tb1_H05901"
        SQL &= ",tb1.H05902 as tb1_H05902"
        SQL &= ",tb1.H05903 as tb1_H05903"
        SQL &= ",tb1.H05904 as tb1_H05904"
        SQL &= ",tb1.H06001 as tb1_H06001"
        SQL &= ",tb1.H06002 as tb1_H06002"
        SQL &= ",tb1.H06003 as tb1_H06003"
        SQL &= ",tb1.H06004 as tb1_H06004"
        SQL &= ",tb1.H056I as tb1_H056I"
        SQL &= ",tb1.H057I as tb1_H057I"
        SQL &= ",tb1.H058I as tb1_H058I"
        SQL &= ",tb1.H059I as tb1_H059I"
        SQL &= ",tb1.H060I as tb1_H060I"
        SQL &= ",tb1.省令8条 as tb1_省令8条"
        SQL &= " from 様式23HF02N as tb1"
        ' Row selection follows the same gikbn1 rules as in 基023F2更: 0 picks the single insurer in
        ' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1 picks insurers whose master SEL is 1, and any other value picks none.
        SQL &= " " & " where tb1.年度 = " & " '" & gﾈﾝﾄﾞ & "' " & "  and  " & " tb1.都道府県番号 = " & " " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " & "  and  " & " (" & "(" & " " & gikbn1.ToString & " = 0 " & "  and  " & " tb1.保険者番号 = " & " " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") " & " or " & " (" & " " & gikbn1.ToString & "= 1 " & "  and  " & " " & "(select SEL from 保険者マスタ where TCD =" & " tb1.都道府県番号 " & "  and  " & " HCD = tb1.保険者番号) " & " = 1" & ")) "
        Try
            Reader = db.ExecuteSql2(SQL)
            If Reader.HasRows Then
                Dim SQL2 As String
                While Reader.Read
                    Dim p1年度 As Date = Reader("tb1_年度")
                    Dim p1都道府県番号 As Decimal = Reader("tb1_都道府県番号")
                    Dim p1保険者番号 As Decimal = Reader("tb1_保険者番号")
                    ' As above, NULL text columns become empty strings before being written back.
                    Dim p1H056 As String = IIf(IsDBNull(Reader("tb1_H01001")), "", Reader("tb1_H01001"))
                    Dim p1H057 As String = IIf(IsDBNull(Reader("tb1_H01002")), "", Reader("tb1_H01002"))
                    Dim p1H058 As String = IIf(IsDBNull(Reader("tb1_H01003")), "", Reader("tb1_H01003"))
                    Dim p1H059 As String = IIf(IsDBNull(Reader("tb1_H01004")), "", Reader("tb1_H01004"))
                    ' A NULL in any amount column throws here and ends processing through the
                    ' Catch.
                    Dim p1H05601 As Decimal = Reader("tb1_H05601")
                    Dim p1H05602 As Decimal = Reader("tb1_H05602")
                    Dim p1H05603 As Decimal = Reader("tb1_H05603")
                    Dim p1H05604 As Decimal = Reader("tb1_H05604")
                    Dim p1H05701 As Decimal = Reader("tb1_H05701")
                    Dim p1H05702 As Decimal = Reader("tb1_H05702")
                    Dim p1H05703 As Decimal = Reader("tb1_H05703")
                    Dim p1H05704 As Decimal = Reader("tb1_H05704")
                    Dim p1H05801 As Decimal = Reader("tb1_H05801")
                    Dim p1H05802 As Decimal = Reader("tb1_H05802")
                    Dim p1H05803 As Decimal = Reader("tb1_H05803")
                    Dim p1H05804 As Decimal = Reader("tb1_H05804")
                    Dim p1H05901 As Decimal = Reader("tb1_H05901")
                    Dim p1H05902 As Decimal = Reader("tb1_H05902")
                    Dim p1H05903 As Decimal = Reader("tb1_H05903")
                    Dim p1H05904 As Decimal = Reader("tb1_H05904")
                    Dim p1H06001 As Decimal = Reader("tb1_H06001")
                    Dim p1H06002 As Decimal = Reader("tb1_H06002")
                    Dim p1H06003 As Decimal = Reader("tb1_H06003")
                    Dim p1H06004 As Decimal = Reader("tb1_H06004")
                    SQL2 = "UPDATE 様式23HF02N" & " SET "
                    ' H001 is taken through Refer2 from the 様式23HF02 row with this row's year,
                    ' prefecture and insurer number, and is inserted without quotes, unlike the
                    ' text columns that follow.
                    SQL2 &= " H001 = " & " " & Refer2("様式23HF02", "H001", "年度 = " & "'" & p1年度 & "' And 都道府県番号 = " & p1都道府県番号 & " And 保険者番号 = " & p1保険者番号, "")
                    SQL2 &= "," & "H01001 = " & " '" & Replace(p1H056, "'", "''") & "'"
                    SQL2 &= "," & "H01002 = " & " '" & Replace(p1H057, "'", "''") & "'"
                    SQL2 &= "," & "H01003 = " & " '" & Replace(p1H058, "'", "''") & "'"
                    SQL2 &= "," & "H01004 = " & " '" & Replace(p1H059, "'", "''") & "'"
                    ' The totals are summed the same way as in 基023F2更, four parts per column.
                    SQL2 &= "," & "H056I = " & " " & p1H05601 + p1H05602 + p1H05603 + p1H05604
                    SQL2 &= "," & "H057I = " & " " & p1H05701 + p1H05702 + p1H05703 + p1H05704
                    SQL2 &= "," & "H058I = " & " " & p1H05801 + p1H05802 + p1H05803 + p1H05804
                    SQL2 &= "," & "H059I = " & " " & p1H05901 + p1H05902 + p1H05903 + p1H05904
                    SQL2 &= "," & "H060I = " & " " & p1H06001 + p1H06002 + p1H06003 + p1H06004
                    ' 省令8条 uses the same 算定省令 lookup and quote escaping as in 基023F2更.
                    SQL2 &= "," & "省令8条 = " & " '" & Replace(Refer("算定省令", "基盤", "NENDO = '" & p1年度 & "' And TCD = " & p1都道府県番号 & " And HCD = " & p1保険者番号, ""), "'", "''") & "'"
                    ' Keyed by PKSEQ of the current 様式23HF02N row, so only that row changes.
                    SQL2 += " where PKSEQ = " & Reader("tb1_PKSEQ") & ";"
                    db.ExecuteSql(SQL2)
                End While
            End If
            基023F2続更 = True
        Catch ex As Exception
            ' The wrapping names this method, so its errors can be told apart from those of
            ' 基023F2更.
            Throw New Exception("基023F2続更 " & ex.Message, ex)
        Finally
            ' The reader is released whether the loop finished or threw.
            If Reader IsNot Nothing Then Reader.Dispose()
        End Try
    End Function
End Class
