' Recomputes the summary columns of 基盤安定表 for the current year and prefecture, for each insurer
' whose 基様式選択表 row has Y022F set to 1. For each selected row it reads the 様式22HF1/様式22HF1N flags
' and splits four slots of 様式22HF4/様式22HF4N amounts by those flags. It adds fixed 様式24HF2 amounts
' and a half-sum into X10, then writes one UPDATE per row, keyed by PKSEQ. The method returns True
' when every row has been processed and throws a wrapped exception otherwise.
Imports System.Data.Odbc
Imports System.Math

Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class ClsSumm

    ''' <summary>
    ''' Works on the shared gﾈﾝﾄﾞ and gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ values, so those must be set before the call.
    ''' </summary>
    Public Function 基安更附2() As Boolean
        ' Declared outside the Try so the Finally block can dispose it even when ExecuteSql2 or a
        ' read fails.
        Dim dataReader As OdbcDataReader = Nothing
        ' Becomes True only after the loop completes; the Catch rethrows, so a False result is
        ' never actually returned.
        Dim bl As Boolean = False
        Dim strSQL As String

        ' Only PKSEQ, 年度, 都道府県番号, 保険者番号, X0904, X0906 and X09_8 are read back from this result;
        ' the other selected columns are overwritten by the UPDATE.
        strSQL = "select "
        strSQL += " tb1.PKSEQ as tb1_PKSEQ"
        strSQL += ",tb1.年度 as tb1_年度"
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"
        strSQL += ",tb1.X0202 as tb1_X0202"
        strSQL += ",tb1.X0302 as tb1_X0302"
        strSQL += ",tb1.X0402 as tb1_X0402"
        strSQL += ",tb1.X0405 as tb1_X0405"
        strSQL += ",tb1.X0502 as tb1_X0502"
        strSQL += ",tb1.X0505 as tb1_X0505"
        strSQL += ",tb1.X0602 as tb1_X0602"
        strSQL += ",tb1.X0605 as tb1_X0605"
        strSQL += ",tb1.X0702 as tb1_X0702"
        strSQL += ",tb1.X0705 as tb1_X0705"
        strSQL += ",tb1.X0802 as tb1_X0802"
        strSQL += ",tb1.X0805 as tb1_X0805"
        strSQL += ",tb1.X0902 as tb1_X0902"
        strSQL += ",tb1.X0905 as tb1_X0905"
        strSQL += ",tb1.X10 as tb1_X10"
        strSQL += ",tb1.X0904 as tb1_X0904"
        strSQL += ",tb1.X0906 as tb1_X0906"
        strSQL += ",tb1.X09_8 as tb1_X09_8"

        strSQL += " from 基盤安定表 as tb1"

        ' The scalar subquery ties each row to its own year, prefecture and insurer in 基様式選択表; if
        ' that table has no matching row, the subquery yields NULL, the comparison with 1 is not
        ' true, and the row is skipped.
        strSQL += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " &
                  " and " &
                  " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() &
                  " and  " &
                  " (" & "select Y022F from 基様式選択表 where " &
                  " NENDO = tb1.年度 " &
                  " and " &
                  " TCD = tb1.都道府県番号 " &
                  " and " &
                  " HCD = tb1.保険者番号" &
                  ")" & " = 1 "

        Try
            Dim strUpdSQL As String

            ' The reader stays open while each row's UPDATE is sent through db.ExecuteSql inside
            ' the loop.
            dataReader = db.ExecuteSql2(strSQL)

            ' With no matching rows the loop is skipped and the method still returns True without
            ' updating anything.
            If dataReader.HasRows Then
                Do While dataReader.Read
                    '年度,都道府県番号,保険者番号取得
                    Dim p1_年度 As Date = CDate(dataReader.Item("tb1_年度"))
                    Dim p1_都道府県番号 As Decimal = CDec(dataReader.Item("tb1_都道府県番号"))
                    Dim p1_保険者番号 As Decimal = CDec(dataReader.Item("tb1_保険者番号"))

                    ' z09–z12 come from 様式22HF1 and zz09–zz12 from 様式22HF1N. Each value acts as a
                    ' flag for slots 01–04, where 1 means the slot's amounts count toward the
                    ' X0402/X0602/X0802 sums and any other value routes them elsewhere.
                    Dim z09 As Decimal = Refer2("様式22HF1", "H04101", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, "")
                    Dim z10 As Decimal = Refer2("様式22HF1", "H04102", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, "")
                    Dim z11 As Decimal = Refer2("様式22HF1", "H04103", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, "")
                    Dim z12 As Decimal = Refer2("様式22HF1", "H04104", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, "")

                    Dim zz09 As Decimal = Refer2("様式22HF1N", "H04101", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, "")
                    Dim zz10 As Decimal = Refer2("様式22HF1N", "H04102", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, "")
                    Dim zz11 As Decimal = Refer2("様式22HF1N", "H04103", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, "")
                    Dim zz12 As Decimal = Refer2("様式22HF1N", "H04104", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, "")

                    ' IIf is an ordinary function, so both branches are evaluated and every Refer2
                    ' lookup runs whatever the flag is; only the choice of value depends on it.
                    Dim z15 As Decimal = IIf(z09 = 1, Refer2("様式22HF4", "H09301", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""), 0)
                    Dim z16 As Decimal = IIf(z10 = 1, Refer2("様式22HF4", "H09302", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""), 0)
                    Dim z17 As Decimal = IIf(z11 = 1, Refer2("様式22HF4", "H09303", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""), 0)
                    Dim z18 As Decimal = IIf(z12 = 1, Refer2("様式22HF4", "H09304", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""), 0)
                    Dim zz15 As Decimal = IIf(zz09 = 1, Refer2("様式22HF4N", "H09301", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""), 0)
                    Dim zz16 As Decimal = IIf(zz10 = 1, Refer2("様式22HF4N", "H09302", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""), 0)
                    Dim zz17 As Decimal = IIf(zz11 = 1, Refer2("様式22HF4N", "H09303", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""), 0)
                    Dim zz18 As Decimal = IIf(zz12 = 1, Refer2("様式22HF4N", "H09304", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""), 0)

                    ' Sum of H093xx for flagged slots only. The same sum is rebuilt inline for
                    ' X0402 and also fed into X0902.
                    Dim z21 As Decimal = z15 + z16 + z17 + z18 + zz15 + zz16 + zz17 + zz18

                    ' Taken from 様式24HF2 without regard to the flags; it goes to X0405 and into
                    ' x0905.
                    Dim gg As Decimal = Refer2("様式24HF2", "A116", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, "")

                    ' The complement of z15–zz18: each H093xx value lands in z15…zz18 or in ff…fm,
                    ' never both. For example, with z09 = 1 and z10 = 0, H09301 goes to z15
                    ' (X0402) and H09302 goes to fg (X0502).
                    Dim ff As Decimal = IIf(z09 = 1, 0, Refer2("様式22HF4", "H09301", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""))
                    Dim fg As Decimal = IIf(z10 = 1, 0, Refer2("様式22HF4", "H09302", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""))
                    Dim fh As Decimal = IIf(z11 = 1, 0, Refer2("様式22HF4", "H09303", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""))
                    Dim fi As Decimal = IIf(z12 = 1, 0, Refer2("様式22HF4", "H09304", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""))
                    Dim fj As Decimal = IIf(zz09 = 1, 0, Refer2("様式22HF4N", "H09301", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""))
                    Dim fk As Decimal = IIf(zz10 = 1, 0, Refer2("様式22HF4N", "H09302", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""))
                    Dim fl As Decimal = IIf(zz11 = 1, 0, Refer2("様式22HF4N", "H09303", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""))
                    Dim fm As Decimal = IIf(zz12 = 1, 0, Refer2("様式22HF4N", "H09304", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""))
                    ' Sum of H093xx for unflagged slots, written to X0502 and included in X0902.
                    Dim zf As Decimal = ff + fg + fh + fi + fj + fk + fl + fm

                    Dim hy As Decimal = Refer2("様式24HF2", "A136", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, "")
                    ' Same split as for H093xx, applied to H096xx: flagged slots here feed yw and
                    ' X0602, and unflagged ones feed un and X0702 further down.
                    Dim zy As Decimal = IIf(z09 = 1, Refer2("様式22HF4", "H09601", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""), 0)
                    Dim zz As Decimal = IIf(z10 = 1, Refer2("様式22HF4", "H09602", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""), 0)
                    Dim zza As Decimal = IIf(z11 = 1, Refer2("様式22HF4", "H09603", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""), 0)
                    Dim zzb As Decimal = IIf(z12 = 1, Refer2("様式22HF4", "H09604", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""), 0)
                    Dim zzc As Decimal = IIf(zz09 = 1, Refer2("様式22HF4N", "H09601", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""), 0)
                    Dim zzd As Decimal = IIf(zz10 = 1, Refer2("様式22HF4N", "H09602", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""), 0)
                    Dim zze As Decimal = IIf(zz11 = 1, Refer2("様式22HF4N", "H09603", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""), 0)
                    Dim zzf As Decimal = IIf(zz12 = 1, Refer2("様式22HF4N", "H09604", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""), 0)
                    ' Flagged H096xx total for X0602 and X0902.
                    Dim yw As Decimal = zy + zz + zza + zzb + zzc + zzd + zze + zzf

                    Dim ka As Decimal = Refer2("様式24HF2", "A126", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, "")
                    ' Unflagged H096xx, the counterpart of zy…zzf.
                    Dim ua As Decimal = IIf(z09 = 1, 0, Refer2("様式22HF4", "H09601", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""))
                    Dim ub As Decimal = IIf(z10 = 1, 0, Refer2("様式22HF4", "H09602", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""))
                    Dim uc As Decimal = IIf(z11 = 1, 0, Refer2("様式22HF4", "H09603", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""))
                    Dim ud As Decimal = IIf(z12 = 1, 0, Refer2("様式22HF4", "H09604", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""))
                    Dim ue As Decimal = IIf(zz09 = 1, 0, Refer2("様式22HF4N", "H09601", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""))
                    Dim uf As Decimal = IIf(zz10 = 1, 0, Refer2("様式22HF4N", "H09602", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""))
                    Dim ug As Decimal = IIf(zz11 = 1, 0, Refer2("様式22HF4N", "H09603", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""))
                    Dim uh As Decimal = IIf(zz12 = 1, 0, Refer2("様式22HF4N", "H09604", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""))
                    Dim un As Decimal = ua + ub + uc + ud + ue + uf + ug + uh

                    ' A146 from 様式24HF2, written to X0705 and added into x0905.
                    Dim jk As Decimal = Refer2("様式24HF2", "A146", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, "")
                    ' H099xx is collected only for slots whose flag is 1; its total bn goes to
                    ' X0802 and into X0902.
                    Dim bc As Decimal = IIf(z09 = 1, Refer2("様式22HF4", "H09901", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""), 0)
                    Dim bd As Decimal = IIf(z10 = 1, Refer2("様式22HF4", "H09902", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""), 0)
                    Dim be As Decimal = IIf(z11 = 1, Refer2("様式22HF4", "H09903", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""), 0)
                    Dim bf As Decimal = IIf(z12 = 1, Refer2("様式22HF4", "H09904", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""), 0)
                    Dim bg As Decimal = IIf(zz09 = 1, Refer2("様式22HF4N", "H09901", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""), 0)
                    Dim bh As Decimal = IIf(zz10 = 1, Refer2("様式22HF4N", "H09902", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""), 0)
                    Dim bi As Decimal = IIf(zz11 = 1, Refer2("様式22HF4N", "H09903", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""), 0)
                    Dim bj As Decimal = IIf(zz12 = 1, Refer2("様式22HF4N", "H09904", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, ""), 0)
                    Dim bn As Decimal = bc + bd + be + bf + bg + bh + bi + bj

                    ' A306 from 様式24HF2, written to X0805 and the last term of x0905.
                    Dim ta As Decimal = Refer2("様式24HF2", "A306", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, "")


                    ' Total of the five 様式24HF2 amounts. It fills X0905 and is also needed for
                    ' X10, where it replaces the X0905 value originally read from the table.
                    Dim x0905 As Decimal = gg + hy + ka + jk + ta

                    ' Built fresh for each row. Values are appended as text, so each Refer2 result
                    ' and sum appears in the SQL in its default string form.
                    strUpdSQL = "UPDATE 基盤安定表 SET "

                    ' X0202 and X0302 copy H022 and H041 from 様式22H directly, with no flag
                    ' involved.
                    strUpdSQL += " X0202 =  " & Refer2("様式22H", "H022", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, "")

                    strUpdSQL += ",X0302 =  " & Refer2("様式22H", "H041", "年度 = '" & p1_年度 & "' And 都道府県番号 = " & p1_都道府県番号 & " And 保険者番号 = " & p1_保険者番号, "")

                    ' The flag-split sums below repeat the arithmetic behind z21, zf, yw, un and
                    ' bn, so a change to one side must be mirrored on the other.
                    strUpdSQL += ",X0402 =  " & (z15 + z16 + z17 + z18 + zz15 + zz16 + zz17 + zz18)

                    strUpdSQL += ",X0405 =  " & gg
                    strUpdSQL += ",X0502 =  " & (ff + fg + fh + fi + fj + fk + fl + fm)
                    strUpdSQL += ",X0505 =  " & hy
                    strUpdSQL += ",X0602 =  " & (zy + zz + zza + zzb + zzc + zzd + zze + zzf)
                    strUpdSQL += ",X0605 =  " & ka
                    strUpdSQL += ",X0702 =  " & (ua + ub + uc + ud + ue + uf + ug + uh)
                    strUpdSQL += ",X0705 =  " & jk
                    strUpdSQL += ",X0802 =  " & (bc + bd + be + bf + bg + bh + bi + bj)
                    strUpdSQL += ",X0805 =  " & ta
                    ' X0902 totals the five flag-split sums. With all flags at 1 the unflagged
                    ' totals zf and un are zero, and X0902 equals X0402 + X0602 + X0802.
                    strUpdSQL += ",X0902 =  " & (z21 + zf + yw + un + bn)
                    strUpdSQL += ",X0905 =  " & x0905
                    ' X10 is half of X0904 + x0905 + X0906 + X09_8. X0904, X0906 and X09_8 are the
                    ' values read before this update, while x0905 is the newly computed one. For
                    ' example, 100 + 51 + 0 + 0 gives 75.5, which cm.Round(…, 0, 1) rounds to zero
                    ' decimals, and "{0:0}" writes with no fraction.
                    strUpdSQL += ",X10 =  " & String.Format("{0:0}", cm.Round(CDec((dataReader.Item("tb1_X0904") + x0905 + dataReader.Item("tb1_X0906") + dataReader.Item("tb1_X09_8")) * 1 / 2), 0, 1))
                    ' PKSEQ from the current reader row limits the UPDATE to exactly the row being
                    ' processed.
                    strUpdSQL = strUpdSQL + (" where PKSEQ = " & dataReader.Item("tb1_PKSEQ") & ";")

                    ' Each row is written as soon as it is computed and this method opens no
                    ' transaction, so rows updated before a later failure keep their new values.
                    db.ExecuteSql(strUpdSQL)

                Loop

            End If
            bl = True

        Catch ex As System.Exception
            ' Prefixes the method name to the message and keeps the original exception as
            ' InnerException, so callers can tell which summary step failed.
            Throw New System.Exception("基安更附2 " + ex.Message, ex)
        Finally
            ' Runs on success and on failure, releasing the reader whether or not every row was
            ' processed.
            If dataReader IsNot Nothing Then
                dataReader.Dispose()
            End If

        End Try

        ' Reached only on success, so the value returned is True.
        Return bl
    End Function


End Class
