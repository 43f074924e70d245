' Rolls up monthly figures in the GETUC0 table. For the year gﾈﾝﾄﾞ, the prefecture number
' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and the month range gskbn1 to gskbn2, it sums each listed G0C column over every
' row whose HCD maps through 保険者マスタ to a NEWHCD equal to gikbn1, then writes those totals into the
' row whose hcd is gikbn1. Control runs in three stages: a month loop calls cm.Data_Insert once
' per month, a grouped SELECT is assembled as text, and each result row then drives one UPDATE
' between a BeginTransaction and CommitTransaction pair on db. Every input comes from class-level
' fields, so they must be set before the call. Option Strict Off is relied on, because a Date
' result is assigned back into a String and Object reader values are joined to strings with &.
Option Strict Off
Imports System.Data.Odbc
Imports System.Math

Partial Public Class ClsSummGpig

    ''' <summary>
    ''' Returns True only after CommitTransaction has been called. Any failure is rethrown rather
    ''' than reported as False, so a caller sees either True or an exception.
    ''' </summary>
    Public Function 合_GC合01() As Boolean

        ' Declared outside the Try and set to Nothing so the Finally block can test it and dispose
        ' it, even when ExecuteSql2 throws before anything is assigned.
        Dim Read_NEN_Odr As Odbc.OdbcDataReader = Nothing
        ' Becomes True only on the success path, just before the single Return.
        Dim DataVL As Boolean = False
        ' Holds the WHERE tail of one UPDATE. It is rebuilt from the current reader row on every
        ' pass, so each month targets its own row.
        Dim Get_String As String = ""
        Dim getsql1 As String = ""
        ' Holds one complete UPDATE statement. It is reset at the top of each pass, so text from
        ' the previous month never carries over.
        Dim Update_Data As String = ""
        ' Moving month cursor for the insert loop. It is a copy, so gskbn1 itself stays unchanged
        ' for the month filter built after the loop.
        Dim skbn1 As String = ""
        ' Fixed end month for the insert loop. It is compared as text against the cursor.
        Dim skbn2 As String = ""
        ' Collects the WHERE and GROUP BY tail that is appended after the FROM clause of the
        ' aggregate SELECT.
        Dim Getjs1 As String = ""

        ' Working copies are taken here because the loop below advances skbn1, while the SQL
        ' filter still needs the original start month from gskbn1.
        skbn1 = gskbn1
        skbn2 = gskbn2

        ' Do … Loop Until checks its condition after the body, so at least one cm.Data_Insert call
        ' happens even when the start month is already past the end month. With the start and end
        ' naming the same month, there is exactly one call.
        Do

            'Insert Key Data

            cm.Data_Insert("GETUC0", gﾈﾝﾄﾞ, skbn1, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString(), gikbn1.ToString(), gdiv.ToString())

            ' DateAdd turns skbn1 into a Date, adds one calendar month, and the result is
            ' converted back into the String variable. From the second pass on, skbn1's text
            ' therefore takes the current culture's date format. The Loop Until test compares two
            ' strings, not dates, so the loop only ends in month order when both values share a
            ' form whose character order follows date order. For example, start April and end June
            ' give calls for April, May and June; the cursor then reads July, compares greater
            ' than June, and the loop exits.
            skbn1 = DateAdd("m", 1, skbn1)
        Loop Until skbn1 > skbn2

        ' nendo is compared as quoted text and tcd as an unquoted number. Both values are
        ' concatenated straight into the SQL text.
        Getjs1 = " where tb1.nendo = '" & gﾈﾝﾄﾞ & "' and tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        ' BETWEEN includes both ends and uses the original gskbn1 and gskbn2, not the advanced
        ' cursor. The trailing "and " joins the subquery condition that follows.
        Getjs1 = Getjs1 & " and tb1.tuki between '" & gskbn1 & "' and '" & gskbn2 & "' and "
        ' This correlated subquery looks up, for each tb1 row, the 保険者マスタ entry with the same TCD
        ' and HCD, and keeps the row only when that entry's NEWHCD equals gikbn1. Several HCD
        ' values mapping to one NEWHCD are what get added together. For example, if HCD 101 and
        ' 102 both map to 100 and gikbn1 is 100, their rows are summed. A row with no master entry
        ' yields NULL, which never equals gikbn1, so it is left out. Standard SQL treats a scalar
        ' subquery returning several rows as an error, so each TCD and HCD pair must match at most
        ' one master row.
        Getjs1 = Getjs1 & " (select NEWHCD from 保険者マスタ where  TCD = tb1.TCD and HCD = tb1.HCD) = " & gikbn1.ToString()

        ' nendo and tcd are already fixed by the WHERE, so grouping by nendo, tuki and tcd yields
        ' one result row per month that has matching data. Three months with data give three rows.
        ' A month with no matching rows produces no result row, so its target row receives no
        ' update.
        Getjs1 = Getjs1 & " group by nendo, tuki, tcd;"

        ' The key columns come first. The update loop reads them back by name to rebuild the WHERE
        ' for each month.
        getsql1 = "select "
        ' Selected in upper case and read later as nendo, tuki and tcd. OdbcDataReader falls back
        ' to a case-insensitive name match, so the different casing still resolves.
        getsql1 = getsql1 & " NENDO"
        getsql1 = getsql1 & ",TUKI"
        getsql1 = getsql1 & ",TCD"
        ' Each column is summed and aliased as tb1_ plus its own name. That alias is the only key
        ' the update loop uses, so this list and the SET list must stay identical. A column added
        ' here without a matching SET line is summed and then ignored. A SET line whose alias is
        ' missing here makes Item throw IndexOutOfRangeException, which rolls back the whole run.
        getsql1 = getsql1 & ",sum(G0C001) as tb1_G0C001"
        getsql1 = getsql1 & ",sum(G0C002) as tb1_G0C002"
        getsql1 = getsql1 & ",sum(G0C003) as tb1_G0C003"
        getsql1 = getsql1 & ",sum(G0C004) as tb1_G0C004"
        getsql1 = getsql1 & ",sum(G0C005) as tb1_G0C005"
        getsql1 = getsql1 & ",sum(G0C006) as tb1_G0C006"
        getsql1 = getsql1 & ",sum(G0C007) as tb1_G0C007"
        getsql1 = getsql1 & ",sum(G0C008) as tb1_G0C008"
        getsql1 = getsql1 & ",sum(G0C009) as tb1_G0C009"

        ' Columns continue in numeric order. Each sum covers only the rows that pass both the
        ' month filter and the NEWHCD filter.
        getsql1 = getsql1 & ",sum(G0C010) as tb1_G0C010"
        getsql1 = getsql1 & ",sum(G0C011) as tb1_G0C011"
        getsql1 = getsql1 & ",sum(G0C012) as tb1_G0C012"

        getsql1 = getsql1 & ",sum(G0C013) as tb1_G0C013"
        getsql1 = getsql1 & ",sum(G0C014) as tb1_G0C014"
        getsql1 = getsql1 & ",sum(G0C015) as tb1_G0C015"

        getsql1 = getsql1 & ",sum(G0C016) as tb1_G0C016"
        getsql1 = getsql1 & ",sum(G0C017) as tb1_G0C017"
        getsql1 = getsql1 & ",sum(G0C018) as tb1_G0C018"

        getsql1 = getsql1 & ",sum(G0C019) as tb1_G0C019"
        getsql1 = getsql1 & ",sum(G0C020) as tb1_G0C020"
        getsql1 = getsql1 & ",sum(G0C021) as tb1_G0C021"

        getsql1 = getsql1 & ",sum(G0C022) as tb1_G0C022"
        getsql1 = getsql1 & ",sum(G0C023) as tb1_G0C023"
        getsql1 = getsql1 & ",sum(G0C024) as tb1_G0C024"

        getsql1 = getsql1 & ",sum(G0C025) as tb1_G0C025"
        getsql1 = getsql1 & ",sum(G0C026) as tb1_G0C026"
        getsql1 = getsql1 & ",sum(G0C027) as tb1_G0C027"

        getsql1 = getsql1 & ",sum(G0C028) as tb1_G0C028"
        getsql1 = getsql1 & ",sum(G0C029) as tb1_G0C029"
        getsql1 = getsql1 & ",sum(G0C030) as tb1_G0C030"

        getsql1 = getsql1 & ",sum(G0C031) as tb1_G0C031"
        getsql1 = getsql1 & ",sum(G0C032) as tb1_G0C032"
        getsql1 = getsql1 & ",sum(G0C033) as tb1_G0C033"

        getsql1 = getsql1 & ",sum(G0C034) as tb1_G0C034"
        getsql1 = getsql1 & ",sum(G0C035) as tb1_G0C035"
        getsql1 = getsql1 & ",sum(G0C036) as tb1_G0C036"

        getsql1 = getsql1 & ",sum(G0C037) as tb1_G0C037"
        getsql1 = getsql1 & ",sum(G0C038) as tb1_G0C038"
        getsql1 = getsql1 & ",sum(G0C039) as tb1_G0C039"

        getsql1 = getsql1 & ",sum(G0C040) as tb1_G0C040"
        getsql1 = getsql1 & ",sum(G0C041) as tb1_G0C041"
        getsql1 = getsql1 & ",sum(G0C042) as tb1_G0C042"

        getsql1 = getsql1 & ",sum(G0C043) as tb1_G0C043"
        getsql1 = getsql1 & ",sum(G0C044) as tb1_G0C044"
        getsql1 = getsql1 & ",sum(G0C045) as tb1_G0C045"

        getsql1 = getsql1 & ",sum(G0C046) as tb1_G0C046"
        getsql1 = getsql1 & ",sum(G0C047) as tb1_G0C047"
        getsql1 = getsql1 & ",sum(G0C048) as tb1_G0C048"

        getsql1 = getsql1 & ",sum(G0C049) as tb1_G0C049"
        getsql1 = getsql1 & ",sum(G0C050) as tb1_G0C050"
        getsql1 = getsql1 & ",sum(G0C051) as tb1_G0C051"

        getsql1 = getsql1 & ",sum(G0C052) as tb1_G0C052"
        getsql1 = getsql1 & ",sum(G0C053) as tb1_G0C053"
        getsql1 = getsql1 & ",sum(G0C054) as tb1_G0C054"

        getsql1 = getsql1 & ",sum(G0C055) as tb1_G0C055"
        getsql1 = getsql1 & ",sum(G0C056) as tb1_G0C056"
        getsql1 = getsql1 & ",sum(G0C057) as tb1_G0C057"

        getsql1 = getsql1 & ",sum(G0C058) as tb1_G0C058"
        getsql1 = getsql1 & ",sum(G0C059) as tb1_G0C059"
        getsql1 = getsql1 & ",sum(G0C060) as tb1_G0C060"

        getsql1 = getsql1 & ",sum(G0C061) as tb1_G0C061"
        getsql1 = getsql1 & ",sum(G0C062) as tb1_G0C062"
        getsql1 = getsql1 & ",sum(G0C063) as tb1_G0C063"

        ' After G0C064 the numbering skips G0C065, so that column is neither summed nor
        ' overwritten. The target row keeps whatever it already holds there.
        getsql1 = getsql1 & ",sum(G0C064) as tb1_G0C064"

        ' G0C067 is skipped in the same way, leaving that column of the target row untouched.
        getsql1 = getsql1 & ",sum(G0C066) as tb1_G0C066"

        ' G0C070 and G0C072 are also absent from this run of columns, so they are left as they are
        ' in the target row.
        getsql1 = getsql1 & ",sum(G0C068) as tb1_G0C068"
        getsql1 = getsql1 & ",sum(G0C069) as tb1_G0C069"
        getsql1 = getsql1 & ",sum(G0C071) as tb1_G0C071"

        getsql1 = getsql1 & ",sum(G0C073) as tb1_G0C073"
        getsql1 = getsql1 & ",sum(G0C074) as tb1_G0C074"
        getsql1 = getsql1 & ",sum(G0C075) as tb1_G0C075"

        getsql1 = getsql1 & ",sum(G0C076) as tb1_G0C076"
        getsql1 = getsql1 & ",sum(G0C077) as tb1_G0C077"
        getsql1 = getsql1 & ",sum(G0C078) as tb1_G0C078"

        getsql1 = getsql1 & ",sum(G0C079) as tb1_G0C079"
        getsql1 = getsql1 & ",sum(G0C080) as tb1_G0C080"
        getsql1 = getsql1 & ",sum(G0C081) as tb1_G0C081"

        getsql1 = getsql1 & ",sum(G0C082) as tb1_G0C082"
        getsql1 = getsql1 & ",sum(G0C083) as tb1_G0C083"
        getsql1 = getsql1 & ",sum(G0C084) as tb1_G0C084"

        getsql1 = getsql1 & ",sum(G0C085) as tb1_G0C085"
        getsql1 = getsql1 & ",sum(G0C086) as tb1_G0C086"
        getsql1 = getsql1 & ",sum(G0C087) as tb1_G0C087"

        getsql1 = getsql1 & ",sum(G0C088) as tb1_G0C088"
        getsql1 = getsql1 & ",sum(G0C089) as tb1_G0C089"
        getsql1 = getsql1 & ",sum(G0C090) as tb1_G0C090"

        getsql1 = getsql1 & ",sum(G0C091) as tb1_G0C091"
        getsql1 = getsql1 & ",sum(G0C092) as tb1_G0C092"
        getsql1 = getsql1 & ",sum(G0C093) as tb1_G0C093"

        getsql1 = getsql1 & ",sum(G0C094) as tb1_G0C094"
        getsql1 = getsql1 & ",sum(G0C095) as tb1_G0C095"
        getsql1 = getsql1 & ",sum(G0C096) as tb1_G0C096"

        getsql1 = getsql1 & ",sum(G0C097) as tb1_G0C097"
        getsql1 = getsql1 & ",sum(G0C098) as tb1_G0C098"
        getsql1 = getsql1 & ",sum(G0C099) as tb1_G0C099"

        ' Three-digit numbering continues, with the same tb1_ alias pattern the update loop
        ' depends on.
        getsql1 = getsql1 & ",sum(G0C100) as tb1_G0C100"
        getsql1 = getsql1 & ",sum(G0C101) as tb1_G0C101"
        getsql1 = getsql1 & ",sum(G0C102) as tb1_G0C102"

        getsql1 = getsql1 & ",sum(G0C103) as tb1_G0C103"
        getsql1 = getsql1 & ",sum(G0C104) as tb1_G0C104"
        getsql1 = getsql1 & ",sum(G0C105) as tb1_G0C105"

        getsql1 = getsql1 & ",sum(G0C106) as tb1_G0C106"
        getsql1 = getsql1 & ",sum(G0C107) as tb1_G0C107"
        getsql1 = getsql1 & ",sum(G0C108) as tb1_G0C108"

        getsql1 = getsql1 & ",sum(G0C109) as tb1_G0C109"
        getsql1 = getsql1 & ",sum(G0C110) as tb1_G0C110"
        getsql1 = getsql1 & ",sum(G0C111) as tb1_G0C111"

        getsql1 = getsql1 & ",sum(G0C112) as tb1_G0C112"
        getsql1 = getsql1 & ",sum(G0C113) as tb1_G0C113"
        getsql1 = getsql1 & ",sum(G0C114) as tb1_G0C114"

        getsql1 = getsql1 & ",sum(G0C115) as tb1_G0C115"
        getsql1 = getsql1 & ",sum(G0C116) as tb1_G0C116"
        getsql1 = getsql1 & ",sum(G0C117) as tb1_G0C117"

        getsql1 = getsql1 & ",sum(G0C118) as tb1_G0C118"
        getsql1 = getsql1 & ",sum(G0C119) as tb1_G0C119"
        getsql1 = getsql1 & ",sum(G0C120) as tb1_G0C120"

        getsql1 = getsql1 & ",sum(G0C121) as tb1_G0C121"
        getsql1 = getsql1 & ",sum(G0C122) as tb1_G0C122"
        getsql1 = getsql1 & ",sum(G0C123) as tb1_G0C123"

        getsql1 = getsql1 & ",sum(G0C124) as tb1_G0C124"
        getsql1 = getsql1 & ",sum(G0C125) as tb1_G0C125"
        getsql1 = getsql1 & ",sum(G0C126) as tb1_G0C126"

        getsql1 = getsql1 & ",sum(G0C127) as tb1_G0C127"
        getsql1 = getsql1 & ",sum(G0C128) as tb1_G0C128"
        getsql1 = getsql1 & ",sum(G0C129) as tb1_G0C129"

        getsql1 = getsql1 & ",sum(G0C130) as tb1_G0C130"
        getsql1 = getsql1 & ",sum(G0C131) as tb1_G0C131"
        getsql1 = getsql1 & ",sum(G0C132) as tb1_G0C132"

        getsql1 = getsql1 & ",sum(G0C133) as tb1_G0C133"
        getsql1 = getsql1 & ",sum(G0C134) as tb1_G0C134"
        getsql1 = getsql1 & ",sum(G0C135) as tb1_G0C135"

        getsql1 = getsql1 & ",sum(G0C136) as tb1_G0C136"
        getsql1 = getsql1 & ",sum(G0C137) as tb1_G0C137"
        getsql1 = getsql1 & ",sum(G0C138) as tb1_G0C138"

        getsql1 = getsql1 & ",sum(G0C139) as tb1_G0C139"
        getsql1 = getsql1 & ",sum(G0C140) as tb1_G0C140"
        getsql1 = getsql1 & ",sum(G0C141) as tb1_G0C141"

        getsql1 = getsql1 & ",sum(G0C142) as tb1_G0C142"
        getsql1 = getsql1 & ",sum(G0C143) as tb1_G0C143"
        getsql1 = getsql1 & ",sum(G0C144) as tb1_G0C144"

        getsql1 = getsql1 & ",sum(G0C145) as tb1_G0C145"
        getsql1 = getsql1 & ",sum(G0C146) as tb1_G0C146"
        getsql1 = getsql1 & ",sum(G0C147) as tb1_G0C147"

        getsql1 = getsql1 & ",sum(G0C148) as tb1_G0C148"
        getsql1 = getsql1 & ",sum(G0C149) as tb1_G0C149"
        getsql1 = getsql1 & ",sum(G0C150) as tb1_G0C150"

        getsql1 = getsql1 & ",sum(G0C151) as tb1_G0C151"
        getsql1 = getsql1 & ",sum(G0C152) as tb1_G0C152"
        getsql1 = getsql1 & ",sum(G0C153) as tb1_G0C153"

        getsql1 = getsql1 & ",sum(G0C154) as tb1_G0C154"
        getsql1 = getsql1 & ",sum(G0C155) as tb1_G0C155"
        getsql1 = getsql1 & ",sum(G0C156) as tb1_G0C156"

        getsql1 = getsql1 & ",sum(G0C157) as tb1_G0C157"
        getsql1 = getsql1 & ",sum(G0C158) as tb1_G0C158"
        getsql1 = getsql1 & ",sum(G0C159) as tb1_G0C159"

        getsql1 = getsql1 & ",sum(G0C160) as tb1_G0C160"
        getsql1 = getsql1 & ",sum(G0C161) as tb1_G0C161"
        getsql1 = getsql1 & ",sum(G0C162) as tb1_G0C162"

        getsql1 = getsql1 & ",sum(G0C163) as tb1_G0C163"
        getsql1 = getsql1 & ",sum(G0C164) as tb1_G0C164"
        getsql1 = getsql1 & ",sum(G0C165) as tb1_G0C165"

        getsql1 = getsql1 & ",sum(G0C166) as tb1_G0C166"
        getsql1 = getsql1 & ",sum(G0C167) as tb1_G0C167"
        getsql1 = getsql1 & ",sum(G0C168) as tb1_G0C168"

        getsql1 = getsql1 & ",sum(G0C169) as tb1_G0C169"
        getsql1 = getsql1 & ",sum(G0C170) as tb1_G0C170"
        getsql1 = getsql1 & ",sum(G0C171) as tb1_G0C171"

        getsql1 = getsql1 & ",sum(G0C172) as tb1_G0C172"
        getsql1 = getsql1 & ",sum(G0C173) as tb1_G0C173"
        getsql1 = getsql1 & ",sum(G0C174) as tb1_G0C174"

        getsql1 = getsql1 & ",sum(G0C175) as tb1_G0C175"
        getsql1 = getsql1 & ",sum(G0C176) as tb1_G0C176"

        ' The list passes from G0C177 to G0C181, so G0C178 to G0C180 are not recalculated.
        getsql1 = getsql1 & ",sum(G0C177) as tb1_G0C177"

        getsql1 = getsql1 & ",sum(G0C181) as tb1_G0C181"
        getsql1 = getsql1 & ",sum(G0C182) as tb1_G0C182"
        getsql1 = getsql1 & ",sum(G0C183) as tb1_G0C183"
        getsql1 = getsql1 & ",sum(G0C184) as tb1_G0C184"
        getsql1 = getsql1 & ",sum(G0C185) as tb1_G0C185"
        getsql1 = getsql1 & ",sum(G0C186) as tb1_G0C186"
        ' The numbering jumps from G0C186 to G0C348. Any columns between those numbers are left
        ' untouched by this method.
        getsql1 = getsql1 & ",sum(G0C348) as tb1_G0C348"
        getsql1 = getsql1 & ",sum(G0C349) as tb1_G0C349"
        getsql1 = getsql1 & ",sum(G0C350) as tb1_G0C350"
        getsql1 = getsql1 & ",sum(G0C351) as tb1_G0C351"
        getsql1 = getsql1 & ",sum(G0C352) as tb1_G0C352"
        getsql1 = getsql1 & ",sum(G0C353) as tb1_G0C353"
        getsql1 = getsql1 & ",sum(G0C354) as tb1_G0C354"
        getsql1 = getsql1 & ",sum(G0C355) as tb1_G0C355"
        getsql1 = getsql1 & ",sum(G0C356) as tb1_G0C356"
        getsql1 = getsql1 & ",sum(G0C357) as tb1_G0C357"
        getsql1 = getsql1 & ",sum(G0C358) as tb1_G0C358"
        getsql1 = getsql1 & ",sum(G0C359) as tb1_G0C359"
        getsql1 = getsql1 & ",sum(G0C360) as tb1_G0C360"
        getsql1 = getsql1 & ",sum(G0C361) as tb1_G0C361"
        getsql1 = getsql1 & ",sum(G0C362) as tb1_G0C362"
        getsql1 = getsql1 & ",sum(G0C363) as tb1_G0C363"
        getsql1 = getsql1 & ",sum(G0C364) as tb1_G0C364"
        getsql1 = getsql1 & ",sum(G0C365) as tb1_G0C365"
        getsql1 = getsql1 & ",sum(G0C366) as tb1_G0C366"
        getsql1 = getsql1 & ",sum(G0C367) as tb1_G0C367"
        getsql1 = getsql1 & ",sum(G0C368) as tb1_G0C368"
        getsql1 = getsql1 & ",sum(G0C369) as tb1_G0C369"
        getsql1 = getsql1 & ",sum(G0C370) as tb1_G0C370"
        getsql1 = getsql1 & ",sum(G0C371) as tb1_G0C371"

        ' The sums are read from the same GETUC0 table that the UPDATEs write to. The target row
        ' with hcd equal to gikbn1 is itself included in the sums when its own master entry maps
        ' to gikbn1.
        getsql1 = getsql1 & " from GETUC0 as tb1"
        ' The WHERE and GROUP BY tail goes last, after FROM, which is the order SQL requires.
        getsql1 = getsql1 & Getjs1

        ' The Try wraps the read, every update and the commit, so a failure in any of them reaches
        ' the Catch block. The cm.Data_Insert calls above run before this point and are not inside
        ' it.
        Try
            ' Begun before the reader is opened, so the SELECT and all the UPDATEs fall between
            ' the same Begin and Commit calls on db.
            db.BeginTransaction()

            ' The reader returned here stays open while db.ExecuteSql runs each UPDATE inside the
            ' loop, and it is disposed only in Finally.
            Read_NEN_Odr = db.ExecuteSql2(getsql1, -1)

            ' HasRows is False when no month in the range has matching rows. No update then runs,
            ' but the commit still happens and True is still returned.
            If Read_NEN_Odr.HasRows Then

                ' Each Read advances to the next month's totals. At most one row exists per month,
                ' because the grouping keys other than tuki are fixed.
                Do While Read_NEN_Odr.Read()
                    ' The WHERE reuses the group's own nendo and tuki, quoted as text, so the
                    ' update lands on the month those totals came from.
                    Get_String = " where nendo = '" & Read_NEN_Odr.Item("nendo") & "'" &
                                 " and tuki =  " & "'" & Read_NEN_Odr.Item("tuki") & "'"
                    ' tcd goes in unquoted, as in the SELECT. hcd is set to gikbn1 rather than to
                    ' any source HCD, so only the row for that code receives the totals and the
                    ' source rows keep their values. If no row with this key exists, the UPDATE
                    ' matches nothing and no error is raised here.
                    Get_String = Get_String & " and tcd = " & Read_NEN_Odr.Item("tcd") &
                                              " and hcd = " & gikbn1.ToString()

                    ' Each pass starts a fresh statement, so the SET list and WHERE hold exactly
                    ' one month's values.
                    Update_Data = "update GETUC0 set "

                    ' The first assignment has no leading comma and every later one has one. Any
                    ' column placed first must follow that pattern, or the statement breaks.
                    ' Values are joined in their default string form. For example, a tb1_G0C001
                    ' sum of 1500 produces " G0C001 = 1500".
                    Update_Data = Update_Data & " G0C001 = " & Read_NEN_Odr.Item("tb1_G0C001")
                    Update_Data = Update_Data & ",G0C002 = " & Read_NEN_Odr.Item("tb1_G0C002")
                    Update_Data = Update_Data & ",G0C003 = " & Read_NEN_Odr.Item("tb1_G0C003")

                    Update_Data = Update_Data & ",G0C004 = " & Read_NEN_Odr.Item("tb1_G0C004")
                    Update_Data = Update_Data & ",G0C005 = " & Read_NEN_Odr.Item("tb1_G0C005")
                    Update_Data = Update_Data & ",G0C006 = " & Read_NEN_Odr.Item("tb1_G0C006")

                    Update_Data = Update_Data & ",G0C007 = " & Read_NEN_Odr.Item("tb1_G0C007")
                    Update_Data = Update_Data & ",G0C008 = " & Read_NEN_Odr.Item("tb1_G0C008")
                    Update_Data = Update_Data & ",G0C009 = " & Read_NEN_Odr.Item("tb1_G0C009")

                    Update_Data = Update_Data & ",G0C010 = " & Read_NEN_Odr.Item("tb1_G0C010")
                    Update_Data = Update_Data & ",G0C011 = " & Read_NEN_Odr.Item("tb1_G0C011")
                    Update_Data = Update_Data & ",G0C012 = " & Read_NEN_Odr.Item("tb1_G0C012")

                    Update_Data = Update_Data & ",G0C013 = " & Read_NEN_Odr.Item("tb1_G0C013")
                    Update_Data = Update_Data & ",G0C014 = " & Read_NEN_Odr.Item("tb1_G0C014")
                    Update_Data = Update_Data & ",G0C015 = " & Read_NEN_Odr.Item("tb1_G0C015")

                    Update_Data = Update_Data & ",G0C016 = " & Read_NEN_Odr.Item("tb1_G0C016")
                    Update_Data = Update_Data & ",G0C017 = " & Read_NEN_Odr.Item("tb1_G0C017")
                    Update_Data = Update_Data & ",G0C018 = " & Read_NEN_Odr.Item("tb1_G0C018")

                    Update_Data = Update_Data & ",G0C019 = " & Read_NEN_Odr.Item("tb1_G0C019")
                    Update_Data = Update_Data & ",G0C020 = " & Read_NEN_Odr.Item("tb1_G0C020")
                    Update_Data = Update_Data & ",G0C021 = " & Read_NEN_Odr.Item("tb1_G0C021")

                    ' Each SET line pairs a column with its own tb1_ alias. Swapping two names
                    ' here would silently write one column's total into another.
                    Update_Data = Update_Data & ",G0C022 = " & Read_NEN_Odr.Item("tb1_G0C022")
                    Update_Data = Update_Data & ",G0C023 = " & Read_NEN_Odr.Item("tb1_G0C023")
                    Update_Data = Update_Data & ",G0C024 = " & Read_NEN_Odr.Item("tb1_G0C024")

                    Update_Data = Update_Data & ",G0C025 = " & Read_NEN_Odr.Item("tb1_G0C025")
                    Update_Data = Update_Data & ",G0C026 = " & Read_NEN_Odr.Item("tb1_G0C026")
                    Update_Data = Update_Data & ",G0C027 = " & Read_NEN_Odr.Item("tb1_G0C027")

                    Update_Data = Update_Data & ",G0C028 = " & Read_NEN_Odr.Item("tb1_G0C028")
                    Update_Data = Update_Data & ",G0C029 = " & Read_NEN_Odr.Item("tb1_G0C029")
                    Update_Data = Update_Data & ",G0C030 = " & Read_NEN_Odr.Item("tb1_G0C030")

                    Update_Data = Update_Data & ",G0C031 = " & Read_NEN_Odr.Item("tb1_G0C031")
                    Update_Data = Update_Data & ",G0C032 = " & Read_NEN_Odr.Item("tb1_G0C032")
                    Update_Data = Update_Data & ",G0C033 = " & Read_NEN_Odr.Item("tb1_G0C033")

                    Update_Data = Update_Data & ",G0C034 = " & Read_NEN_Odr.Item("tb1_G0C034")
                    Update_Data = Update_Data & ",G0C035 = " & Read_NEN_Odr.Item("tb1_G0C035")
                    Update_Data = Update_Data & ",G0C036 = " & Read_NEN_Odr.Item("tb1_G0C036")

                    Update_Data = Update_Data & ",G0C037 = " & Read_NEN_Odr.Item("tb1_G0C037")
                    Update_Data = Update_Data & ",G0C038 = " & Read_NEN_Odr.Item("tb1_G0C038")
                    Update_Data = Update_Data & ",G0C039 = " & Read_NEN_Odr.Item("tb1_G0C039")

                    Update_Data = Update_Data & ",G0C040 = " & Read_NEN_Odr.Item("tb1_G0C040")
                    Update_Data = Update_Data & ",G0C041 = " & Read_NEN_Odr.Item("tb1_G0C041")
                    Update_Data = Update_Data & ",G0C042 = " & Read_NEN_Odr.Item("tb1_G0C042")

                    Update_Data = Update_Data & ",G0C043 = " & Read_NEN_Odr.Item("tb1_G0C043")
                    Update_Data = Update_Data & ",G0C044 = " & Read_NEN_Odr.Item("tb1_G0C044")
                    Update_Data = Update_Data & ",G0C045 = " & Read_NEN_Odr.Item("tb1_G0C045")

                    Update_Data = Update_Data & ",G0C046 = " & Read_NEN_Odr.Item("tb1_G0C046")
                    Update_Data = Update_Data & ",G0C047 = " & Read_NEN_Odr.Item("tb1_G0C047")
                    Update_Data = Update_Data & ",G0C048 = " & Read_NEN_Odr.Item("tb1_G0C048")

                    Update_Data = Update_Data & ",G0C049 = " & Read_NEN_Odr.Item("tb1_G0C049")
                    Update_Data = Update_Data & ",G0C050 = " & Read_NEN_Odr.Item("tb1_G0C050")
                    Update_Data = Update_Data & ",G0C051 = " & Read_NEN_Odr.Item("tb1_G0C051")

                    Update_Data = Update_Data & ",G0C052 = " & Read_NEN_Odr.Item("tb1_G0C052")
                    Update_Data = Update_Data & ",G0C053 = " & Read_NEN_Odr.Item("tb1_G0C053")
                    Update_Data = Update_Data & ",G0C054 = " & Read_NEN_Odr.Item("tb1_G0C054")

                    Update_Data = Update_Data & ",G0C055 = " & Read_NEN_Odr.Item("tb1_G0C055")
                    Update_Data = Update_Data & ",G0C056 = " & Read_NEN_Odr.Item("tb1_G0C056")
                    Update_Data = Update_Data & ",G0C057 = " & Read_NEN_Odr.Item("tb1_G0C057")

                    Update_Data = Update_Data & ",G0C058 = " & Read_NEN_Odr.Item("tb1_G0C058")
                    Update_Data = Update_Data & ",G0C059 = " & Read_NEN_Odr.Item("tb1_G0C059")
                    Update_Data = Update_Data & ",G0C060 = " & Read_NEN_Odr.Item("tb1_G0C060")

                    Update_Data = Update_Data & ",G0C061 = " & Read_NEN_Odr.Item("tb1_G0C061")
                    Update_Data = Update_Data & ",G0C062 = " & Read_NEN_Odr.Item("tb1_G0C062")
                    Update_Data = Update_Data & ",G0C063 = " & Read_NEN_Odr.Item("tb1_G0C063")

                    ' After G0C064 the SET list skips G0C065, matching the SELECT list, so that
                    ' column is never written.
                    Update_Data = Update_Data & ",G0C064 = " & Read_NEN_Odr.Item("tb1_G0C064")

                    ' G0C067 is absent here too, so this list still matches the SELECT column for
                    ' column.
                    Update_Data = Update_Data & ",G0C066 = " & Read_NEN_Odr.Item("tb1_G0C066")

                    ' G0C070 and G0C072 are absent in this stretch, exactly as in the SELECT.
                    Update_Data = Update_Data & ",G0C068 = " & Read_NEN_Odr.Item("tb1_G0C068")
                    Update_Data = Update_Data & ",G0C069 = " & Read_NEN_Odr.Item("tb1_G0C069")
                    Update_Data = Update_Data & ",G0C071 = " & Read_NEN_Odr.Item("tb1_G0C071")

                    Update_Data = Update_Data & ",G0C073 = " & Read_NEN_Odr.Item("tb1_G0C073")
                    Update_Data = Update_Data & ",G0C074 = " & Read_NEN_Odr.Item("tb1_G0C074")
                    Update_Data = Update_Data & ",G0C075 = " & Read_NEN_Odr.Item("tb1_G0C075")

                    Update_Data = Update_Data & ",G0C076 = " & Read_NEN_Odr.Item("tb1_G0C076")
                    Update_Data = Update_Data & ",G0C077 = " & Read_NEN_Odr.Item("tb1_G0C077")
                    Update_Data = Update_Data & ",G0C078 = " & Read_NEN_Odr.Item("tb1_G0C078")

                    Update_Data = Update_Data & ",G0C079 = " & Read_NEN_Odr.Item("tb1_G0C079")
                    Update_Data = Update_Data & ",G0C080 = " & Read_NEN_Odr.Item("tb1_G0C080")
                    Update_Data = Update_Data & ",G0C081 = " & Read_NEN_Odr.Item("tb1_G0C081")

                    Update_Data = Update_Data & ",G0C082 = " & Read_NEN_Odr.Item("tb1_G0C082")
                    Update_Data = Update_Data & ",G0C083 = " & Read_NEN_Odr.Item("tb1_G0C083")
                    Update_Data = Update_Data & ",G0C084 = " & Read_NEN_Odr.Item("tb1_G0C084")

                    Update_Data = Update_Data & ",G0C085 = " & Read_NEN_Odr.Item("tb1_G0C085")
                    Update_Data = Update_Data & ",G0C086 = " & Read_NEN_Odr.Item("tb1_G0C086")
                    Update_Data = Update_Data & ",G0C087 = " & Read_NEN_Odr.Item("tb1_G0C087")

                    Update_Data = Update_Data & ",G0C088 = " & Read_NEN_Odr.Item("tb1_G0C088")
                    Update_Data = Update_Data & ",G0C089 = " & Read_NEN_Odr.Item("tb1_G0C089")
                    Update_Data = Update_Data & ",G0C090 = " & Read_NEN_Odr.Item("tb1_G0C090")

                    Update_Data = Update_Data & ",G0C091 = " & Read_NEN_Odr.Item("tb1_G0C091")
                    Update_Data = Update_Data & ",G0C092 = " & Read_NEN_Odr.Item("tb1_G0C092")
                    Update_Data = Update_Data & ",G0C093 = " & Read_NEN_Odr.Item("tb1_G0C093")

                    Update_Data = Update_Data & ",G0C094 = " & Read_NEN_Odr.Item("tb1_G0C094")
                    Update_Data = Update_Data & ",G0C095 = " & Read_NEN_Odr.Item("tb1_G0C095")
                    Update_Data = Update_Data & ",G0C096 = " & Read_NEN_Odr.Item("tb1_G0C096")

                    Update_Data = Update_Data & ",G0C097 = " & Read_NEN_Odr.Item("tb1_G0C097")
                    Update_Data = Update_Data & ",G0C098 = " & Read_NEN_Odr.Item("tb1_G0C098")
                    Update_Data = Update_Data & ",G0C099 = " & Read_NEN_Odr.Item("tb1_G0C099")

                    ' From G0C100 the names are three digits, as in the SELECT aliases.
                    Update_Data = Update_Data & ",G0C100 = " & Read_NEN_Odr.Item("tb1_G0C100")
                    Update_Data = Update_Data & ",G0C101 = " & Read_NEN_Odr.Item("tb1_G0C101")
                    Update_Data = Update_Data & ",G0C102 = " & Read_NEN_Odr.Item("tb1_G0C102")

                    Update_Data = Update_Data & ",G0C103 = " & Read_NEN_Odr.Item("tb1_G0C103")
                    Update_Data = Update_Data & ",G0C104 = " & Read_NEN_Odr.Item("tb1_G0C104")
                    Update_Data = Update_Data & ",G0C105 = " & Read_NEN_Odr.Item("tb1_G0C105")

                    Update_Data = Update_Data & ",G0C106 = " & Read_NEN_Odr.Item("tb1_G0C106")
                    Update_Data = Update_Data & ",G0C107 = " & Read_NEN_Odr.Item("tb1_G0C107")
                    Update_Data = Update_Data & ",G0C108 = " & Read_NEN_Odr.Item("tb1_G0C108")

                    Update_Data = Update_Data & ",G0C109 = " & Read_NEN_Odr.Item("tb1_G0C109")
                    Update_Data = Update_Data & ",G0C110 = " & Read_NEN_Odr.Item("tb1_G0C110")
                    Update_Data = Update_Data & ",G0C111 = " & Read_NEN_Odr.Item("tb1_G0C111")

                    Update_Data = Update_Data & ",G0C112 = " & Read_NEN_Odr.Item("tb1_G0C112")
                    Update_Data = Update_Data & ",G0C113 = " & Read_NEN_Odr.Item("tb1_G0C113")
                    Update_Data = Update_Data & ",G0C114 = " & Read_NEN_Odr.Item("tb1_G0C114")

                    Update_Data = Update_Data & ",G0C115 = " & Read_NEN_Odr.Item("tb1_G0C115")
                    Update_Data = Update_Data & ",G0C116 = " & Read_NEN_Odr.Item("tb1_G0C116")
                    Update_Data = Update_Data & ",G0C117 = " & Read_NEN_Odr.Item("tb1_G0C117")

                    Update_Data = Update_Data & ",G0C118 = " & Read_NEN_Odr.Item("tb1_G0C118")
                    Update_Data = Update_Data & ",G0C119 = " & Read_NEN_Odr.Item("tb1_G0C119")
                    Update_Data = Update_Data & ",G0C120 = " & Read_NEN_Odr.Item("tb1_G0C120")

                    Update_Data = Update_Data & ",G0C121 = " & Read_NEN_Odr.Item("tb1_G0C121")
                    Update_Data = Update_Data & ",G0C122 = " & Read_NEN_Odr.Item("tb1_G0C122")
                    Update_Data = Update_Data & ",G0C123 = " & Read_NEN_Odr.Item("tb1_G0C123")

                    Update_Data = Update_Data & ",G0C124 = " & Read_NEN_Odr.Item("tb1_G0C124")
                    Update_Data = Update_Data & ",G0C125 = " & Read_NEN_Odr.Item("tb1_G0C125")
                    Update_Data = Update_Data & ",G0C126 = " & Read_NEN_Odr.Item("tb1_G0C126")

                    Update_Data = Update_Data & ",G0C127 = " & Read_NEN_Odr.Item("tb1_G0C127")
                    Update_Data = Update_Data & ",G0C128 = " & Read_NEN_Odr.Item("tb1_G0C128")
                    Update_Data = Update_Data & ",G0C129 = " & Read_NEN_Odr.Item("tb1_G0C129")

                    Update_Data = Update_Data & ",G0C130 = " & Read_NEN_Odr.Item("tb1_G0C130")
                    Update_Data = Update_Data & ",G0C131 = " & Read_NEN_Odr.Item("tb1_G0C131")
                    Update_Data = Update_Data & ",G0C132 = " & Read_NEN_Odr.Item("tb1_G0C132")

                    Update_Data = Update_Data & ",G0C133 = " & Read_NEN_Odr.Item("tb1_G0C133")
                    Update_Data = Update_Data & ",G0C134 = " & Read_NEN_Odr.Item("tb1_G0C134")
                    Update_Data = Update_Data & ",G0C135 = " & Read_NEN_Odr.Item("tb1_G0C135")

                    Update_Data = Update_Data & ",G0C136 = " & Read_NEN_Odr.Item("tb1_G0C136")
                    Update_Data = Update_Data & ",G0C137 = " & Read_NEN_Odr.Item("tb1_G0C137")
                    Update_Data = Update_Data & ",G0C138 = " & Read_NEN_Odr.Item("tb1_G0C138")

                    Update_Data = Update_Data & ",G0C139 = " & Read_NEN_Odr.Item("tb1_G0C139")
                    Update_Data = Update_Data & ",G0C140 = " & Read_NEN_Odr.Item("tb1_G0C140")
                    Update_Data = Update_Data & ",G0C141 = " & Read_NEN_Odr.Item("tb1_G0C141")

                    Update_Data = Update_Data & ",G0C142 = " & Read_NEN_Odr.Item("tb1_G0C142")
                    Update_Data = Update_Data & ",G0C143 = " & Read_NEN_Odr.Item("tb1_G0C143")
                    Update_Data = Update_Data & ",G0C144 = " & Read_NEN_Odr.Item("tb1_G0C144")

                    Update_Data = Update_Data & ",G0C145 = " & Read_NEN_Odr.Item("tb1_G0C145")
                    Update_Data = Update_Data & ",G0C146 = " & Read_NEN_Odr.Item("tb1_G0C146")
                    Update_Data = Update_Data & ",G0C147 = " & Read_NEN_Odr.Item("tb1_G0C147")

                    Update_Data = Update_Data & ",G0C148 = " & Read_NEN_Odr.Item("tb1_G0C148")
                    Update_Data = Update_Data & ",G0C149 = " & Read_NEN_Odr.Item("tb1_G0C149")
                    Update_Data = Update_Data & ",G0C150 = " & Read_NEN_Odr.Item("tb1_G0C150")

                    Update_Data = Update_Data & ",G0C151 = " & Read_NEN_Odr.Item("tb1_G0C151")
                    Update_Data = Update_Data & ",G0C152 = " & Read_NEN_Odr.Item("tb1_G0C152")
                    Update_Data = Update_Data & ",G0C153 = " & Read_NEN_Odr.Item("tb1_G0C153")

                    Update_Data = Update_Data & ",G0C154 = " & Read_NEN_Odr.Item("tb1_G0C154")
                    Update_Data = Update_Data & ",G0C155 = " & Read_NEN_Odr.Item("tb1_G0C155")
                    Update_Data = Update_Data & ",G0C156 = " & Read_NEN_Odr.Item("tb1_G0C156")

                    Update_Data = Update_Data & ",G0C157 = " & Read_NEN_Odr.Item("tb1_G0C157")
                    Update_Data = Update_Data & ",G0C158 = " & Read_NEN_Odr.Item("tb1_G0C158")
                    Update_Data = Update_Data & ",G0C159 = " & Read_NEN_Odr.Item("tb1_G0C159")

                    Update_Data = Update_Data & ",G0C160 = " & Read_NEN_Odr.Item("tb1_G0C160")
                    Update_Data = Update_Data & ",G0C161 = " & Read_NEN_Odr.Item("tb1_G0C161")
                    Update_Data = Update_Data & ",G0C162 = " & Read_NEN_Odr.Item("tb1_G0C162")

                    Update_Data = Update_Data & ",G0C163 = " & Read_NEN_Odr.Item("tb1_G0C163")
                    Update_Data = Update_Data & ",G0C164 = " & Read_NEN_Odr.Item("tb1_G0C164")
                    Update_Data = Update_Data & ",G0C165 = " & Read_NEN_Odr.Item("tb1_G0C165")

                    Update_Data = Update_Data & ",G0C166 = " & Read_NEN_Odr.Item("tb1_G0C166")
                    Update_Data = Update_Data & ",G0C167 = " & Read_NEN_Odr.Item("tb1_G0C167")
                    Update_Data = Update_Data & ",G0C168 = " & Read_NEN_Odr.Item("tb1_G0C168")

                    Update_Data = Update_Data & ",G0C169 = " & Read_NEN_Odr.Item("tb1_G0C169")
                    Update_Data = Update_Data & ",G0C170 = " & Read_NEN_Odr.Item("tb1_G0C170")
                    Update_Data = Update_Data & ",G0C171 = " & Read_NEN_Odr.Item("tb1_G0C171")

                    Update_Data = Update_Data & ",G0C172 = " & Read_NEN_Odr.Item("tb1_G0C172")
                    Update_Data = Update_Data & ",G0C173 = " & Read_NEN_Odr.Item("tb1_G0C173")
                    Update_Data = Update_Data & ",G0C174 = " & Read_NEN_Odr.Item("tb1_G0C174")

                    Update_Data = Update_Data & ",G0C175 = " & Read_NEN_Odr.Item("tb1_G0C175")
                    Update_Data = Update_Data & ",G0C176 = " & Read_NEN_Odr.Item("tb1_G0C176")

                    ' G0C178 to G0C180 do not appear, mirroring the gap in the SELECT.
                    Update_Data = Update_Data & ",G0C177 = " & Read_NEN_Odr.Item("tb1_G0C177")

                    Update_Data = Update_Data & ",G0C181 = " & Read_NEN_Odr.Item("tb1_G0C181")
                    Update_Data = Update_Data & ",G0C182 = " & Read_NEN_Odr.Item("tb1_G0C182")
                    Update_Data = Update_Data & ",G0C183 = " & Read_NEN_Odr.Item("tb1_G0C183")
                    Update_Data = Update_Data & ",G0C184 = " & Read_NEN_Odr.Item("tb1_G0C184")
                    Update_Data = Update_Data & ",G0C185 = " & Read_NEN_Odr.Item("tb1_G0C185")
                    Update_Data = Update_Data & ",G0C186 = " & Read_NEN_Odr.Item("tb1_G0C186")
                    ' The jump from G0C186 to G0C348 repeats the SELECT list's jump. Keeping both
                    ' gaps identical keeps every alias lookup valid.
                    Update_Data = Update_Data & ",G0C348 = " & Read_NEN_Odr.Item("tb1_G0C348")
                    Update_Data = Update_Data & ",G0C349 = " & Read_NEN_Odr.Item("tb1_G0C349")
                    Update_Data = Update_Data & ",G0C350 = " & Read_NEN_Odr.Item("tb1_G0C350")
                    Update_Data = Update_Data & ",G0C351 = " & Read_NEN_Odr.Item("tb1_G0C351")
                    Update_Data = Update_Data & ",G0C352 = " & Read_NEN_Odr.Item("tb1_G0C352")
                    Update_Data = Update_Data & ",G0C353 = " & Read_NEN_Odr.Item("tb1_G0C353")
                    Update_Data = Update_Data & ",G0C354 = " & Read_NEN_Odr.Item("tb1_G0C354")
                    Update_Data = Update_Data & ",G0C355 = " & Read_NEN_Odr.Item("tb1_G0C355")
                    Update_Data = Update_Data & ",G0C356 = " & Read_NEN_Odr.Item("tb1_G0C356")
                    Update_Data = Update_Data & ",G0C357 = " & Read_NEN_Odr.Item("tb1_G0C357")
                    Update_Data = Update_Data & ",G0C358 = " & Read_NEN_Odr.Item("tb1_G0C358")
                    Update_Data = Update_Data & ",G0C359 = " & Read_NEN_Odr.Item("tb1_G0C359")
                    Update_Data = Update_Data & ",G0C360 = " & Read_NEN_Odr.Item("tb1_G0C360")
                    Update_Data = Update_Data & ",G0C361 = " & Read_NEN_Odr.Item("tb1_G0C361")
                    Update_Data = Update_Data & ",G0C362 = " & Read_NEN_Odr.Item("tb1_G0C362")
                    Update_Data = Update_Data & ",G0C363 = " & Read_NEN_Odr.Item("tb1_G0C363")
                    Update_Data = Update_Data & ",G0C364 = " & Read_NEN_Odr.Item("tb1_G0C364")
                    Update_Data = Update_Data & ",G0C365 = " & Read_NEN_Odr.Item("tb1_G0C365")
                    Update_Data = Update_Data & ",G0C366 = " & Read_NEN_Odr.Item("tb1_G0C366")
                    Update_Data = Update_Data & ",G0C367 = " & Read_NEN_Odr.Item("tb1_G0C367")
                    Update_Data = Update_Data & ",G0C368 = " & Read_NEN_Odr.Item("tb1_G0C368")
                    Update_Data = Update_Data & ",G0C369 = " & Read_NEN_Odr.Item("tb1_G0C369")
                    Update_Data = Update_Data & ",G0C370 = " & Read_NEN_Odr.Item("tb1_G0C370")
                    Update_Data = Update_Data & ",G0C371 = " & Read_NEN_Odr.Item("tb1_G0C371")

                    ' The WHERE is appended last. Without it, each UPDATE would overwrite these
                    ' columns in every row of GETUC0 with one month's totals.
                    Update_Data = Update_Data & Get_String
                    ' One UPDATE runs per result row, inside the transaction begun before the
                    ' read. The next Read follows only after it returns.
                    db.ExecuteSql(Update_Data, -1)
                Loop
            End If
            ' Called only after every month's UPDATE has run. Because the whole loop sits between
            ' BeginTransaction and this call, an exception in any month skips it and goes to the
            ' Catch block.
            db.CommitTransaction()
            ' Set here, after the commit call, so True is never returned for a run that failed
            ' before committing.
            DataVL = True
            Return DataVL

        Catch ex As Exception
            ' RollbackTransaction is called only when ConFlg is True. ConFlg is set outside this
            ' method; when it is False, the exception is rethrown without a rollback call.
            If ConFlg = True Then
                db.RollbackTransaction()
            End If
            ' Prefixes the message with the method name so callers can tell which roll-up step
            ' failed. The original exception is kept as InnerException, along with its stack
            ' trace.
            Throw New Exception("合_GC合01 " & ex.Message, ex)
        Finally
            ' Finally runs on the success path and the failure path alike. Read_NEN_Odr is still
            ' Nothing when ExecuteSql2 threw before returning, hence the check.
            If Read_NEN_Odr IsNot Nothing Then
                ' On success, the reader is disposed only after CommitTransaction has been called
                ' and the return value is set, so it stays open across the commit.
                Read_NEN_Odr.Dispose()
            End If
        End Try

    End Function

End Class
