Option Strict Off

Imports GALDATEC.Common
Imports System.Data.Odbc

Partial Public Class ClsSummGpig

    ''' <summary>
    ''' Rolls GETUA0 figures up into the row whose hcd equals gikbn1, for each month from gskbn1 to
    ''' gskbn2 under gﾈﾝﾄﾞ and gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ. It first calls cm.Data_Insert once per month with
    ''' those keys and gdiv. It then sums a fixed list of G0A columns over every GETUA0 row whose
    ''' HCD the 保険者マスタ maps through NEWHCD to gikbn1, grouped by nendo, tuki and tcd. Each grouped
    ''' row is written back by an UPDATE that overwrites the same columns on that month's gikbn1
    ''' row. All inputs are class-level fields that must be set before the call, and the reads and
    ''' updates share one transaction.
    ''' </summary>
    Public Function 合_GA合() As Boolean
        ' Declared outside the Try so the Finally block can dispose it whether the query succeeded
        ' or threw.
        Dim WW_Dr As OdbcDataReader = Nothing
        ' Stays False until the commit has succeeded, and the Catch always rethrows, so a caller
        ' that gets a return value always gets True.
        Dim rtn As Boolean = False
        Dim wSQL As String
        Dim wSQL_GA合 As String


        ' Working copies of the month range, so the loop can advance wSkbn1 while gskbn1 stays
        ' intact for the BETWEEN filter built below.
        Dim wSkbn1 As String = gskbn1
        Dim wSkbn2 As String = gskbn2

        ' The exit test comes after the insert, so at least one Data_Insert call is made even when
        ' gskbn1 is already past gskbn2. A range spanning three months gives three calls.
        Do
            ' This runs before BeginTransaction, so it is not part of the transaction this method
            ' opens, and a later rollback here does not undo it.
            cm.Data_Insert("GETUA0", gﾈﾝﾄﾞ, wSkbn1, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString(), gikbn1.ToString(), gdiv.ToString())
            ' DateAdd converts the string to a Date and CStr turns the result back into text in
            ' the current culture's date format, so wSkbn1 may not keep the format gskbn1 was
            ' given in.
            wSkbn1 = CStr(DateAdd("m", 1, wSkbn1))
            ' Both operands are strings, so this is a text comparison. It only stops at the right
            ' month when both values share a format whose text order follows date order.
            If wSkbn1 > wSkbn2 Then
                Exit Do
            End If
        Loop

        ' The nendo value is quoted as a string literal while tcd is compared unquoted, so
        ' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ must render as a plain number.
        wSQL = " where " & _
                   "tb1.nendo = '" & "" & gﾈﾝﾄﾞ & "' " & _
                   "and " & _
                   "tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        ' BETWEEN includes both ends, so the first and last month of the range are both
        ' aggregated. The database compares these quoted values, so tuki must be stored in the
        ' same format as gskbn1 and gskbn2.
        wSQL = wSQL + " " & _
                   "and " & _
                   "tb1.tuki between '" & gskbn1 & "' and '" & gskbn2 & "'" & " " & _
                   "and "
        ' The correlated subquery maps each row's HCD to its NEWHCD. A TCD/HCD pair missing from
        ' the master yields NULL, which never equals gikbn1, so that row is left out. A pair
        ' matching several master rows makes the subquery return more than one row.
        wSQL = wSQL + " " & _
               "(select NEWHCD from 保険者マスタ where  TCD = tb1.TCD and HCD = tb1.HCD) = " & gikbn1.ToString()
        ' The grouping keys are the same columns the UPDATE later matches on, so each result row
        ' addresses exactly one month of one tcd.
        wSQL = wSQL + " group by nendo, tuki, tcd;"

        ' Each sum is aliased with a tb1_ prefix, and the update loop reads the values back by
        ' those aliases. Any column added here must also be added to the UPDATE, and the reverse,
        ' or the reader lookup by name fails.
        wSQL_GA合 = "select "
        wSQL_GA合 = wSQL_GA合 + " NENDO"
        wSQL_GA合 = wSQL_GA合 + ",TUKI"
        wSQL_GA合 = wSQL_GA合 + ",TCD"
        ' Example: if two source rows in one month have G0A005 values 3 and 4 and both HCDs map to
        ' gikbn1, this yields tb1_G0A005 = 7.
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A005) as tb1_G0A005"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A006) as tb1_G0A006"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A007) as tb1_G0A007"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A008) as tb1_G0A008"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A013) as tb1_G0A013"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A014) as tb1_G0A014"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A015) as tb1_G0A015"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A016) as tb1_G0A016"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A017) as tb1_G0A017"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A018) as tb1_G0A018"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A019) as tb1_G0A019"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A020) as tb1_G0A020"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A025) as tb1_G0A025"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A026) as tb1_G0A026"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A027) as tb1_G0A027"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A028) as tb1_G0A028"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A033) as tb1_G0A033"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A034) as tb1_G0A034"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A035) as tb1_G0A035"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A036) as tb1_G0A036"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A037) as tb1_G0A037"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A038) as tb1_G0A038"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A039) as tb1_G0A039"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A040) as tb1_G0A040"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A041) as tb1_G0A041"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A042) as tb1_G0A042"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A043) as tb1_G0A043"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A044) as tb1_G0A044"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A045) as tb1_G0A045"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A046) as tb1_G0A046"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A047) as tb1_G0A047"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A048) as tb1_G0A048"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A049) as tb1_G0A049"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A050) as tb1_G0A050"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A051) as tb1_G0A051"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A052) as tb1_G0A052"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A053) as tb1_G0A053"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A054) as tb1_G0A054"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A055) as tb1_G0A055"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A056) as tb1_G0A056"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A057) as tb1_G0A057"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A058) as tb1_G0A058"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A085) as tb1_G0A085"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A086) as tb1_G0A086"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A087) as tb1_G0A087"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A088) as tb1_G0A088"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A089) as tb1_G0A089"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A090) as tb1_G0A090"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A091) as tb1_G0A091"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A092) as tb1_G0A092"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A093) as tb1_G0A093"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A094) as tb1_G0A094"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A095) as tb1_G0A095"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A096) as tb1_G0A096"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A097) as tb1_G0A097"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A098) as tb1_G0A098"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A099) as tb1_G0A099"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A100) as tb1_G0A100"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A101) as tb1_G0A101"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A110) as tb1_G0A110"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A111) as tb1_G0A111"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A112) as tb1_G0A112"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A113) as tb1_G0A113"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A120) as tb1_G0A120"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A121) as tb1_G0A121"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A122) as tb1_G0A122"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A123) as tb1_G0A123"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A124) as tb1_G0A124"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A125) as tb1_G0A125"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A126) as tb1_G0A126"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A127) as tb1_G0A127"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A128) as tb1_G0A128"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A129) as tb1_G0A129"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A130) as tb1_G0A130"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A131) as tb1_G0A131"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A132) as tb1_G0A132"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A147) as tb1_G0A147"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A148) as tb1_G0A148"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A149) as tb1_G0A149"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A150) as tb1_G0A150"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A151) as tb1_G0A151"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A152) as tb1_G0A152"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A153) as tb1_G0A153"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A170) as tb1_G0A170"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A171) as tb1_G0A171"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A172) as tb1_G0A172"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A174) as tb1_G0A174"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A176) as tb1_G0A176"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A178) as tb1_G0A178"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A179) as tb1_G0A179"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A180) as tb1_G0A180"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A181) as tb1_G0A181"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A182) as tb1_G0A182"
        wSQL_GA合 = wSQL_GA合 + ",sum(G0A183) as tb1_G0A183"
        ' Reads and updates the same table. If the target gikbn1 row itself maps to gikbn1 in the
        ' master, its current values are included in the sum it is then overwritten with.
        wSQL_GA合 = wSQL_GA合 + " from GETUA0 as tb1"
        ' Appends the WHERE, GROUP BY and terminating semicolon built above, which must come after
        ' the FROM clause.
        wSQL_GA合 = wSQL_GA合 + wSQL

        Try
            ' The transaction is opened before the reader, so the SELECT and every UPDATE issued
            ' while it is still open run inside it.
            Call db.BeginTransaction()
            WW_Dr = db.ExecuteSql2(wSQL_GA合, -1)

            ' With no matching groups nothing is updated, but the transaction is still committed
            ' and True is returned.
            If WW_Dr.HasRows Then

                ' Each Read advances to the next grouped row. The updates are issued while this
                ' reader is still open on the same db object.
                Do Until WW_Dr.Read = False
                    Dim wstr As String
                    Dim wSQL_Update = ""

                    ' Matches the row by the group's own nendo and tuki values, both quoted as in
                    ' the aggregate filter.
                    wstr = " where " & _
                           "nendo = '" & "" & WW_Dr.Item("nendo") & "'" & " " & _
                           "and " & _
                           "tuki = " & " " & "'" & WW_Dr.Item("tuki") & "'"

                    ' The target is fixed to hcd = gikbn1 rather than the source HCDs, which is
                    ' what folds all mapped HCDs into that one row. If no such row exists, the
                    ' UPDATE changes nothing and no error is raised.
                    wstr = wstr + " " & _
                           "and " & _
                           "tcd = " & WW_Dr.Item("tcd") & " " & _
                           "and " & _
                           "hcd = " & gikbn1.ToString()

                    ' SET assigns the totals outright, so running the method again recomputes each
                    ' column instead of adding to it.
                    wSQL_Update = "update GETUA0 set "
                    ' Values are concatenated into the SQL text as they come from the reader, so
                    ' their text form must be valid as a SQL numeric literal.
                    wSQL_Update = wSQL_Update + " G0A005 = " & WW_Dr.Item("tb1_G0A005")
                    wSQL_Update = wSQL_Update + ",G0A006 = " & WW_Dr.Item("tb1_G0A006")
                    wSQL_Update = wSQL_Update + ",G0A007 = " & WW_Dr.Item("tb1_G0A007")
                    wSQL_Update = wSQL_Update + ",G0A008 = " & WW_Dr.Item("tb1_G0A008")
                    wSQL_Update = wSQL_Update + ",G0A013 = " & WW_Dr.Item("tb1_G0A013")
                    wSQL_Update = wSQL_Update + ",G0A014 = " & WW_Dr.Item("tb1_G0A014")
                    wSQL_Update = wSQL_Update + ",G0A015 = " & WW_Dr.Item("tb1_G0A015")
                    wSQL_Update = wSQL_Update + ",G0A016 = " & WW_Dr.Item("tb1_G0A016")
                    wSQL_Update = wSQL_Update + ",G0A017 = " & WW_Dr.Item("tb1_G0A017")
                    wSQL_Update = wSQL_Update + ",G0A018 = " & WW_Dr.Item("tb1_G0A018")
                    wSQL_Update = wSQL_Update + ",G0A019 = " & WW_Dr.Item("tb1_G0A019")
                    wSQL_Update = wSQL_Update + ",G0A020 = " & WW_Dr.Item("tb1_G0A020")
                    wSQL_Update = wSQL_Update + ",G0A025 = " & WW_Dr.Item("tb1_G0A025")
                    wSQL_Update = wSQL_Update + ",G0A026 = " & WW_Dr.Item("tb1_G0A026")
                    wSQL_Update = wSQL_Update + ",G0A027 = " & WW_Dr.Item("tb1_G0A027")
                    wSQL_Update = wSQL_Update + ",G0A028 = " & WW_Dr.Item("tb1_G0A028")
                    wSQL_Update = wSQL_Update + ",G0A033 = " & WW_Dr.Item("tb1_G0A033")
                    wSQL_Update = wSQL_Update + ",G0A034 = " & WW_Dr.Item("tb1_G0A034")
                    wSQL_Update = wSQL_Update + ",G0A035 = " & WW_Dr.Item("tb1_G0A035")
                    wSQL_Update = wSQL_Update + ",G0A036 = " & WW_Dr.Item("tb1_G0A036")
                    wSQL_Update = wSQL_Update + ",G0A037 = " & WW_Dr.Item("tb1_G0A037")
                    wSQL_Update = wSQL_Update + ",G0A038 = " & WW_Dr.Item("tb1_G0A038")
                    wSQL_Update = wSQL_Update + ",G0A039 = " & WW_Dr.Item("tb1_G0A039")
                    wSQL_Update = wSQL_Update + ",G0A040 = " & WW_Dr.Item("tb1_G0A040")
                    wSQL_Update = wSQL_Update + ",G0A041 = " & WW_Dr.Item("tb1_G0A041")
                    wSQL_Update = wSQL_Update + ",G0A042 = " & WW_Dr.Item("tb1_G0A042")
                    wSQL_Update = wSQL_Update + ",G0A043 = " & WW_Dr.Item("tb1_G0A043")
                    wSQL_Update = wSQL_Update + ",G0A044 = " & WW_Dr.Item("tb1_G0A044")
                    wSQL_Update = wSQL_Update + ",G0A045 = " & WW_Dr.Item("tb1_G0A045")
                    wSQL_Update = wSQL_Update + ",G0A046 = " & WW_Dr.Item("tb1_G0A046")
                    wSQL_Update = wSQL_Update + ",G0A047 = " & WW_Dr.Item("tb1_G0A047")
                    wSQL_Update = wSQL_Update + ",G0A048 = " & WW_Dr.Item("tb1_G0A048")
                    wSQL_Update = wSQL_Update + ",G0A049 = " & WW_Dr.Item("tb1_G0A049")
                    wSQL_Update = wSQL_Update + ",G0A050 = " & WW_Dr.Item("tb1_G0A050")
                    wSQL_Update = wSQL_Update + ",G0A051 = " & WW_Dr.Item("tb1_G0A051")
                    wSQL_Update = wSQL_Update + ",G0A052 = " & WW_Dr.Item("tb1_G0A052")
                    wSQL_Update = wSQL_Update + ",G0A053 = " & WW_Dr.Item("tb1_G0A053")
                    wSQL_Update = wSQL_Update + ",G0A054 = " & WW_Dr.Item("tb1_G0A054")
                    wSQL_Update = wSQL_Update + ",G0A055 = " & WW_Dr.Item("tb1_G0A055")
                    wSQL_Update = wSQL_Update + ",G0A056 = " & WW_Dr.Item("tb1_G0A056")
                    wSQL_Update = wSQL_Update + ",G0A057 = " & WW_Dr.Item("tb1_G0A057")
                    wSQL_Update = wSQL_Update + ",G0A058 = " & WW_Dr.Item("tb1_G0A058")
                    wSQL_Update = wSQL_Update + ",G0A085 = " & WW_Dr.Item("tb1_G0A085")
                    wSQL_Update = wSQL_Update + ",G0A086 = " & WW_Dr.Item("tb1_G0A086")
                    wSQL_Update = wSQL_Update + ",G0A087 = " & WW_Dr.Item("tb1_G0A087")
                    wSQL_Update = wSQL_Update + ",G0A088 = " & WW_Dr.Item("tb1_G0A088")
                    wSQL_Update = wSQL_Update + ",G0A089 = " & WW_Dr.Item("tb1_G0A089")
                    wSQL_Update = wSQL_Update + ",G0A090 = " & WW_Dr.Item("tb1_G0A090")
                    wSQL_Update = wSQL_Update + ",G0A091 = " & WW_Dr.Item("tb1_G0A091")
                    wSQL_Update = wSQL_Update + ",G0A092 = " & WW_Dr.Item("tb1_G0A092")
                    wSQL_Update = wSQL_Update + ",G0A093 = " & WW_Dr.Item("tb1_G0A093")
                    wSQL_Update = wSQL_Update + ",G0A094 = " & WW_Dr.Item("tb1_G0A094")
                    wSQL_Update = wSQL_Update + ",G0A095 = " & WW_Dr.Item("tb1_G0A095")
                    wSQL_Update = wSQL_Update + ",G0A096 = " & WW_Dr.Item("tb1_G0A096")
                    wSQL_Update = wSQL_Update + ",G0A097 = " & WW_Dr.Item("tb1_G0A097")
                    wSQL_Update = wSQL_Update + ",G0A098 = " & WW_Dr.Item("tb1_G0A098")
                    wSQL_Update = wSQL_Update + ",G0A099 = " & WW_Dr.Item("tb1_G0A099")
                    wSQL_Update = wSQL_Update + ",G0A100 = " & WW_Dr.Item("tb1_G0A100")
                    wSQL_Update = wSQL_Update + ",G0A101 = " & WW_Dr.Item("tb1_G0A101")
                    wSQL_Update = wSQL_Update + ",G0A110 = " & WW_Dr.Item("tb1_G0A110")
                    wSQL_Update = wSQL_Update + ",G0A111 = " & WW_Dr.Item("tb1_G0A111")
                    wSQL_Update = wSQL_Update + ",G0A112 = " & WW_Dr.Item("tb1_G0A112")
                    wSQL_Update = wSQL_Update + ",G0A113 = " & WW_Dr.Item("tb1_G0A113")
                    wSQL_Update = wSQL_Update + ",G0A120 = " & WW_Dr.Item("tb1_G0A120")
                    wSQL_Update = wSQL_Update + ",G0A121 = " & WW_Dr.Item("tb1_G0A121")
                    wSQL_Update = wSQL_Update + ",G0A122 = " & WW_Dr.Item("tb1_G0A122")
                    wSQL_Update = wSQL_Update + ",G0A123 = " & WW_Dr.Item("tb1_G0A123")
                    wSQL_Update = wSQL_Update + ",G0A124 = " & WW_Dr.Item("tb1_G0A124")
                    wSQL_Update = wSQL_Update + ",G0A125 = " & WW_Dr.Item("tb1_G0A125")
                    wSQL_Update = wSQL_Update + ",G0A126 = " & WW_Dr.Item("tb1_G0A126")
                    wSQL_Update = wSQL_Update + ",G0A127 = " & WW_Dr.Item("tb1_G0A127")
                    wSQL_Update = wSQL_Update + ",G0A128 = " & WW_Dr.Item("tb1_G0A128")
                    wSQL_Update = wSQL_Update + ",G0A129 = " & WW_Dr.Item("tb1_G0A129")
                    wSQL_Update = wSQL_Update + ",G0A130 = " & WW_Dr.Item("tb1_G0A130")
                    wSQL_Update = wSQL_Update + ",G0A131 = " & WW_Dr.Item("tb1_G0A131")
                    wSQL_Update = wSQL_Update + ",G0A132 = " & WW_Dr.Item("tb1_G0A132")
                    wSQL_Update = wSQL_Update + ",G0A147 = " & WW_Dr.Item("tb1_G0A147")
                    wSQL_Update = wSQL_Update + ",G0A148 = " & WW_Dr.Item("tb1_G0A148")
                    wSQL_Update = wSQL_Update + ",G0A149 = " & WW_Dr.Item("tb1_G0A149")
                    wSQL_Update = wSQL_Update + ",G0A150 = " & WW_Dr.Item("tb1_G0A150")
                    wSQL_Update = wSQL_Update + ",G0A151 = " & WW_Dr.Item("tb1_G0A151")
                    wSQL_Update = wSQL_Update + ",G0A152 = " & WW_Dr.Item("tb1_G0A152")
                    wSQL_Update = wSQL_Update + ",G0A153 = " & WW_Dr.Item("tb1_G0A153")
                    wSQL_Update = wSQL_Update + ",G0A170 = " & WW_Dr.Item("tb1_G0A170")
                    wSQL_Update = wSQL_Update + ",G0A171 = " & WW_Dr.Item("tb1_G0A171")
                    wSQL_Update = wSQL_Update + ",G0A172 = " & WW_Dr.Item("tb1_G0A172")
                    wSQL_Update = wSQL_Update + ",G0A174 = " & WW_Dr.Item("tb1_G0A174")
                    wSQL_Update = wSQL_Update + ",G0A176 = " & WW_Dr.Item("tb1_G0A176")
                    wSQL_Update = wSQL_Update + ",G0A178 = " & WW_Dr.Item("tb1_G0A178")
                    wSQL_Update = wSQL_Update + ",G0A179 = " & WW_Dr.Item("tb1_G0A179")
                    wSQL_Update = wSQL_Update + ",G0A180 = " & WW_Dr.Item("tb1_G0A180")
                    wSQL_Update = wSQL_Update + ",G0A181 = " & WW_Dr.Item("tb1_G0A181")
                    wSQL_Update = wSQL_Update + ",G0A182 = " & WW_Dr.Item("tb1_G0A182")
                    wSQL_Update = wSQL_Update + ",G0A183 = " & WW_Dr.Item("tb1_G0A183")
                    ' Without this WHERE the UPDATE would overwrite every row in GETUA0, so it
                    ' must always be appended.
                    wSQL_Update = wSQL_Update + wstr
                    ' Runs one statement per grouped row. A failure here jumps to the Catch and
                    ' leaves any earlier updates uncommitted.
                    Call db.ExecuteSql(wSQL_Update, -1)

                Loop

            End If

            ' Commits only after the last row is processed, so either all months are updated or,
            ' after a rollback, none are.
            Call db.CommitTransaction()

            rtn = True

        Catch ex As Exception
            ' The rollback depends on the class-level ConFlg, so when it is False a failed
            ' transaction is left for other code to end.
            If ConFlg = True Then
                Call db.RollbackTransaction()
            End If
            ' Wraps the error with the method name as a prefix and keeps the original as
            ' InnerException for callers that log or inspect it.
            Throw New Exception("合_GA合 " & ex.Message, ex)
        Finally
            ' Disposes the reader on success and on failure. On success this happens after the
            ' commit, since Finally runs last.
            If IsNothing(WW_Dr) = False Then
                WW_Dr.Dispose()
            End If
        End Try

        Return rtn

    End Function

End Class
