' Builds work tables as two-dimensional string arrays indexed (field, record) and fills them from
' key strings and the 保険者マスタ master. WORK_SET registers each table's layout in FDWFLD and, by
' default, loads the master. CNTWK更 then splits each CONTLWK key into year, TCD and HCD and looks
' up the names, and CNT作 appends the CTL02 rows of CONTLWK onto CONTL in CONTL's own field order.
' FDKEYSET splits each 入力WK key into separate fields. FDCN変換 (on CONTL) and FDWK変換 (on 入力WK, after
' FDKEYSET) replace old insurer codes with new ones from the master. Each Try block rethrows with
' its method name prefixed to the message.
Partial Public Class FPDCLASSck

    '
    '点検補助金
    '########################　WORKFLDセット　##########################
    Public Function WORK_SET(Optional ByVal FLG As String = "0") As Boolean
        ' Always returns True. Each FDWFLD(n, …) group describes table n: slot 0 holds the table
        ' name, slot 1 its comma-separated field names, slot 2 a type letter per field, and slots
        ' 3 and 4 further numbers per field. The position of a name in slot 1 is the first index
        ' that the code uses for that field in the table's array.
        WORK_SET = True
        'ワークフィールド作り
        FDWFLD(0, 0) = "CONTL"
        ' In CONTL, 様式有無01 to 様式有無99 follow HNAME directly, and 算定省令 and SEL come last. CNT作
        ' writes into CONTL in this order, so 様式有無01 is at index 6 and 算定省令 at index 105.
        FDWFLD(0, 1) = "KEY,NENDO,TCD,HCD,TNAME,HNAME,様式有無01,様式有無02,様式有無03,様式有無04,様式有無05,様式有無06,様式有無07,様式有無08,様式有無09,様式有無10,様式有無11,様式有無12,様式有無13,様式有無14" &
                                                         ",様式有無15,様式有無16,様式有無17,様式有無18,様式有無19,様式有無20,様式有無21,様式有無22,様式有無23,様式有無24,様式有無25,様式有無26,様式有無27,様式有無28" &
                                                         ",様式有無29,様式有無30,様式有無31,様式有無32,様式有無33,様式有無34,様式有無35,様式有無36,様式有無37,様式有無38,様式有無39,様式有無40,様式有無41,様式有無42" &
                                                         ",様式有無43,様式有無44,様式有無45,様式有無46,様式有無47,様式有無48,様式有無49,様式有無50,様式有無51,様式有無52,様式有無53,様式有無54,様式有無55,様式有無56" &
                                                         ",様式有無57,様式有無58,様式有無59,様式有無60,様式有無61,様式有無62,様式有無63,様式有無64,様式有無65,様式有無66,様式有無67,様式有無68,様式有無69,様式有無70" &
                                                         ",様式有無71,様式有無72,様式有無73,様式有無74,様式有無75,様式有無76,様式有無77,様式有無78,様式有無79,様式有無80,様式有無81,様式有無82,様式有無83,様式有無84" &
                                                         ",様式有無85,様式有無86,様式有無87,様式有無88,様式有無89,様式有無90,様式有無91,様式有無92,様式有無93,様式有無94,様式有無95,様式有無96,様式有無97,様式有無98" &
                                                         ",様式有無99,算定省令,SEL"
        FDWFLD(0, 2) = "X,D,N,N,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X" &
                        ",X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X" &
                        ",X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X" &
                        ",X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X" &
                        ",X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X" &
                        ",X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,N"
        FDWFLD(0, 3) = "1,1,1,1,1,1,99,99,99,99,99,99,99,99,99,99,99,99,99,99" &
                        ",99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99" &
                        ",99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99" &
                        ",99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99" &
                        ",99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99" &
                        ",99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,1,1"
        ' The slot-4 numbers match the lengths the code works with: 12 for KEY, whose characters 0
        ' to 11 are sliced by CNTWK更 and CNT作, and 8 for NENDO, which holds a value such as
        ' "20240101".
        FDWFLD(0, 4) = "12,8,3,4,10,20,1,1,1,1,1,1,1,1,1,1,1,1,1,1" &
                        ",1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1" &
                        ",1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1" &
                        ",1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1" &
                        ",1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1" &
                        ",1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,20,2"
        'CONTLWK(,)
        FDWFLD(1, 0) = "CONTLWK"
        ' CONTLWK places 算定省令 at index 6, ahead of the form flags, so 様式有無01 sits at index 7.
        ' Because of this one-place shift, CNT作 copies CONTLWK(k + 1) into CONTL(k) from index 6
        ' onward and fetches 算定省令 separately.
        FDWFLD(1, 1) = "KEY,NENDO,TCD,HCD,TNAME,HNAME,算定省令,様式有無01,様式有無02,様式有無03,様式有無04,様式有無05,様式有無06,様式有無07,様式有無08,様式有無09,様式有無10,様式有無11,様式有無12,様式有無13,様式有無14" &
                                                           ",様式有無15,様式有無16,様式有無17,様式有無18,様式有無19,様式有無20,様式有無21,様式有無22,様式有無23,様式有無24,様式有無25,様式有無26,様式有無27,様式有無28" &
                                                           ",様式有無29,様式有無30,様式有無31,様式有無32,様式有無33,様式有無34,様式有無35,様式有無36,様式有無37,様式有無38,様式有無39,様式有無40,様式有無41,様式有無42" &
                                                           ",様式有無43,様式有無44,様式有無45,様式有無46,様式有無47,様式有無48,様式有無49,様式有無50,様式有無51,様式有無52,様式有無53,様式有無54,様式有無55,様式有無56" &
                                                           ",様式有無57,様式有無58,様式有無59,様式有無60,様式有無61,様式有無62,様式有無63,様式有無64,様式有無65,様式有無66,様式有無67,様式有無68,様式有無69,様式有無70" &
                                                           ",様式有無71,様式有無72,様式有無73,様式有無74,様式有無75,様式有無76,様式有無77,様式有無78,様式有無79,様式有無80,様式有無81,様式有無82,様式有無83,様式有無84" &
                                                           ",様式有無85,様式有無86,様式有無87,様式有無88,様式有無89,様式有無90,様式有無91,様式有無92,様式有無93,様式有無94,様式有無95,様式有無96,様式有無97,様式有無98" &
                                                           ",様式有無99"
        FDWFLD(1, 2) = "X,D,N,N,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X" &
                        ",X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X" &
                        ",X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X" &
                        ",X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X" &
                        ",X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X" &
                        ",X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X"
        FDWFLD(1, 3) = "1,1,1,1,1,1,1,99,99,99,99,99,99,99,99,99,99,99,99,99" &
                        ",99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99" &
                        ",99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99" &
                        ",99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99" &
                        ",99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99" &
                        ",99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99"
        FDWFLD(1, 4) = "12,8,3,4,10,20,20,1,1,1,1,1,1,1,1,1,1,1,1,1" &
                        ",1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1" &
                        ",1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1" &
                        ",1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1" &
                        ",1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1" &
                        ",1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        'NETWK(,)
        FDWFLD(2, 0) = "NETWK"
        FDWFLD(2, 1) = "LZH_NAME,FILE_DATE,NENDO,TUKI,TCD,HCD"
        FDWFLD(2, 2) = "X,X,D,D,N,N"
        FDWFLD(2, 3) = "1,1,1,1,1,1"
        FDWFLD(2, 4) = "30,20,8,8,3,4"
        '保険者マスタ(,)
        FDWFLD(3, 0) = "保険者マスタ"
        ' FDCN変換 and FDWK変換 query OLDKBN, OLDHCD, HCD and HNM from this master, and CNTWK更 queries
        ' TNM and HNM by TCD and HCD.
        FDWFLD(3, 1) = "TCD,HCD,HCD8,PARENTCD,DIV,DIVX,TNM,HNM,ZIP,ADD1,ADD2,SEL,SEL2,ZKM,OLDKBN,OLDHCD,NEWHCD,KOUKBN"
        FDWFLD(3, 2) = "N,N,N,N,N,N,X,X,X,X,X,N,N,N,N,N,N,N"
        FDWFLD(3, 3) = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        FDWFLD(3, 4) = "3,4,9,4,2,2,8,20,8,30,30,2,2,2,2,4,4,2"
        '入力WK(,)
        FDWFLD(4, 0) = "入力WK"
        ' キー is index 0 and WK011 to WK030 are indices 1 to 20. 年度, 都道府県番号, 保険者番号, NO and 様式 are
        ' indices 21 to 25, the slots that FDKEYSET fills from the key.
        FDWFLD(4, 1) = "キー,WK011,WK012,WK013,WK014,WK015,WK016,WK017,WK018,WK019,WK020,WK021,WK022,WK023,WK024,WK025,WK026,WK027,WK028,WK029,WK030,年度,都道府県番号,保険者番号,NO,様式"
        FDWFLD(4, 2) = "X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,D,N,N,N,X"
        FDWFLD(4, 3) = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        FDWFLD(4, 4) = "12,44,44,44,44,44,44,44,44,44,44,44,44,44,44,44,44,44,44,44,44,8,3,4,3,3"
        '様式2S(,)
        FDWFLD(8, 0) = "様式2S"
        FDWFLD(8, 1) = "年度,都道府県番号,保険者番号,S011,S012,S013,S017,S018,S019,S020,S021,S031,S032,省令8条"
        FDWFLD(8, 2) = "D,N,N,X,X,D,X,X,X,X,X,N,N,X"
        FDWFLD(8, 3) = "1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        FDWFLD(8, 4) = "8,3,4,16,9,8,36,36,20,20,20,14,14,20"
        '様式2SWK(,)
        FDWFLD(9, 0) = "様式2SWK"
        FDWFLD(9, 1) = "年度,都道府県番号,保険者番号,S011,S012,S013,S014,S015,S017,S018,S019,S020,S021,S031,S032,省令8条"
        FDWFLD(9, 2) = "D,N,N,X,X,N,N,N,X,X,X,X,X,N,N,X"
        FDWFLD(9, 3) = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        FDWFLD(9, 4) = "8,3,4,16,8,3,3,3,36,36,20,20,20,14,14,20"
        '様式7S(,)
        FDWFLD(10, 0) = "様式7S"
        FDWFLD(10, 1) = "年度,都道府県番号,保険者番号,S011,S012,S013,S017,S018,S019,S020,S021,S031,S034,S035,S036,S037,省令8条"
        FDWFLD(10, 2) = "D,N,N,X,X,D,X,X,X,X,X,D,N,N,N,N,X"
        FDWFLD(10, 3) = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        FDWFLD(10, 4) = "8,3,4,16,8,8,36,36,20,20,20,8,14,14,14,14,20"
        '様式7SWK(,)
        FDWFLD(11, 0) = "様式7SWK"
        FDWFLD(11, 1) = "年度,都道府県番号,保険者番号,S011,S012,S013,S014,S015,S017,S018,S019,S020,S021,S031,S032,S033,S034,S035,S036,S037,省令8条"
        FDWFLD(11, 2) = "D,N,N,X,X,N,N,N,X,X,X,X,X,N,N,N,N,N,N,N,X"
        FDWFLD(11, 3) = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        FDWFLD(11, 4) = "8,3,4,16,8,3,3,3,36,36,20,20,20,3,3,3,14,14,14,14,20"
        '繰入金額S(,)
        FDWFLD(12, 0) = "繰入金額S"
        FDWFLD(12, 1) = "年度,都道府県番号,保険者番号,S011,S012,S014,S015,S017,S018,S021,S022,S024,S025,S027,S028,S031,S032,S033,S034,S035,S036,S037,S038,S039,S041,S051,省令8条"
        FDWFLD(12, 2) = "D,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,X"
        FDWFLD(12, 3) = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        FDWFLD(12, 4) = "8,3,4,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,20"
        '繰入金額SWK(,)
        FDWFLD(13, 0) = "繰入金額SWK"
        FDWFLD(13, 1) = "年度,都道府県番号,保険者番号,S011,S012,S014,S015,S017,S018,S021,S022,S024,S025,S027,S028,S031,S032,S033,S034,S035,S036,S037,S038,S039,S041,S051,省令8条"
        FDWFLD(13, 2) = "D,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,X"
        FDWFLD(13, 3) = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        FDWFLD(13, 4) = "8,3,4,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,20"
        '繰入金額表SW(,)
        FDWFLD(14, 0) = "繰入金額表SW"
        FDWFLD(14, 1) = "年度,都道府県番号,保険者番号,S023,S024,S025,S026,S027,S028,S029,S030,S031,S032,S033,S034,S035,S036,S037,S038,S039,S040,S041,S042,S043,S044,S045"
        FDWFLD(14, 2) = "D,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N"
        FDWFLD(14, 3) = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        FDWFLD(14, 4) = "8,3,4,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14,14"
        '読込選択表(,)
        FDWFLD(15, 0) = "読込選択表"
        FDWFLD(15, 1) = "NENDO,TCD,SEL"
        FDWFLD(15, 2) = "D,N,N"
        FDWFLD(15, 3) = "1,1,1"
        FDWFLD(15, 4) = "8,3,2"
        ' With the default FLG "0", the master is read here. Any other value skips the read, and
        ' later lookups against 保険者マスタ then see whatever that table already holds.
        If FLG = "0" Then
            '保険者マスタ(,)
            保険者マスタ_READ()
        End If

    End Function

    ''' <summary>
    ''' Sets the CHKCNT counter back to 0 and returns True.
    ''' </summary>
    Public Function FPD_OUT(ByVal g年度 As String, ByVal KEN As String, ByVal gPATH As String, ByVal TCD As String, ByVal HCD As String, ByVal FKS As String) As Boolean

        Try
            '''初期化
            CHKCNT = 0
            Return True
        Catch ex As Exception
            ' The new exception keeps the original as its inner exception, so a caller sees both
            ' the failing method's name and the underlying cause.
            Throw New Exception("FPD_OUT " + ex.Message, ex)
        Finally
        End Try
    End Function


    '########################　FPD_INコントロール　##########################

    Public Function FPD_IN(ByVal g開始年度 As String, ByVal g終了年度 As String, ByVal gPATH As String, ByVal gTCD As String) As Boolean
        FPD_IN = True
        Try

        Catch ex As Exception
            Throw New Exception("FPD_IN " + ex.Message, ex)
        End Try

    End Function
    '
    '
    Public Function CNTWK更() As Boolean
        CNTWK更 = False
        ' Runs over every record column of CONTLWK and fills fields 1 to 5 from the KEY in field
        ' 0. It does not stop at empty keys: a Nothing or too-short KEY makes Substring throw, and
        ' the Catch then ends the whole pass.
        Try
            '
            For i As Integer = 0 To CONTLWK.GetLength(1) - 1
                'データNG(0,.1.2.3.4.5)
                Dim hcd As String
                Dim tcd As String
                ' KEY layout used here: characters 5–6 are a two-digit year, 7–8 are TCD and 9–11
                ' are HCD. The raw substrings, not converted numbers, go into the lookup filters
                ' below.
                hcd = CONTLWK(0, i).Substring(9, 3)
                tcd = CONTLWK(0, i).Substring(7, 2)
                ' The year is compared as a number, and any year above 90 is placed in the 1900s.
                ' For example, "95" gives "19950101", while "05" and "90" give "20050101" and
                ' "20900101".
                CONTLWK(1, i) = If(Val(CONTLWK(0, i).Substring(5, 2)).ToString("00") > 90, "19" & Val(CONTLWK(0, i).Substring(5, 2)).ToString("00") & "0101", "20" & Val(CONTLWK(0, i).Substring(5, 2)).ToString("00") & "0101")
                CONTLWK(2, i) = CONTLWK(0, i).Substring(7, 2)
                CONTLWK(3, i) = CONTLWK(0, i).Substring(9, 3)
                ' The names are looked up by TCD and HCD together, e.g. a filter of "TCD=13 AND
                ' HCD=045". TNAME and HNAME are taken from the master's TNM and HNM columns with
                ' the same filter.
                CONTLWK(4, i) = ワーク参照2("保険者マスタ", "TNM", "TCD=" & tcd & " AND HCD=" & hcd, Val(hcd))
                CONTLWK(5, i) = ワーク参照2("保険者マスタ", "HNM", "TCD=" & tcd & " AND HCD=" & hcd, Val(hcd))

            Next
            CNTWK更 = True
        Catch ex As Exception
            Throw New Exception("CNTWK更 " + ex.Message, ex)
        End Try
    End Function
    '
    Public Function CNT作() As Boolean
        '使用数取得
        Dim Buff_cnt As Integer = -1
        ' pcnt is the CONTL column that receives the first copied row. Buff_cnt counts copied rows
        ' from -1, so Buff_cnt + pcnt is always the target column.
        Dim pcnt As Integer = 0
        ' For an empty CONTL, one column is created at index 0. For an existing CONTL, one column
        ' is added and pcnt points to it. For example, 3 existing columns become 4 and pcnt
        ' becomes 3, so new rows follow the old ones.
        If CONTL Is Nothing Then
            ReDim CONTL(107, 0)
            pcnt = 0
        Else
            ReDim Preserve CONTL(107, CONTL.GetLength(1))
            pcnt = CONTL.GetLength(1) - 1
        End If
        CNT作 = False
        Try
            '参照者
            '
            For i As Integer = 0 To CONTLWK.GetLength(1) - 1
                ' Copying stops at the first Nothing or empty key, so rows after a gap in CONTLWK
                ' are never appended.
                If CONTLWK(0, i) Is Nothing OrElse CONTLWK(0, i) = "" Then Exit For
                ' Only CTL02 rows are copied. The remaining rows, such as CTL01 rows, serve only
                ' as the source for the 算定省令 lookup below.
                If CONTLWK(0, i).Substring(0, 5) = "CTL02" Then
                    Buff_cnt = Buff_cnt + 1
                    ' The first row uses the column reserved before the loop. Each later row
                    ' widens CONTL by one column before writing, so the array grows one column per
                    ' copied row.
                    If Buff_cnt > 0 Then
                        ReDim Preserve CONTL(107, CONTL.GetLength(1))
                    End If
                    ' Fields 0 to 5 (KEY to HNAME) copy across at the same index. CONTLWK index 6
                    ' (算定省令) is not copied here.
                    CONTL(0, Buff_cnt + pcnt) = CONTLWK(0, i)
                    CONTL(1, Buff_cnt + pcnt) = CONTLWK(1, i)
                    CONTL(2, Buff_cnt + pcnt) = CONTLWK(2, i)
                    CONTL(3, Buff_cnt + pcnt) = CONTLWK(3, i)
                    CONTL(4, Buff_cnt + pcnt) = CONTLWK(4, i)
                    CONTL(5, Buff_cnt + pcnt) = CONTLWK(5, i)
                    ' From this point on, every CONTL index k takes CONTLWK index k + 1 to skip
                    ' over 算定省令. CONTL 6 to 104 therefore receive 様式有無01 to 99.
                    CONTL(6, Buff_cnt + pcnt) = CONTLWK(7, i)
                    CONTL(7, Buff_cnt + pcnt) = CONTLWK(8, i)
                    CONTL(8, Buff_cnt + pcnt) = CONTLWK(9, i)
                    CONTL(9, Buff_cnt + pcnt) = CONTLWK(10, i)
                    CONTL(10, Buff_cnt + pcnt) = CONTLWK(11, i)
                    CONTL(11, Buff_cnt + pcnt) = CONTLWK(12, i)
                    CONTL(12, Buff_cnt + pcnt) = CONTLWK(13, i)
                    CONTL(13, Buff_cnt + pcnt) = CONTLWK(14, i)
                    CONTL(14, Buff_cnt + pcnt) = CONTLWK(15, i)
                    CONTL(15, Buff_cnt + pcnt) = CONTLWK(16, i)
                    CONTL(16, Buff_cnt + pcnt) = CONTLWK(17, i)
                    CONTL(17, Buff_cnt + pcnt) = CONTLWK(18, i)
                    CONTL(18, Buff_cnt + pcnt) = CONTLWK(19, i)
                    CONTL(19, Buff_cnt + pcnt) = CONTLWK(20, i)
                    CONTL(20, Buff_cnt + pcnt) = CONTLWK(21, i)
                    CONTL(21, Buff_cnt + pcnt) = CONTLWK(22, i)
                    CONTL(22, Buff_cnt + pcnt) = CONTLWK(23, i)
                    CONTL(23, Buff_cnt + pcnt) = CONTLWK(24, i)
                    CONTL(24, Buff_cnt + pcnt) = CONTLWK(25, i)
                    CONTL(25, Buff_cnt + pcnt) = CONTLWK(26, i)
                    CONTL(26, Buff_cnt + pcnt) = CONTLWK(27, i)
                    CONTL(27, Buff_cnt + pcnt) = CONTLWK(28, i)
                    CONTL(28, Buff_cnt + pcnt) = CONTLWK(29, i)
                    CONTL(29, Buff_cnt + pcnt) = CONTLWK(30, i)
                    CONTL(30, Buff_cnt + pcnt) = CONTLWK(31, i)
                    CONTL(31, Buff_cnt + pcnt) = CONTLWK(32, i)
                    CONTL(32, Buff_cnt + pcnt) = CONTLWK(33, i)
                    CONTL(33, Buff_cnt + pcnt) = CONTLWK(34, i)
                    CONTL(34, Buff_cnt + pcnt) = CONTLWK(35, i)
                    CONTL(35, Buff_cnt + pcnt) = CONTLWK(36, i)
                    CONTL(36, Buff_cnt + pcnt) = CONTLWK(37, i)
                    CONTL(37, Buff_cnt + pcnt) = CONTLWK(38, i)
                    CONTL(38, Buff_cnt + pcnt) = CONTLWK(39, i)
                    CONTL(39, Buff_cnt + pcnt) = CONTLWK(40, i)
                    CONTL(40, Buff_cnt + pcnt) = CONTLWK(41, i)
                    CONTL(41, Buff_cnt + pcnt) = CONTLWK(42, i)
                    CONTL(42, Buff_cnt + pcnt) = CONTLWK(43, i)
                    CONTL(43, Buff_cnt + pcnt) = CONTLWK(44, i)
                    CONTL(44, Buff_cnt + pcnt) = CONTLWK(45, i)
                    CONTL(45, Buff_cnt + pcnt) = CONTLWK(46, i)
                    CONTL(46, Buff_cnt + pcnt) = CONTLWK(47, i)
                    CONTL(47, Buff_cnt + pcnt) = CONTLWK(48, i)
                    CONTL(48, Buff_cnt + pcnt) = CONTLWK(49, i)
                    CONTL(49, Buff_cnt + pcnt) = CONTLWK(50, i)
                    CONTL(50, Buff_cnt + pcnt) = CONTLWK(51, i)
                    CONTL(51, Buff_cnt + pcnt) = CONTLWK(52, i)
                    CONTL(52, Buff_cnt + pcnt) = CONTLWK(53, i)
                    CONTL(53, Buff_cnt + pcnt) = CONTLWK(54, i)
                    CONTL(54, Buff_cnt + pcnt) = CONTLWK(55, i)
                    CONTL(55, Buff_cnt + pcnt) = CONTLWK(56, i)
                    CONTL(56, Buff_cnt + pcnt) = CONTLWK(57, i)
                    CONTL(57, Buff_cnt + pcnt) = CONTLWK(58, i)
                    CONTL(58, Buff_cnt + pcnt) = CONTLWK(59, i)
                    CONTL(59, Buff_cnt + pcnt) = CONTLWK(60, i)
                    CONTL(60, Buff_cnt + pcnt) = CONTLWK(61, i)
                    CONTL(61, Buff_cnt + pcnt) = CONTLWK(62, i)
                    CONTL(62, Buff_cnt + pcnt) = CONTLWK(63, i)
                    CONTL(63, Buff_cnt + pcnt) = CONTLWK(64, i)
                    CONTL(64, Buff_cnt + pcnt) = CONTLWK(65, i)
                    CONTL(65, Buff_cnt + pcnt) = CONTLWK(66, i)
                    CONTL(66, Buff_cnt + pcnt) = CONTLWK(67, i)
                    CONTL(67, Buff_cnt + pcnt) = CONTLWK(68, i)
                    CONTL(68, Buff_cnt + pcnt) = CONTLWK(69, i)
                    CONTL(69, Buff_cnt + pcnt) = CONTLWK(70, i)
                    CONTL(70, Buff_cnt + pcnt) = CONTLWK(71, i)
                    CONTL(71, Buff_cnt + pcnt) = CONTLWK(72, i)
                    CONTL(72, Buff_cnt + pcnt) = CONTLWK(73, i)
                    CONTL(73, Buff_cnt + pcnt) = CONTLWK(74, i)
                    CONTL(74, Buff_cnt + pcnt) = CONTLWK(75, i)
                    CONTL(75, Buff_cnt + pcnt) = CONTLWK(76, i)
                    CONTL(76, Buff_cnt + pcnt) = CONTLWK(77, i)
                    CONTL(77, Buff_cnt + pcnt) = CONTLWK(78, i)
                    CONTL(78, Buff_cnt + pcnt) = CONTLWK(79, i)
                    CONTL(79, Buff_cnt + pcnt) = CONTLWK(80, i)
                    CONTL(80, Buff_cnt + pcnt) = CONTLWK(81, i)
                    CONTL(81, Buff_cnt + pcnt) = CONTLWK(82, i)
                    CONTL(82, Buff_cnt + pcnt) = CONTLWK(83, i)
                    CONTL(83, Buff_cnt + pcnt) = CONTLWK(84, i)
                    CONTL(84, Buff_cnt + pcnt) = CONTLWK(85, i)
                    CONTL(85, Buff_cnt + pcnt) = CONTLWK(86, i)
                    CONTL(86, Buff_cnt + pcnt) = CONTLWK(87, i)
                    CONTL(87, Buff_cnt + pcnt) = CONTLWK(88, i)
                    CONTL(88, Buff_cnt + pcnt) = CONTLWK(89, i)
                    CONTL(89, Buff_cnt + pcnt) = CONTLWK(90, i)
                    CONTL(90, Buff_cnt + pcnt) = CONTLWK(91, i)
                    CONTL(91, Buff_cnt + pcnt) = CONTLWK(92, i)
                    CONTL(92, Buff_cnt + pcnt) = CONTLWK(93, i)
                    CONTL(93, Buff_cnt + pcnt) = CONTLWK(94, i)
                    CONTL(94, Buff_cnt + pcnt) = CONTLWK(95, i)
                    CONTL(95, Buff_cnt + pcnt) = CONTLWK(96, i)
                    CONTL(96, Buff_cnt + pcnt) = CONTLWK(97, i)
                    CONTL(97, Buff_cnt + pcnt) = CONTLWK(98, i)
                    CONTL(98, Buff_cnt + pcnt) = CONTLWK(99, i)
                    CONTL(99, Buff_cnt + pcnt) = CONTLWK(100, i)
                    CONTL(100, Buff_cnt + pcnt) = CONTLWK(101, i)
                    CONTL(101, Buff_cnt + pcnt) = CONTLWK(102, i)
                    CONTL(102, Buff_cnt + pcnt) = CONTLWK(103, i)
                    CONTL(103, Buff_cnt + pcnt) = CONTLWK(104, i)
                    CONTL(104, Buff_cnt + pcnt) = CONTLWK(105, i)
                    For p1 As Integer = 0 To CONTLWK.GetLength(1) - 1
                        For p2 As Integer = 0 To 106
                        Next
                    Next
                    ' 算定省令 comes from the CTL01 row that shares this row's key characters 5–11.
                    ' For example, key "CTL02ABCDEFG" reads 算定省令 from the CONTLWK row whose KEY is
                    ' "CTL01ABCDEFG". SEL (index 106) is not set.
                    CONTL(105, Buff_cnt + pcnt) = ワーク参照2("CONTLWK", "算定省令", "KEY=CTL01" & CONTLWK(0, i).Substring(5, 7), 0)
                End If
            Next
            CNT作 = True
        Catch ex As Exception
            Throw New Exception("CNT作 " + ex.Message, ex)
        End Try

    End Function

    Public Function FDCN変換() As Boolean
        'NOの振り直し
        FDCN変換 = False
        Try
            ' For each CONTL record, an OLDKBN of 1 for the record's HCD marks it as an old code.
            ' The record's HCD and HNAME are then replaced with the master's HCD and HNM for that
            ' OLDHCD. Records with any other OLDKBN value are left unchanged.
            For R As Integer = 0 To CONTL.GetLength(1) - 1
                ' The master is matched on OLDHCD alone, so TCD plays no part in the conversion.
                Dim wkhcd As Integer = Refer2("保険者マスタ", "OLDKBN", "OLDHCD=" & CONTL(3, R))
                ' HNAME must be replaced before HCD, because both lookups filter on the old code
                ' still held in CONTL(3, R). If HCD were overwritten first, the name lookup would
                ' search OLDHCD for the new code.
                CONTL(5, R) = If(wkhcd = 1, ワーク参照2("保険者マスタ", "HNM", "OLDHCD=" & CONTL(3, R), Val(CONTL(3, R))), CONTL(5, R))
                CONTL(3, R) = If(wkhcd = 1, ワーク参照2("保険者マスタ", "HCD", "OLDHCD=" & CONTL(3, R), Val(CONTL(3, R))), CONTL(3, R))
            Next
            FDCN変換 = True
        Catch ex As Exception
            Throw New Exception("FDCN変換 " + ex.Message, ex)
        End Try

    End Function

    Public Function FDKEYSET() As Boolean
        FDKEYSET = False
        Try
            ' Splits each 入力WK key into fields 21 to 25. Every key must be at least 12 characters
            ' long, or Substring throws and the Catch ends the pass.
            For i1 As Integer = 0 To 入力WK.GetLength(1) - 1
                Dim WKSTR As String
                ' Example: key "S02072413045" gives 年度 "20240101" (always in the 2000s, unlike
                ' CNTWK更), 都道府県番号 "13", 保険者番号 "045", NO "07" and 様式 "S02". Val turns non-digit
                ' text into 0, so such a part becomes "00" or "000".
                WKSTR = 入力WK(0, i1)
                入力WK(0, i1) = 入力WK(0, i1)
                入力WK(21, i1) = "20" & WKSTR.Substring(5, 2) & "0101"
                入力WK(22, i1) = Val(WKSTR.Substring(7, 2)).ToString("00")
                入力WK(23, i1) = Val(WKSTR.Substring(9, 3)).ToString("000")
                入力WK(24, i1) = Val(WKSTR.Substring(3, 2)).ToString("00")
                入力WK(25, i1) = WKSTR.Substring(0, 3)
            Next
            FDKEYSET = True
        Catch ex As Exception
            Throw New Exception("FDKEYSET " + ex.Message, ex)
        End Try
    End Function

    Public Function FDWK変換() As Boolean
        'HCD
        FDWK変換 = False
        Try
            ' Must run after FDKEYSET, because it reads 保険者番号 from field 23, which FDKEYSET fills
            ' with a zero-padded value such as "045". That padded text goes straight into the
            ' "OLDHCD=" filter.
            For P As Integer = 0 To 入力WK.GetLength(1) - 1
                Dim wkhcd As Integer
                ' Only an OLDKBN of 1 triggers the replacement. The new code is the master's HCD
                ' for the same OLDHCD, and every other record keeps its 保険者番号.
                wkhcd = Refer2("保険者マスタ", "OLDKBN", "OLDHCD=" & 入力WK(23, P))
                入力WK(23, P) = If(wkhcd = 1, ワーク参照2("保険者マスタ", "HCD", "OLDHCD=" & 入力WK(23, P), Val(入力WK(23, P))), 入力WK(23, P))
            Next
            FDWK変換 = True
        Catch ex As Exception
            Throw New Exception("FDWK変換 " + ex.Message, ex)
        End Try
    End Function
End Class
