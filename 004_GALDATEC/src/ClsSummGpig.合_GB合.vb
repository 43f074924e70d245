Imports System.Data.Odbc
Imports System.Web.UI.WebControls
Imports Microsoft.Reporting.WebForms

Partial Public Class ClsSummGpig


#Region "集計メソッド"


#Region "フラグ関連"
    ''' <summary>
    ''' For each month from gskbn1 to gskbn2, adds up the GETUB0 rows of every insurer whose 保険者マスタ
    ''' NEWHCD equals gikbn1, and writes the sums plus three derived rates into gikbn1's own row for
    ''' that month. The method returns True after the commit and otherwise throws, so a caller never
    ''' receives False.
    ''' </summary>
    Public Function 合_GB合() As Boolean
        ' R holds the summed rows. It is disposed in Finally whether the loop ends normally or
        ' throws.
        Dim R As OdbcDataReader = Nothing
        ' Ret becomes True only after the commit, and it is the value returned.
        Dim Ret As Boolean = False
        ' WLst(0) to WLst(2) hold the rates RITU01 to RITU03 of the month being written and are
        ' overwritten for each month.
        Dim WLst(2) As decimal
        '1.年月集合取得
        Dim wKikan As String
        ' wKikan steps from gskbn1 to gskbn2 one month at a time. For example, gskbn1 in April and
        ' gskbn2 in June give three calls to cm.Data_Insert, for April, May and June, each with
        ' the year, prefecture, gikbn1 and gdiv.
        wKikan = gskbn1
        Dim wKikanEnd As String = gskbn2
        ' The end test comes after the body, so Data_Insert is called at least once, even when
        ' gskbn1 already lies after gskbn2.
        Do
            ' These calls run before the transaction begins and outside the Try. A failure here
            ' leaves with the original exception, without the 合_GB合 prefix and without
            ' RollbackTransaction.
            cm.Data_Insert("GETUB0", gﾈﾝﾄﾞ, wKikan, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, gikbn1.ToString, gdiv.ToString)
            wKikan = DateAdd("m", 1, wKikan)
        Loop Until wKikan > wKikanEnd

        Dim w_where As String
        ' The filter keeps rows of the year and prefecture whose month lies between gskbn1 and
        ' gskbn2, the same bounds the Data_Insert loop used.
        w_where = " where tb1.nendo = '" & gﾈﾝﾄﾞ & "' and tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        w_where = w_where & " and tb1.tuki between '" & gskbn1 & "' and '" & gskbn2 & "' and "
        ' The correlated subquery looks up NEWHCD by each source row's own TCD and HCD. A row
        ' whose insurer has no 保険者マスタ entry gets no NEWHCD, fails the comparison and is left out.
        ' gikbn1's own row is summed in only when its NEWHCD is gikbn1.
        w_where = w_where & " (select NEWHCD from 保険者マスタ where  TCD = tb1.TCD and HCD = tb1.HCD) = " & gikbn1.ToString
        ' With year and prefecture fixed, grouping by nendo, tuki and tcd gives one summed row per
        ' month. w_where also carries the statement's closing semicolon, so nothing may be
        ' appended after it.
        w_where = w_where & " group by nendo, tuki, tcd;"

        ' Each sum is aliased as tb1_ plus the column name, and the UPDATE below reads those
        ' aliases back by name. A column added here needs its matching SET line there, and an
        ' alias read there that this list lacks makes R.Item fail.
        Dim SQLw As String = "select "
        SQLw = SQLw & " NENDO"
        SQLw = SQLw & ",TUKI"
        SQLw = SQLw & ",TCD"
        SQLw = SQLw & ",sum(G0B001) as tb1_G0B001"
        SQLw = SQLw & ",sum(G0B002) as tb1_G0B002"
        SQLw = SQLw & ",sum(G0B003) as tb1_G0B003"
        SQLw = SQLw & ",sum(G0B004) as tb1_G0B004"
        SQLw = SQLw & ",sum(G0B005) as tb1_G0B005"
        SQLw = SQLw & ",sum(G0B006) as tb1_G0B006"
        SQLw = SQLw & ",sum(G0B007) as tb1_G0B007"
        SQLw = SQLw & ",sum(G0B008) as tb1_G0B008"
        SQLw = SQLw & ",sum(G0B009) as tb1_G0B009"
        SQLw = SQLw & ",sum(G0B010) as tb1_G0B010"
        SQLw = SQLw & ",sum(G0B011) as tb1_G0B011"
        SQLw = SQLw & ",sum(G0B012) as tb1_G0B012"
        SQLw = SQLw & ",sum(G0B013) as tb1_G0B013"
        SQLw = SQLw & ",sum(G0B014) as tb1_G0B014"
        SQLw = SQLw & ",sum(G0B015) as tb1_G0B015"
        SQLw = SQLw & ",sum(G0B016) as tb1_G0B016"
        SQLw = SQLw & ",sum(G0B017) as tb1_G0B017"
        SQLw = SQLw & ",sum(G0B018) as tb1_G0B018"
        SQLw = SQLw & ",sum(G0B019) as tb1_G0B019"
        SQLw = SQLw & ",sum(G0B020) as tb1_G0B020"
        SQLw = SQLw & ",sum(G0B021) as tb1_G0B021"
        SQLw = SQLw & ",sum(G0B022) as tb1_G0B022"
        SQLw = SQLw & ",sum(G0B023) as tb1_G0B023"
        SQLw = SQLw & ",sum(G0B024) as tb1_G0B024"
        SQLw = SQLw & ",sum(G0B025) as tb1_G0B025"
        SQLw = SQLw & ",sum(G0B026) as tb1_G0B026"
        SQLw = SQLw & ",sum(G0B027) as tb1_G0B027"
        SQLw = SQLw & ",sum(G0B028) as tb1_G0B028"
        SQLw = SQLw & ",sum(G0B029) as tb1_G0B029"
        SQLw = SQLw & ",sum(G0B030) as tb1_G0B030"
        SQLw = SQLw & ",sum(G0B031) as tb1_G0B031"
        SQLw = SQLw & ",sum(G0B032) as tb1_G0B032"
        SQLw = SQLw & ",sum(G0B033) as tb1_G0B033"
        SQLw = SQLw & ",sum(G0B034) as tb1_G0B034"
        SQLw = SQLw & ",sum(G0B035) as tb1_G0B035"
        SQLw = SQLw & ",sum(G0B036) as tb1_G0B036"
        SQLw = SQLw & ",sum(G0B037) as tb1_G0B037"
        SQLw = SQLw & ",sum(G0B038) as tb1_G0B038"
        SQLw = SQLw & ",sum(G0B039) as tb1_G0B039"
        SQLw = SQLw & ",sum(G0B040) as tb1_G0B040"
        SQLw = SQLw & ",sum(G0B041) as tb1_G0B041"
        SQLw = SQLw & ",sum(G0B042) as tb1_G0B042"
        SQLw = SQLw & ",sum(G0B043) as tb1_G0B043"
        SQLw = SQLw & ",sum(G0B044) as tb1_G0B044"
        SQLw = SQLw & ",sum(G0B045) as tb1_G0B045"
        SQLw = SQLw & ",sum(G0B046) as tb1_G0B046"
        SQLw = SQLw & ",sum(G0B047) as tb1_G0B047"
        SQLw = SQLw & ",sum(G0B048) as tb1_G0B048"
        SQLw = SQLw & ",sum(G0B049) as tb1_G0B049"
        ' G0B050 is absent from both lists, so it is neither summed nor overwritten and the target
        ' row keeps its own value. The same holds for G0B076, G0B149, G0B150, G0B164 to G0B169,
        ' G0B183, G0B203 and G0B204.
        SQLw = SQLw & ",sum(G0B051) as tb1_G0B051"
        SQLw = SQLw & ",sum(G0B052) as tb1_G0B052"
        SQLw = SQLw & ",sum(G0B053) as tb1_G0B053"
        SQLw = SQLw & ",sum(G0B054) as tb1_G0B054"
        SQLw = SQLw & ",sum(G0B055) as tb1_G0B055"
        SQLw = SQLw & ",sum(G0B056) as tb1_G0B056"
        SQLw = SQLw & ",sum(G0B057) as tb1_G0B057"
        SQLw = SQLw & ",sum(G0B058) as tb1_G0B058"
        SQLw = SQLw & ",sum(G0B059) as tb1_G0B059"
        SQLw = SQLw & ",sum(G0B060) as tb1_G0B060"
        SQLw = SQLw & ",sum(G0B061) as tb1_G0B061"
        SQLw = SQLw & ",sum(G0B062) as tb1_G0B062"
        SQLw = SQLw & ",sum(G0B063) as tb1_G0B063"
        SQLw = SQLw & ",sum(G0B064) as tb1_G0B064"
        SQLw = SQLw & ",sum(G0B065) as tb1_G0B065"
        SQLw = SQLw & ",sum(G0B066) as tb1_G0B066"
        SQLw = SQLw & ",sum(G0B067) as tb1_G0B067"
        SQLw = SQLw & ",sum(G0B068) as tb1_G0B068"
        SQLw = SQLw & ",sum(G0B069) as tb1_G0B069"
        SQLw = SQLw & ",sum(G0B070) as tb1_G0B070"
        SQLw = SQLw & ",sum(G0B071) as tb1_G0B071"
        SQLw = SQLw & ",sum(G0B072) as tb1_G0B072"
        SQLw = SQLw & ",sum(G0B073) as tb1_G0B073"
        SQLw = SQLw & ",sum(G0B074) as tb1_G0B074"
        SQLw = SQLw & ",sum(G0B075) as tb1_G0B075"
        SQLw = SQLw & ",sum(G0B077) as tb1_G0B077"
        SQLw = SQLw & ",sum(G0B078) as tb1_G0B078"
        SQLw = SQLw & ",sum(G0B079) as tb1_G0B079"
        SQLw = SQLw & ",sum(G0B080) as tb1_G0B080"
        SQLw = SQLw & ",sum(G0B081) as tb1_G0B081"
        SQLw = SQLw & ",sum(G0B082) as tb1_G0B082"
        SQLw = SQLw & ",sum(G0B083) as tb1_G0B083"
        SQLw = SQLw & ",sum(G0B084) as tb1_G0B084"
        SQLw = SQLw & ",sum(G0B085) as tb1_G0B085"
        SQLw = SQLw & ",sum(G0B086) as tb1_G0B086"
        SQLw = SQLw & ",sum(G0B087) as tb1_G0B087"
        SQLw = SQLw & ",sum(G0B088) as tb1_G0B088"
        SQLw = SQLw & ",sum(G0B089) as tb1_G0B089"
        SQLw = SQLw & ",sum(G0B090) as tb1_G0B090"
        SQLw = SQLw & ",sum(G0B091) as tb1_G0B091"
        SQLw = SQLw & ",sum(G0B092) as tb1_G0B092"
        SQLw = SQLw & ",sum(G0B093) as tb1_G0B093"
        SQLw = SQLw & ",sum(G0B094) as tb1_G0B094"
        SQLw = SQLw & ",sum(G0B095) as tb1_G0B095"
        ' G0B096, G0B097 and G0B101 feed RITU01 below, G0B102, G0B103 and G0B107 feed RITU02, and
        ' G0B108, G0B109 and G0B113 feed RITU03. Dropping any of them from this list breaks those
        ' rates.
        SQLw = SQLw & ",sum(G0B096) as tb1_G0B096"
        SQLw = SQLw & ",sum(G0B097) as tb1_G0B097"
        SQLw = SQLw & ",sum(G0B098) as tb1_G0B098"
        SQLw = SQLw & ",sum(G0B099) as tb1_G0B099"
        SQLw = SQLw & ",sum(G0B100) as tb1_G0B100"
        SQLw = SQLw & ",sum(G0B101) as tb1_G0B101"
        SQLw = SQLw & ",sum(G0B102) as tb1_G0B102"
        SQLw = SQLw & ",sum(G0B103) as tb1_G0B103"
        SQLw = SQLw & ",sum(G0B104) as tb1_G0B104"
        SQLw = SQLw & ",sum(G0B105) as tb1_G0B105"
        SQLw = SQLw & ",sum(G0B106) as tb1_G0B106"
        SQLw = SQLw & ",sum(G0B107) as tb1_G0B107"
        SQLw = SQLw & ",sum(G0B108) as tb1_G0B108"
        SQLw = SQLw & ",sum(G0B109) as tb1_G0B109"
        SQLw = SQLw & ",sum(G0B110) as tb1_G0B110"
        SQLw = SQLw & ",sum(G0B111) as tb1_G0B111"
        SQLw = SQLw & ",sum(G0B112) as tb1_G0B112"
        SQLw = SQLw & ",sum(G0B113) as tb1_G0B113"
        SQLw = SQLw & ",sum(G0B114) as tb1_G0B114"
        SQLw = SQLw & ",sum(G0B115) as tb1_G0B115"
        SQLw = SQLw & ",sum(G0B116) as tb1_G0B116"
        SQLw = SQLw & ",sum(G0B117) as tb1_G0B117"
        SQLw = SQLw & ",sum(G0B118) as tb1_G0B118"
        SQLw = SQLw & ",sum(G0B119) as tb1_G0B119"
        SQLw = SQLw & ",sum(G0B120) as tb1_G0B120"
        SQLw = SQLw & ",sum(G0B121) as tb1_G0B121"
        SQLw = SQLw & ",sum(G0B122) as tb1_G0B122"
        SQLw = SQLw & ",sum(G0B123) as tb1_G0B123"
        SQLw = SQLw & ",sum(G0B124) as tb1_G0B124"
        SQLw = SQLw & ",sum(G0B125) as tb1_G0B125"
        SQLw = SQLw & ",sum(G0B126) as tb1_G0B126"
        SQLw = SQLw & ",sum(G0B127) as tb1_G0B127"
        SQLw = SQLw & ",sum(G0B128) as tb1_G0B128"
        SQLw = SQLw & ",sum(G0B129) as tb1_G0B129"
        SQLw = SQLw & ",sum(G0B130) as tb1_G0B130"
        SQLw = SQLw & ",sum(G0B131) as tb1_G0B131"
        SQLw = SQLw & ",sum(G0B132) as tb1_G0B132"
        SQLw = SQLw & ",sum(G0B133) as tb1_G0B133"
        SQLw = SQLw & ",sum(G0B134) as tb1_G0B134"
        SQLw = SQLw & ",sum(G0B135) as tb1_G0B135"
        SQLw = SQLw & ",sum(G0B136) as tb1_G0B136"
        SQLw = SQLw & ",sum(G0B137) as tb1_G0B137"
        SQLw = SQLw & ",sum(G0B138) as tb1_G0B138"
        SQLw = SQLw & ",sum(G0B139) as tb1_G0B139"
        SQLw = SQLw & ",sum(G0B140) as tb1_G0B140"
        SQLw = SQLw & ",sum(G0B141) as tb1_G0B141"
        SQLw = SQLw & ",sum(G0B142) as tb1_G0B142"
        SQLw = SQLw & ",sum(G0B143) as tb1_G0B143"
        SQLw = SQLw & ",sum(G0B144) as tb1_G0B144"
        SQLw = SQLw & ",sum(G0B145) as tb1_G0B145"
        SQLw = SQLw & ",sum(G0B146) as tb1_G0B146"
        SQLw = SQLw & ",sum(G0B147) as tb1_G0B147"
        SQLw = SQLw & ",sum(G0B148) as tb1_G0B148"
        SQLw = SQLw & ",sum(G0B151) as tb1_G0B151"
        SQLw = SQLw & ",sum(G0B152) as tb1_G0B152"
        SQLw = SQLw & ",sum(G0B153) as tb1_G0B153"
        SQLw = SQLw & ",sum(G0B154) as tb1_G0B154"
        SQLw = SQLw & ",sum(G0B155) as tb1_G0B155"
        SQLw = SQLw & ",sum(G0B156) as tb1_G0B156"
        SQLw = SQLw & ",sum(G0B157) as tb1_G0B157"
        SQLw = SQLw & ",sum(G0B158) as tb1_G0B158"
        SQLw = SQLw & ",sum(G0B159) as tb1_G0B159"
        SQLw = SQLw & ",sum(G0B160) as tb1_G0B160"
        SQLw = SQLw & ",sum(G0B161) as tb1_G0B161"
        SQLw = SQLw & ",sum(G0B162) as tb1_G0B162"
        SQLw = SQLw & ",sum(G0B163) as tb1_G0B163"
        SQLw = SQLw & ",sum(G0B170) as tb1_G0B170"
        SQLw = SQLw & ",sum(G0B171) as tb1_G0B171"
        SQLw = SQLw & ",sum(G0B172) as tb1_G0B172"
        SQLw = SQLw & ",sum(G0B173) as tb1_G0B173"
        SQLw = SQLw & ",sum(G0B174) as tb1_G0B174"
        SQLw = SQLw & ",sum(G0B175) as tb1_G0B175"
        SQLw = SQLw & ",sum(G0B176) as tb1_G0B176"
        SQLw = SQLw & ",sum(G0B177) as tb1_G0B177"
        SQLw = SQLw & ",sum(G0B178) as tb1_G0B178"
        SQLw = SQLw & ",sum(G0B179) as tb1_G0B179"
        SQLw = SQLw & ",sum(G0B180) as tb1_G0B180"
        SQLw = SQLw & ",sum(G0B181) as tb1_G0B181"
        SQLw = SQLw & ",sum(G0B182) as tb1_G0B182"
        SQLw = SQLw & ",sum(G0B184) as tb1_G0B184"
        SQLw = SQLw & ",sum(G0B185) as tb1_G0B185"
        SQLw = SQLw & ",sum(G0B186) as tb1_G0B186"
        SQLw = SQLw & ",sum(G0B187) as tb1_G0B187"
        SQLw = SQLw & ",sum(G0B188) as tb1_G0B188"
        SQLw = SQLw & ",sum(G0B189) as tb1_G0B189"
        SQLw = SQLw & ",sum(G0B190) as tb1_G0B190"
        SQLw = SQLw & ",sum(G0B191) as tb1_G0B191"
        SQLw = SQLw & ",sum(G0B192) as tb1_G0B192"
        SQLw = SQLw & ",sum(G0B193) as tb1_G0B193"
        SQLw = SQLw & ",sum(G0B194) as tb1_G0B194"
        SQLw = SQLw & ",sum(G0B195) as tb1_G0B195"
        SQLw = SQLw & ",sum(G0B196) as tb1_G0B196"
        SQLw = SQLw & ",sum(G0B197) as tb1_G0B197"
        SQLw = SQLw & ",sum(G0B198) as tb1_G0B198"
        SQLw = SQLw & ",sum(G0B199) as tb1_G0B199"
        SQLw = SQLw & ",sum(G0B200) as tb1_G0B200"
        SQLw = SQLw & ",sum(G0B201) as tb1_G0B201"
        SQLw = SQLw & ",sum(G0B202) as tb1_G0B202"
        SQLw = SQLw & ",sum(G0B205) as tb1_G0B205"
        SQLw = SQLw & ",sum(G0B206) as tb1_G0B206"
        SQLw = SQLw & ",sum(G0B207) as tb1_G0B207"
        SQLw = SQLw & ",sum(G0B208) as tb1_G0B208"
        SQLw = SQLw & ",sum(G0B209) as tb1_G0B209"
        SQLw = SQLw & ",sum(G0B210) as tb1_G0B210"
        SQLw = SQLw & ",sum(G0B211) as tb1_G0B211"
        SQLw = SQLw & ",sum(G0B212) as tb1_G0B212"
        SQLw = SQLw & ",sum(G0B213) as tb1_G0B213"
        SQLw = SQLw & ",sum(G0B214) as tb1_G0B214"
        SQLw = SQLw & ",sum(G0B215) as tb1_G0B215"
        SQLw = SQLw & ",sum(G0B216) as tb1_G0B216"
        SQLw = SQLw & ",sum(G0B217) as tb1_G0B217"
        SQLw = SQLw & ",sum(G0B218) as tb1_G0B218"
        SQLw = SQLw & ",sum(G0B219) as tb1_G0B219"
        ' The GYB sums follow the same alias rule as the G0B ones and are written back the same
        ' way.
        SQLw = SQLw & ",sum(GYB3_1) as tb1_GYB3_1"
        SQLw = SQLw & ",sum(GYB3_2) as tb1_GYB3_2"
        SQLw = SQLw & ",sum(GYB4_1) as tb1_GYB4_1"
        SQLw = SQLw & ",sum(GYB4_2) as tb1_GYB4_2"
        SQLw = SQLw & ",sum(GYB5_1) as tb1_GYB5_1"
        SQLw = SQLw & ",sum(GYB5_2) as tb1_GYB5_2"
        SQLw = SQLw & ",sum(GYB6_1) as tb1_GYB6_1"
        SQLw = SQLw & ",sum(GYB6_2) as tb1_GYB6_2"
        SQLw = SQLw & ",sum(GYB7_1) as tb1_GYB7_1"
        SQLw = SQLw & ",sum(GYB7_2) as tb1_GYB7_2"
        SQLw = SQLw & ",sum(GYB8_1) as tb1_GYB8_1"
        SQLw = SQLw & ",sum(GYB8_2) as tb1_GYB8_2"
        SQLw = SQLw & ",sum(GYB9_1) as tb1_GYB9_1"
        ' GETUB0 is both the source of the sums and the table the UPDATE writes to. When gikbn1's
        ' NEWHCD is gikbn1, its row is rewritten from totals that include its own current
        ' contents.
        SQLw = SQLw & " from GETUB0 as tb1"

        SQLw = SQLw & w_where

        ' The read and every month's UPDATE share one transaction, so CommitTransaction makes all
        ' months of this call visible together.
        Try
            'トランザクション開始
            db.BeginTransaction()
            '合算データを取得
            R = db.ExecuteSql2(SQLw, -1)
            ' With no matching rows the loop is skipped, the empty transaction is committed and
            ' True is returned.
            If R.HasRows = True Then
                Do Until R.Read = False
                    '↓-----------Update分作成-------------↓
                    Dim w_where2 As String = " where nendo = '" & R.Item("nendo") & "'"
                    w_where2 = w_where2 & " and tuki =  " & "'" & R.Item("tuki") & "'"
                    w_where2 = w_where2 & " and tcd = " & R.Item("tcd")
                    ' hcd comes from gikbn1, not from a source row, because the summed row carries
                    ' no HCD column.
                    w_where2 = w_where2 & " and hcd = " & gikbn1.ToString
                    '個別データを配列にセット
                    Dim w_UpdateSql As String = "update GETUB0 set "
                    ' Each SET value is the month's total read back through its alias. For
                    ' example, if insurers 101 and 102 both map to gikbn1 = 101 and have G0B001 =
                    ' 3 and 4 for May, row 101 gets G0B001 = 7 for May.
                    w_UpdateSql = w_UpdateSql & " G0B001 = " & R.Item("tb1_G0B001")
                    ' Every entry after G0B001 begins with a comma, so a new column is added as
                    ' one more ",name = " line in any position after the first.
                    w_UpdateSql = w_UpdateSql & ",G0B002 = " & R.Item("tb1_G0B002")
                    w_UpdateSql = w_UpdateSql & ",G0B003 = " & R.Item("tb1_G0B003")
                    w_UpdateSql = w_UpdateSql & ",G0B004 = " & R.Item("tb1_G0B004")
                    w_UpdateSql = w_UpdateSql & ",G0B005 = " & R.Item("tb1_G0B005")
                    w_UpdateSql = w_UpdateSql & ",G0B006 = " & R.Item("tb1_G0B006")
                    w_UpdateSql = w_UpdateSql & ",G0B007 = " & R.Item("tb1_G0B007")
                    w_UpdateSql = w_UpdateSql & ",G0B008 = " & R.Item("tb1_G0B008")
                    w_UpdateSql = w_UpdateSql & ",G0B009 = " & R.Item("tb1_G0B009")
                    w_UpdateSql = w_UpdateSql & ",G0B010 = " & R.Item("tb1_G0B010")
                    w_UpdateSql = w_UpdateSql & ",G0B011 = " & R.Item("tb1_G0B011")
                    w_UpdateSql = w_UpdateSql & ",G0B012 = " & R.Item("tb1_G0B012")
                    w_UpdateSql = w_UpdateSql & ",G0B013 = " & R.Item("tb1_G0B013")
                    w_UpdateSql = w_UpdateSql & ",G0B014 = " & R.Item("tb1_G0B014")
                    w_UpdateSql = w_UpdateSql & ",G0B015 = " & R.Item("tb1_G0B015")
                    w_UpdateSql = w_UpdateSql & ",G0B016 = " & R.Item("tb1_G0B016")
                    w_UpdateSql = w_UpdateSql & ",G0B017 = " & R.Item("tb1_G0B017")
                    w_UpdateSql = w_UpdateSql & ",G0B018 = " & R.Item("tb1_G0B018")
                    w_UpdateSql = w_UpdateSql & ",G0B019 = " & R.Item("tb1_G0B019")
                    w_UpdateSql = w_UpdateSql & ",G0B020 = " & R.Item("tb1_G0B020")
                    w_UpdateSql = w_UpdateSql & ",G0B021 = " & R.Item("tb1_G0B021")
                    w_UpdateSql = w_UpdateSql & ",G0B022 = " & R.Item("tb1_G0B022")
                    w_UpdateSql = w_UpdateSql & ",G0B023 = " & R.Item("tb1_G0B023")
                    w_UpdateSql = w_UpdateSql & ",G0B024 = " & R.Item("tb1_G0B024")
                    w_UpdateSql = w_UpdateSql & ",G0B025 = " & R.Item("tb1_G0B025")
                    w_UpdateSql = w_UpdateSql & ",G0B026 = " & R.Item("tb1_G0B026")
                    w_UpdateSql = w_UpdateSql & ",G0B027 = " & R.Item("tb1_G0B027")
                    w_UpdateSql = w_UpdateSql & ",G0B028 = " & R.Item("tb1_G0B028")
                    w_UpdateSql = w_UpdateSql & ",G0B029 = " & R.Item("tb1_G0B029")
                    w_UpdateSql = w_UpdateSql & ",G0B030 = " & R.Item("tb1_G0B030")
                    w_UpdateSql = w_UpdateSql & ",G0B031 = " & R.Item("tb1_G0B031")
                    w_UpdateSql = w_UpdateSql & ",G0B032 = " & R.Item("tb1_G0B032")
                    w_UpdateSql = w_UpdateSql & ",G0B033 = " & R.Item("tb1_G0B033")
                    w_UpdateSql = w_UpdateSql & ",G0B034 = " & R.Item("tb1_G0B034")
                    w_UpdateSql = w_UpdateSql & ",G0B035 = " & R.Item("tb1_G0B035")
                    w_UpdateSql = w_UpdateSql & ",G0B036 = " & R.Item("tb1_G0B036")
                    w_UpdateSql = w_UpdateSql & ",G0B037 = " & R.Item("tb1_G0B037")
                    w_UpdateSql = w_UpdateSql & ",G0B038 = " & R.Item("tb1_G0B038")
                    w_UpdateSql = w_UpdateSql & ",G0B039 = " & R.Item("tb1_G0B039")
                    w_UpdateSql = w_UpdateSql & ",G0B040 = " & R.Item("tb1_G0B040")
                    w_UpdateSql = w_UpdateSql & ",G0B041 = " & R.Item("tb1_G0B041")
                    w_UpdateSql = w_UpdateSql & ",G0B042 = " & R.Item("tb1_G0B042")
                    w_UpdateSql = w_UpdateSql & ",G0B043 = " & R.Item("tb1_G0B043")
                    w_UpdateSql = w_UpdateSql & ",G0B044 = " & R.Item("tb1_G0B044")
                    w_UpdateSql = w_UpdateSql & ",G0B045 = " & R.Item("tb1_G0B045")
                    w_UpdateSql = w_UpdateSql & ",G0B046 = " & R.Item("tb1_G0B046")
                    w_UpdateSql = w_UpdateSql & ",G0B047 = " & R.Item("tb1_G0B047")
                    w_UpdateSql = w_UpdateSql & ",G0B048 = " & R.Item("tb1_G0B048")
                    w_UpdateSql = w_UpdateSql & ",G0B049 = " & R.Item("tb1_G0B049")
                    w_UpdateSql = w_UpdateSql & ",G0B051 = " & R.Item("tb1_G0B051")
                    w_UpdateSql = w_UpdateSql & ",G0B052 = " & R.Item("tb1_G0B052")
                    w_UpdateSql = w_UpdateSql & ",G0B053 = " & R.Item("tb1_G0B053")
                    w_UpdateSql = w_UpdateSql & ",G0B054 = " & R.Item("tb1_G0B054")
                    w_UpdateSql = w_UpdateSql & ",G0B055 = " & R.Item("tb1_G0B055")
                    w_UpdateSql = w_UpdateSql & ",G0B056 = " & R.Item("tb1_G0B056")
                    w_UpdateSql = w_UpdateSql & ",G0B057 = " & R.Item("tb1_G0B057")
                    w_UpdateSql = w_UpdateSql & ",G0B058 = " & R.Item("tb1_G0B058")
                    w_UpdateSql = w_UpdateSql & ",G0B059 = " & R.Item("tb1_G0B059")
                    w_UpdateSql = w_UpdateSql & ",G0B060 = " & R.Item("tb1_G0B060")
                    w_UpdateSql = w_UpdateSql & ",G0B061 = " & R.Item("tb1_G0B061")
                    w_UpdateSql = w_UpdateSql & ",G0B062 = " & R.Item("tb1_G0B062")
                    w_UpdateSql = w_UpdateSql & ",G0B063 = " & R.Item("tb1_G0B063")
                    w_UpdateSql = w_UpdateSql & ",G0B064 = " & R.Item("tb1_G0B064")
                    w_UpdateSql = w_UpdateSql & ",G0B065 = " & R.Item("tb1_G0B065")
                    w_UpdateSql = w_UpdateSql & ",G0B066 = " & R.Item("tb1_G0B066")
                    w_UpdateSql = w_UpdateSql & ",G0B067 = " & R.Item("tb1_G0B067")
                    w_UpdateSql = w_UpdateSql & ",G0B068 = " & R.Item("tb1_G0B068")
                    w_UpdateSql = w_UpdateSql & ",G0B069 = " & R.Item("tb1_G0B069")
                    w_UpdateSql = w_UpdateSql & ",G0B070 = " & R.Item("tb1_G0B070")
                    w_UpdateSql = w_UpdateSql & ",G0B071 = " & R.Item("tb1_G0B071")
                    w_UpdateSql = w_UpdateSql & ",G0B072 = " & R.Item("tb1_G0B072")
                    w_UpdateSql = w_UpdateSql & ",G0B073 = " & R.Item("tb1_G0B073")
                    w_UpdateSql = w_UpdateSql & ",G0B074 = " & R.Item("tb1_G0B074")
                    w_UpdateSql = w_UpdateSql & ",G0B075 = " & R.Item("tb1_G0B075")
                    w_UpdateSql = w_UpdateSql & ",G0B077 = " & R.Item("tb1_G0B077")
                    w_UpdateSql = w_UpdateSql & ",G0B078 = " & R.Item("tb1_G0B078")
                    w_UpdateSql = w_UpdateSql & ",G0B079 = " & R.Item("tb1_G0B079")
                    w_UpdateSql = w_UpdateSql & ",G0B080 = " & R.Item("tb1_G0B080")
                    w_UpdateSql = w_UpdateSql & ",G0B081 = " & R.Item("tb1_G0B081")
                    w_UpdateSql = w_UpdateSql & ",G0B082 = " & R.Item("tb1_G0B082")
                    w_UpdateSql = w_UpdateSql & ",G0B083 = " & R.Item("tb1_G0B083")
                    w_UpdateSql = w_UpdateSql & ",G0B084 = " & R.Item("tb1_G0B084")
                    w_UpdateSql = w_UpdateSql & ",G0B085 = " & R.Item("tb1_G0B085")
                    w_UpdateSql = w_UpdateSql & ",G0B086 = " & R.Item("tb1_G0B086")
                    w_UpdateSql = w_UpdateSql & ",G0B087 = " & R.Item("tb1_G0B087")
                    w_UpdateSql = w_UpdateSql & ",G0B088 = " & R.Item("tb1_G0B088")
                    w_UpdateSql = w_UpdateSql & ",G0B089 = " & R.Item("tb1_G0B089")
                    w_UpdateSql = w_UpdateSql & ",G0B090 = " & R.Item("tb1_G0B090")
                    w_UpdateSql = w_UpdateSql & ",G0B091 = " & R.Item("tb1_G0B091")
                    w_UpdateSql = w_UpdateSql & ",G0B092 = " & R.Item("tb1_G0B092")
                    w_UpdateSql = w_UpdateSql & ",G0B093 = " & R.Item("tb1_G0B093")
                    w_UpdateSql = w_UpdateSql & ",G0B094 = " & R.Item("tb1_G0B094")
                    w_UpdateSql = w_UpdateSql & ",G0B095 = " & R.Item("tb1_G0B095")
                    w_UpdateSql = w_UpdateSql & ",G0B096 = " & R.Item("tb1_G0B096")
                    w_UpdateSql = w_UpdateSql & ",G0B097 = " & R.Item("tb1_G0B097")
                    w_UpdateSql = w_UpdateSql & ",G0B098 = " & R.Item("tb1_G0B098")
                    w_UpdateSql = w_UpdateSql & ",G0B099 = " & R.Item("tb1_G0B099")
                    w_UpdateSql = w_UpdateSql & ",G0B100 = " & R.Item("tb1_G0B100")
                    w_UpdateSql = w_UpdateSql & ",G0B101 = " & R.Item("tb1_G0B101")
                    w_UpdateSql = w_UpdateSql & ",G0B102 = " & R.Item("tb1_G0B102")
                    w_UpdateSql = w_UpdateSql & ",G0B103 = " & R.Item("tb1_G0B103")
                    w_UpdateSql = w_UpdateSql & ",G0B104 = " & R.Item("tb1_G0B104")
                    w_UpdateSql = w_UpdateSql & ",G0B105 = " & R.Item("tb1_G0B105")
                    w_UpdateSql = w_UpdateSql & ",G0B106 = " & R.Item("tb1_G0B106")
                    w_UpdateSql = w_UpdateSql & ",G0B107 = " & R.Item("tb1_G0B107")
                    w_UpdateSql = w_UpdateSql & ",G0B108 = " & R.Item("tb1_G0B108")
                    w_UpdateSql = w_UpdateSql & ",G0B109 = " & R.Item("tb1_G0B109")
                    w_UpdateSql = w_UpdateSql & ",G0B110 = " & R.Item("tb1_G0B110")
                    w_UpdateSql = w_UpdateSql & ",G0B111 = " & R.Item("tb1_G0B111")
                    w_UpdateSql = w_UpdateSql & ",G0B112 = " & R.Item("tb1_G0B112")
                    w_UpdateSql = w_UpdateSql & ",G0B113 = " & R.Item("tb1_G0B113")
                    w_UpdateSql = w_UpdateSql & ",G0B114 = " & R.Item("tb1_G0B114")
                    w_UpdateSql = w_UpdateSql & ",G0B115 = " & R.Item("tb1_G0B115")
                    w_UpdateSql = w_UpdateSql & ",G0B116 = " & R.Item("tb1_G0B116")
                    w_UpdateSql = w_UpdateSql & ",G0B117 = " & R.Item("tb1_G0B117")
                    w_UpdateSql = w_UpdateSql & ",G0B118 = " & R.Item("tb1_G0B118")
                    w_UpdateSql = w_UpdateSql & ",G0B119 = " & R.Item("tb1_G0B119")
                    w_UpdateSql = w_UpdateSql & ",G0B120 = " & R.Item("tb1_G0B120")
                    w_UpdateSql = w_UpdateSql & ",G0B121 = " & R.Item("tb1_G0B121")
                    w_UpdateSql = w_UpdateSql & ",G0B122 = " & R.Item("tb1_G0B122")
                    w_UpdateSql = w_UpdateSql & ",G0B123 = " & R.Item("tb1_G0B123")
                    w_UpdateSql = w_UpdateSql & ",G0B124 = " & R.Item("tb1_G0B124")
                    w_UpdateSql = w_UpdateSql & ",G0B125 = " & R.Item("tb1_G0B125")
                    w_UpdateSql = w_UpdateSql & ",G0B126 = " & R.Item("tb1_G0B126")
                    w_UpdateSql = w_UpdateSql & ",G0B127 = " & R.Item("tb1_G0B127")
                    w_UpdateSql = w_UpdateSql & ",G0B128 = " & R.Item("tb1_G0B128")
                    w_UpdateSql = w_UpdateSql & ",G0B129 = " & R.Item("tb1_G0B129")
                    w_UpdateSql = w_UpdateSql & ",G0B130 = " & R.Item("tb1_G0B130")
                    w_UpdateSql = w_UpdateSql & ",G0B131 = " & R.Item("tb1_G0B131")
                    w_UpdateSql = w_UpdateSql & ",G0B132 = " & R.Item("tb1_G0B132")
                    w_UpdateSql = w_UpdateSql & ",G0B133 = " & R.Item("tb1_G0B133")
                    w_UpdateSql = w_UpdateSql & ",G0B134 = " & R.Item("tb1_G0B134")
                    w_UpdateSql = w_UpdateSql & ",G0B135 = " & R.Item("tb1_G0B135")
                    w_UpdateSql = w_UpdateSql & ",G0B136 = " & R.Item("tb1_G0B136")
                    w_UpdateSql = w_UpdateSql & ",G0B137 = " & R.Item("tb1_G0B137")
                    w_UpdateSql = w_UpdateSql & ",G0B138 = " & R.Item("tb1_G0B138")
                    w_UpdateSql = w_UpdateSql & ",G0B139 = " & R.Item("tb1_G0B139")
                    w_UpdateSql = w_UpdateSql & ",G0B140 = " & R.Item("tb1_G0B140")
                    w_UpdateSql = w_UpdateSql & ",G0B141 = " & R.Item("tb1_G0B141")
                    w_UpdateSql = w_UpdateSql & ",G0B142 = " & R.Item("tb1_G0B142")
                    w_UpdateSql = w_UpdateSql & ",G0B143 = " & R.Item("tb1_G0B143")
                    w_UpdateSql = w_UpdateSql & ",G0B144 = " & R.Item("tb1_G0B144")
                    w_UpdateSql = w_UpdateSql & ",G0B145 = " & R.Item("tb1_G0B145")
                    w_UpdateSql = w_UpdateSql & ",G0B146 = " & R.Item("tb1_G0B146")
                    w_UpdateSql = w_UpdateSql & ",G0B147 = " & R.Item("tb1_G0B147")
                    w_UpdateSql = w_UpdateSql & ",G0B148 = " & R.Item("tb1_G0B148")
                    w_UpdateSql = w_UpdateSql & ",G0B151 = " & R.Item("tb1_G0B151")
                    w_UpdateSql = w_UpdateSql & ",G0B152 = " & R.Item("tb1_G0B152")
                    w_UpdateSql = w_UpdateSql & ",G0B153 = " & R.Item("tb1_G0B153")
                    w_UpdateSql = w_UpdateSql & ",G0B154 = " & R.Item("tb1_G0B154")
                    w_UpdateSql = w_UpdateSql & ",G0B155 = " & R.Item("tb1_G0B155")
                    w_UpdateSql = w_UpdateSql & ",G0B156 = " & R.Item("tb1_G0B156")
                    w_UpdateSql = w_UpdateSql & ",G0B157 = " & R.Item("tb1_G0B157")
                    w_UpdateSql = w_UpdateSql & ",G0B158 = " & R.Item("tb1_G0B158")
                    w_UpdateSql = w_UpdateSql & ",G0B159 = " & R.Item("tb1_G0B159")
                    w_UpdateSql = w_UpdateSql & ",G0B160 = " & R.Item("tb1_G0B160")
                    w_UpdateSql = w_UpdateSql & ",G0B161 = " & R.Item("tb1_G0B161")
                    w_UpdateSql = w_UpdateSql & ",G0B162 = " & R.Item("tb1_G0B162")
                    w_UpdateSql = w_UpdateSql & ",G0B163 = " & R.Item("tb1_G0B163")
                    w_UpdateSql = w_UpdateSql & ",G0B170 = " & R.Item("tb1_G0B170")
                    w_UpdateSql = w_UpdateSql & ",G0B171 = " & R.Item("tb1_G0B171")
                    w_UpdateSql = w_UpdateSql & ",G0B172 = " & R.Item("tb1_G0B172")
                    w_UpdateSql = w_UpdateSql & ",G0B173 = " & R.Item("tb1_G0B173")
                    w_UpdateSql = w_UpdateSql & ",G0B174 = " & R.Item("tb1_G0B174")
                    w_UpdateSql = w_UpdateSql & ",G0B175 = " & R.Item("tb1_G0B175")
                    w_UpdateSql = w_UpdateSql & ",G0B176 = " & R.Item("tb1_G0B176")
                    w_UpdateSql = w_UpdateSql & ",G0B177 = " & R.Item("tb1_G0B177")
                    w_UpdateSql = w_UpdateSql & ",G0B178 = " & R.Item("tb1_G0B178")
                    w_UpdateSql = w_UpdateSql & ",G0B179 = " & R.Item("tb1_G0B179")
                    w_UpdateSql = w_UpdateSql & ",G0B180 = " & R.Item("tb1_G0B180")
                    w_UpdateSql = w_UpdateSql & ",G0B181 = " & R.Item("tb1_G0B181")
                    w_UpdateSql = w_UpdateSql & ",G0B182 = " & R.Item("tb1_G0B182")
                    w_UpdateSql = w_UpdateSql & ",G0B184 = " & R.Item("tb1_G0B184")
                    w_UpdateSql = w_UpdateSql & ",G0B185 = " & R.Item("tb1_G0B185")
                    w_UpdateSql = w_UpdateSql & ",G0B186 = " & R.Item("tb1_G0B186")
                    w_UpdateSql = w_UpdateSql & ",G0B187 = " & R.Item("tb1_G0B187")
                    w_UpdateSql = w_UpdateSql & ",G0B188 = " & R.Item("tb1_G0B188")
                    w_UpdateSql = w_UpdateSql & ",G0B189 = " & R.Item("tb1_G0B189")
                    w_UpdateSql = w_UpdateSql & ",G0B190 = " & R.Item("tb1_G0B190")
                    w_UpdateSql = w_UpdateSql & ",G0B191 = " & R.Item("tb1_G0B191")
                    w_UpdateSql = w_UpdateSql & ",G0B192 = " & R.Item("tb1_G0B192")
                    w_UpdateSql = w_UpdateSql & ",G0B193 = " & R.Item("tb1_G0B193")
                    w_UpdateSql = w_UpdateSql & ",G0B194 = " & R.Item("tb1_G0B194")
                    w_UpdateSql = w_UpdateSql & ",G0B195 = " & R.Item("tb1_G0B195")
                    w_UpdateSql = w_UpdateSql & ",G0B196 = " & R.Item("tb1_G0B196")
                    w_UpdateSql = w_UpdateSql & ",G0B197 = " & R.Item("tb1_G0B197")
                    w_UpdateSql = w_UpdateSql & ",G0B198 = " & R.Item("tb1_G0B198")
                    w_UpdateSql = w_UpdateSql & ",G0B199 = " & R.Item("tb1_G0B199")
                    w_UpdateSql = w_UpdateSql & ",G0B200 = " & R.Item("tb1_G0B200")
                    w_UpdateSql = w_UpdateSql & ",G0B201 = " & R.Item("tb1_G0B201")
                    w_UpdateSql = w_UpdateSql & ",G0B202 = " & R.Item("tb1_G0B202")
                    w_UpdateSql = w_UpdateSql & ",G0B205 = " & R.Item("tb1_G0B205")
                    w_UpdateSql = w_UpdateSql & ",G0B206 = " & R.Item("tb1_G0B206")
                    w_UpdateSql = w_UpdateSql & ",G0B207 = " & R.Item("tb1_G0B207")
                    w_UpdateSql = w_UpdateSql & ",G0B208 = " & R.Item("tb1_G0B208")
                    w_UpdateSql = w_UpdateSql & ",G0B209 = " & R.Item("tb1_G0B209")
                    w_UpdateSql = w_UpdateSql & ",G0B210 = " & R.Item("tb1_G0B210")
                    w_UpdateSql = w_UpdateSql & ",G0B211 = " & R.Item("tb1_G0B211")
                    w_UpdateSql = w_UpdateSql & ",G0B212 = " & R.Item("tb1_G0B212")
                    w_UpdateSql = w_UpdateSql & ",G0B213 = " & R.Item("tb1_G0B213")
                    w_UpdateSql = w_UpdateSql & ",G0B214 = " & R.Item("tb1_G0B214")
                    w_UpdateSql = w_UpdateSql & ",G0B215 = " & R.Item("tb1_G0B215")
                    w_UpdateSql = w_UpdateSql & ",G0B216 = " & R.Item("tb1_G0B216")
                    w_UpdateSql = w_UpdateSql & ",G0B217 = " & R.Item("tb1_G0B217")
                    w_UpdateSql = w_UpdateSql & ",G0B218 = " & R.Item("tb1_G0B218")
                    w_UpdateSql = w_UpdateSql & ",G0B219 = " & R.Item("tb1_G0B219")
                    w_UpdateSql = w_UpdateSql & ",GYB3_1 = " & R.Item("tb1_GYB3_1")
                    w_UpdateSql = w_UpdateSql & ",GYB3_2 = " & R.Item("tb1_GYB3_2")
                    w_UpdateSql = w_UpdateSql & ",GYB4_1 = " & R.Item("tb1_GYB4_1")
                    w_UpdateSql = w_UpdateSql & ",GYB4_2 = " & R.Item("tb1_GYB4_2")
                    w_UpdateSql = w_UpdateSql & ",GYB5_1 = " & R.Item("tb1_GYB5_1")
                    w_UpdateSql = w_UpdateSql & ",GYB5_2 = " & R.Item("tb1_GYB5_2")
                    w_UpdateSql = w_UpdateSql & ",GYB6_1 = " & R.Item("tb1_GYB6_1")
                    w_UpdateSql = w_UpdateSql & ",GYB6_2 = " & R.Item("tb1_GYB6_2")
                    w_UpdateSql = w_UpdateSql & ",GYB7_1 = " & R.Item("tb1_GYB7_1")
                    w_UpdateSql = w_UpdateSql & ",GYB7_2 = " & R.Item("tb1_GYB7_2")
                    w_UpdateSql = w_UpdateSql & ",GYB8_1 = " & R.Item("tb1_GYB8_1")
                    w_UpdateSql = w_UpdateSql & ",GYB8_2 = " & R.Item("tb1_GYB8_2")
                    w_UpdateSql = w_UpdateSql & ",GYB9_1 = " & R.Item("tb1_GYB9_1")

                    ' RITU01 is G0B097 divided by (G0B096 minus G0B101), times 100. For example,
                    ' 30 / (200 - 50) * 100 = 20. A zero denominator, such as 50 - 50, gives 0,
                    ' and a quotient above 999.99, compared after formatting to two decimals, is
                    ' replaced by 999.99 before cm.Round(..., 2, 0) is applied.
                    WLst(0) = cm.Round(IIf(Val(R.Item("tb1_G0B096")) - Val(R.Item("tb1_G0B101")) = 0, 0, IIf(CDbl(String.Format("{0:000000000000.00}", (R.Item("tb1_G0B097") / (Val(R.Item("tb1_G0B096")) - Val(R.Item("tb1_G0B101")))) * 100)) > 999.99, 999.99, (R.Item("tb1_G0B097") / (Val(R.Item("tb1_G0B096")) - Val(R.Item("tb1_G0B101")))) * 100)), 2, 0)
                    ' RITU02 follows the same rule with G0B103 over (G0B102 minus G0B107). For
                    ' example, 45 / (100 - 10) * 100 = 50.
                    WLst(1) = cm.Round(IIf(Val(R.Item("tb1_G0B102")) - Val(R.Item("tb1_G0B107")) = 0, 0, IIf(CDbl(String.Format("{0:000000000000.00}", (R.Item("tb1_G0B103") / (Val(R.Item("tb1_G0B102")) - Val(R.Item("tb1_G0B107")))) * 100)) > 999.99, 999.99, (R.Item("tb1_G0B103") / (Val(R.Item("tb1_G0B102")) - Val(R.Item("tb1_G0B107")))) * 100)), 2, 0)
                    ' RITU03 uses G0B109 over (G0B108 minus G0B113). For example, 12 / (40 - 0) *
                    ' 100 = 30, while G0B109 = 2000 with 120 - 20 gives 2000, which becomes
                    ' 999.99.
                    WLst(2) = cm.Round(IIf(Val(R.Item("tb1_G0B108")) - Val(R.Item("tb1_G0B113")) = 0, 0, IIf(CDbl(String.Format("{0:000000000000.00}", (R.Item("tb1_G0B109") / (Val(R.Item("tb1_G0B108")) - Val(R.Item("tb1_G0B113")))) * 100)) > 999.99, 999.99, (R.Item("tb1_G0B109") / (Val(R.Item("tb1_G0B108")) - Val(R.Item("tb1_G0B113")))) * 100)), 2, 0)
                    ' The three rates are computed from the month's totals, not summed from the
                    ' source rows, and they are appended after the summed columns and before the
                    ' WHERE clause.
                    w_UpdateSql = w_UpdateSql & ",RITU01 = " & IIf(Math.Abs(WLst(0)) > 999.99, "999.99", WLst(0).ToString)
                    w_UpdateSql = w_UpdateSql & ",RITU02 = " & IIf(Math.Abs(WLst(1)) > 999.99, "999.99", WLst(1).ToString)
                    w_UpdateSql = w_UpdateSql & ",RITU03 = " & IIf(Math.Abs(WLst(2)) > 999.99, "999.99", WLst(2).ToString)

                    '↑-----------Update文作成-------------↑
                    w_UpdateSql = w_UpdateSql & w_where2
                    ' One UPDATE runs per summed row, and so per month, through db while R is
                    ' still being read.
                    db.ExecuteSql(w_UpdateSql, -1)
                Loop
            End If

            ' CommitTransaction is reached only after every month's UPDATE has succeeded.
            db.CommitTransaction()
            Ret = True
        Catch ex As Exception
            ' RollbackTransaction is called only when ConFlg is True; otherwise the exception is
            ' rethrown without it.
            If ConFlg = True Then
                db.RollbackTransaction()
            End If
            ' The rethrown message starts with the method name, and the original exception is kept
            ' as the inner exception.
            Throw New Exception("合_GB合 " & ex.Message, ex)
        Finally
            ' R is disposed on every path, including after a rollback.
            If R IsNot Nothing Then
                R.Dispose()
            End If
        End Try

        ' This point is reached only on success, so Ret is True here.
        Return Ret
    End Function
#End Region

#End Region


End Class
