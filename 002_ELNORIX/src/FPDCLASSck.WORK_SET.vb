' Defines table layouts in FDWFLD and reshapes two-dimensional string arrays whose first index is
' a field and second index a record, with the record key in row 0. CNTWK更 decodes each CONTLWK key
' into NENDO, TCD and HCD and fetches TNAME and HNAME from 保険者マスタ. CNT作 then appends the CTL02
' records to CONTL, and FDCN変換 replaces old HCD values with new ones. For 入力WK, FDKEYSET splits
' the key into rows 21 to 25, and FDWK変換 then maps the 保険者番号 row. Each step reads rows the
' previous step wrote, so the calls must run in that order.
Imports System.Data.SqlClient
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Registers one layout per FDWFLD row. Column 0 is the table name and column 1 the
    ''' comma-separated field names. Column 2 holds one type letter per field (X, D or N), and
    ''' columns 3 and 4 hold one number per field, all in the same order as the names. Rows 5 to 7
    ''' are not set here. Always returns True; only FLG "0", the default, also runs 保険者マスタ_READ.
    ''' </summary>
    Public Function WORK_SET(Optional ByVal FLG As String = "0") As Boolean
        WORK_SET = True
        ' This field order is what CNT作 writes into CONTL: KEY to HNAME at 0 to 5, 様式有無01 to
        ' 様式有無99 at 6 to 104, 算定省令 at 105 and SEL at 106. CNT作 sizes the first dimension of CONTL
        ' to match, with upper bound 107.
        FDWFLD(0, 0) = "CONTL"
        FDWFLD(0, 1) = "KEY,NENDO,TCD,HCD,TNAME,HNAME,様式有無01,様式有無02,様式有無03,様式有無04,様式有無05,様式有無06,様式有無07,様式有無08,様式有無09,様式有無10,様式有無11,様式有無12,様式有無13,様式有無14,様式有無15,様式有無16,様式有無17,様式有無18,様式有無19,様式有無20,様式有無21,様式有無22,様式有無23,様式有無24,様式有無25,様式有無26,様式有無27,様式有無28,様式有無29,様式有無30,様式有無31,様式有無32,様式有無33,様式有無34,様式有無35,様式有無36,様式有無37,様式有無38,様式有無39,様式有無40,様式有無41,様式有無42,様式有無43,様式有無44,様式有無45,様式有無46,様式有無47,様式有無48,様式有無49,様式有無50,様式有無51,様式有無52,様式有無53,様式有無54,様式有無55,様式有無56,様式有無57,様式有無58,様式有無59,様式有無60,様式有無61,様式有無62,様式有無63,様式有無64,様式有無65,様式有無66,様式有無67,様式有無68,様式有無69,様式有無70,様式有無71,様式有無72,様式有無73,様式有無74,様式有無75,様式有無76,様式有無77,様式有無78,様式有無79,様式有無80,様式有無81,様式有無82,様式有無83,様式有無84,様式有無85,様式有無86,様式有無87,様式有無88,様式有無89,様式有無90,様式有無91,様式有無92,様式有無93,様式有無94,様式有無95,様式有無96,様式有無97,様式有無98,様式有無99,算定省令,SEL"
        FDWFLD(0, 2) = "X,D,N,N,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,N"
        FDWFLD(0, 3) = "1,1,1,1,1,1,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,1,1"
        FDWFLD(0, 4) = "12,8,3,4,10,20,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,20,2"

        ' CONTLWK puts 算定省令 at position 6, ahead of the flags, so its 様式有無 fields sit one position
        ' higher than in CONTL (7 to 105). CNT作 shifts them down by one when it copies them.
        FDWFLD(1, 0) = "CONTLWK"
        FDWFLD(1, 1) = "KEY,NENDO,TCD,HCD,TNAME,HNAME,算定省令,様式有無01,様式有無02,様式有無03,様式有無04,様式有無05,様式有無06,様式有無07,様式有無08,様式有無09,様式有無10,様式有無11,様式有無12,様式有無13,様式有無14,様式有無15,様式有無16,様式有無17,様式有無18,様式有無19,様式有無20,様式有無21,様式有無22,様式有無23,様式有無24,様式有無25,様式有無26,様式有無27,様式有無28,様式有無29,様式有無30,様式有無31,様式有無32,様式有無33,様式有無34,様式有無35,様式有無36,様式有無37,様式有無38,様式有無39,様式有無40,様式有無41,様式有無42,様式有無43,様式有無44,様式有無45,様式有無46,様式有無47,様式有無48,様式有無49,様式有無50,様式有無51,様式有無52,様式有無53,様式有無54,様式有無55,様式有無56,様式有無57,様式有無58,様式有無59,様式有無60,様式有無61,様式有無62,様式有無63,様式有無64,様式有無65,様式有無66,様式有無67,様式有無68,様式有無69,様式有無70,様式有無71,様式有無72,様式有無73,様式有無74,様式有無75,様式有無76,様式有無77,様式有無78,様式有無79,様式有無80,様式有無81,様式有無82,様式有無83,様式有無84,様式有無85,様式有無86,様式有無87,様式有無88,様式有無89,様式有無90,様式有無91,様式有無92,様式有無93,様式有無94,様式有無95,様式有無96,様式有無97,様式有無98,様式有無99"
        FDWFLD(1, 2) = "X,D,N,N,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X"
        FDWFLD(1, 3) = "1,1,1,1,1,1,1,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99,99"
        FDWFLD(1, 4) = "12,8,3,4,10,20,20,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"

        FDWFLD(2, 0) = "NETWK"
        FDWFLD(2, 1) = "LZH_NAME,FILE_DATE,NENDO,TUKI,TCD,HCD"
        FDWFLD(2, 2) = "X,X,D,D,N,N"
        FDWFLD(2, 3) = "1,1,1,1,1,1"
        FDWFLD(2, 4) = "30,20,8,8,3,4"

        FDWFLD(3, 0) = "保険者マスタ"
        FDWFLD(3, 1) = "TCD,HCD,HCD8,PARENTCD,DIV,DIVX,TNM,HNM,ZIP,ADD1,ADD2,SEL,SEL2,ZKM,OLDKBN,OLDHCD,NEWHCD,KOUKBN"
        FDWFLD(3, 2) = "N,N,N,N,N,N,X,X,X,X,X,N,N,N,N,N,N,N"
        FDWFLD(3, 3) = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        FDWFLD(3, 4) = "3,4,9,4,2,2,8,20,8,30,30,2,2,2,2,4,4,2"

        ' Positions 21 to 25 (年度, 都道府県番号, 保険者番号, NO, 様式) are the ones FDKEYSET fills from the key
        ' at position 0.
        FDWFLD(4, 0) = "入力WK"
        FDWFLD(4, 1) = "キー,WK011,WK012,WK013,WK014,WK015,WK016,WK017,WK018,WK019,WK020,WK021,WK022,WK023,WK024,WK025,WK026,WK027,WK028,WK029,WK030,年度,都道府県番号,保険者番号,NO,様式"
        FDWFLD(4, 2) = "X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,D,N,N,N,X"
        FDWFLD(4, 3) = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        FDWFLD(4, 4) = "12,44,44,44,44,44,44,44,44,44,44,44,44,44,44,44,44,44,44,44,44,8,3,4,3,3"

        FDWFLD(8, 0) = "様式2M"
        FDWFLD(8, 1) = "年度,都道府県番号,保険者番号,M011,M012,M013,M017,M018,M019,M020,M021,H031,H032,省令8条"
        FDWFLD(8, 2) = "D,N,N,X,X,D,X,X,X,X,X,N,N,X"
        FDWFLD(8, 3) = "1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        FDWFLD(8, 4) = "8,3,4,16,9,8,36,36,20,20,20,14,14,20"

        FDWFLD(9, 0) = "様式2MWK"
        FDWFLD(9, 1) = "年度,都道府県番号,保険者番号,M011,M012,M013,M014,M015,M017,M018,M019,M020,M021,M031,M032,省令8条"
        FDWFLD(9, 2) = "D,N,N,X,X,N,N,N,X,X,X,X,X,N,N,X"
        FDWFLD(9, 3) = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        FDWFLD(9, 4) = "8,3,4,16,8,3,3,3,36,36,20,20,20,14,14,20"

        FDWFLD(10, 0) = "様式7M"
        FDWFLD(10, 1) = "年度,都道府県番号,保険者番号,M011,M012,M013,H016,H017,H018,H019,H020,H021,H031,H034,H035,H036,H037,省令8条"
        FDWFLD(10, 2) = "D,N,N,X,X,D,X,X,X,X,X,D,N,N,N,N,X"
        FDWFLD(10, 3) = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        FDWFLD(10, 4) = "8,3,4,16,8,8,36,36,20,20,20,8,14,14,14,14,20"

        FDWFLD(11, 0) = "様式7MWK"
        FDWFLD(11, 1) = "年度,都道府県番号,保険者番号,M011,M012,M013,M014,M015,M017,M018,M019,M020,M021,M031,M032,M033,M034,M035,M036,M037,省令8条"
        FDWFLD(11, 2) = "D,N,N,X,X,N,N,N,X,X,X,X,X,N,N,N,N,N,N,N,X"
        FDWFLD(11, 3) = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        FDWFLD(11, 4) = "8,3,4,16,8,3,3,3,36,36,20,20,20,3,3,3,14,14,14,14,20"

        FDWFLD(12, 0) = "繰入金額"
        FDWFLD(12, 1) = "年度,都道府県番号,保険者番号,M011,M012,M013,M014,M015,M021,M022,M023,M024,M031,M032,M033,M034,M035,省令8条"
        FDWFLD(12, 2) = "D,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,X"
        FDWFLD(12, 3) = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        FDWFLD(12, 4) = "8,3,4,14,14,14,14,14,14,14,14,14,14,14,14,14,14,20"

        FDWFLD(13, 0) = "繰入金額WK"
        FDWFLD(13, 1) = "年度,都道府県番号,保険者番号,M011,M012,M013,M014,M015,M021,M022,M023,M024,M031,M032,M033,M034,M035,省令8条"
        FDWFLD(13, 2) = "D,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,X"
        FDWFLD(13, 3) = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        FDWFLD(13, 4) = "8,3,4,14,14,14,14,14,14,14,14,14,14,14,14,14,14,20"

        FDWFLD(14, 0) = "繰入金額表WK"
        FDWFLD(14, 1) = "年度,都道府県番号,保険者番号,M023,M024,M025,M026,M027,M028,M029,M030,M031,M032,M033,M034,M035,M036"
        FDWFLD(14, 2) = "D,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N"
        FDWFLD(14, 3) = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        FDWFLD(14, 4) = "8,3,4,14,14,14,14,14,14,14,14,14,14,14,14,14,14"

        FDWFLD(15, 0) = "読込選択表"
        FDWFLD(15, 1) = "NENDO,TCD,SEL"
        FDWFLD(15, 2) = "D,N,N"
        FDWFLD(15, 3) = "1,1,1"
        FDWFLD(15, 4) = "8,3,2"
        ' Any FLG other than exactly "0" loads only the layouts and skips reading 保険者マスタ.
        If FLG = "0" Then
            保険者マスタ_READ()
        End If
    End Function

    ''' <summary>
    ''' Only resets the class-level counter CHKCNT to 0 and returns True. As in every method here,
    ''' an exception is rethrown with the method name prefixed to its message, and the original is
    ''' kept as the inner exception.
    ''' </summary>
    Public Function FPD_OUT(ByVal g年度 As String, ByVal KEN As String, ByVal gPATH As String, ByVal TCD As String, ByVal HCD As String, ByVal FKS As String) As Boolean
        Try
            CHKCNT = 0
            Return True
        Catch ex As Exception
            Throw New Exception("FPD_OUT " & ex.Message, ex)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' RET starts True and nothing changes it, so the call returns True unless an exception is
    ''' rethrown.
    ''' </summary>
    Public Function FPD_IN(ByVal g開始年度 As String, ByVal g終了年度 As String, ByVal gPATH As String, ByVal gTCD As String) As Boolean
        Dim RET As Boolean = True
        Try

        Catch ex As Exception
            Throw New Exception("FPD_IN " & ex.Message, ex)
        Finally
        End Try
        Return RET
    End Function
    ''' <summary>
    ''' Fills rows 1 to 5 of every CONTLWK record from its key. Characters 5-6 give the year, 7-8
    ''' give TCD and 9-11 give HCD. The names come from 保険者マスタ, looked up by TCD and HCD. CNT作
    ''' copies these rows, so this method must run first.
    ''' </summary>
    Public Function CNTWK更() As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim MSG1 As String
        ' The result is set to True only after the loop, but the Catch always throws, so callers
        ' get either True or an exception, never False.
        CNTWK更 = False
        Try
            ' The loop covers every column with no blank-key check, so each key must have at least
            ' 12 characters. A shorter or Nothing key makes the call end in a wrapped exception.
            For j = 0 To CONTLWK.GetLength(1) - 1
                MSG1 = CONTLWK(0, j).Substring(7, 2)
                ' The two-digit year is compared as a number: for a key "CTL022513123", "25" is
                ' not above 90 and gives "20250101", while "95" gives "19950101".
                CONTLWK(1, j) = If(Val(CONTLWK(0, j).Substring(5, 2)).ToString("00") > 90, "19" & Val(CONTLWK(0, j).Substring(5, 2)).ToString("00") & "0101", "20" & Val(CONTLWK(0, j).Substring(5, 2)).ToString("00") & "0101")
                CONTLWK(2, j) = CONTLWK(0, j).Substring(7, 2)
                CONTLWK(3, j) = CONTLWK(0, j).Substring(9, 3)
                ' TNAME and HNAME use the same filter, built from the unpadded key text, for
                ' example "TCD=13 AND HCD=123". The numeric HCD is passed as the fourth argument
                ' of ワーク参照2.
                CONTLWK(4, j) = ワーク参照2("保険者マスタ", "TNM", "TCD=" & MSG1 & " AND HCD=" & CONTLWK(0, j).Substring(9, 3), Val(CONTLWK(0, j).Substring(9, 3)))
                CONTLWK(5, j) = ワーク参照2("保険者マスタ", "HNM", "TCD=" & MSG1 & " AND HCD=" & CONTLWK(0, j).Substring(9, 3), Val(CONTLWK(0, j).Substring(9, 3)))
            Next
            CNTWK更 = True
        Catch ex As Exception
            Throw New Exception("CNTWK更 " & ex.Message, ex)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Appends one CONTL column per CONTLWK record whose key starts with "CTL02", keeping any
    ''' columns already in CONTL. Reading stops at the first blank key.
    ''' </summary>
    Public Function CNT作() As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim RCNT As Integer = -1
        Dim POINT As Integer = 0
        ' POINT is the first column to write. On first use CONTL gets one column and POINT is 0.
        ' Otherwise one column is added up front and POINT is the old column count: with 3
        ' columns, CONTL grows to 4 and POINT is 3. If no CTL02 record follows, that added column
        ' stays empty.
        If CONTL Is Nothing Then
            ReDim CONTL(107, 0)
            POINT = 0
        Else
            ReDim Preserve CONTL(107, CONTL.GetLength(1))
            POINT = CONTL.GetLength(1) - 1
        End If
        CNT作 = False
        Try
            For j = 0 To CONTLWK.GetLength(1) - 1
                ' A Nothing or empty key ends the scan, so records after the first blank column
                ' are ignored.
                If CONTLWK(0, j) Is Nothing Then
                    Exit For
                ElseIf CONTLWK(0, j) = "" Then
                    Exit For
                End If
                ' RCNT counts the CTL02 records copied so far, starting from -1. The first match
                ' uses the column already added (RCNT 0), and each later match adds one more
                ' column first.
                If CONTLWK(0, j).Substring(0, 5) = "CTL02" Then
                    RCNT = RCNT + 1
                    If RCNT > 0 Then
                        ReDim Preserve CONTL(107, CONTL.GetLength(1))
                    End If
                    CONTL(0, RCNT + POINT) = CONTLWK(0, j)
                    CONTL(1, RCNT + POINT) = CONTLWK(1, j)
                    CONTL(2, RCNT + POINT) = CONTLWK(2, j)
                    CONTL(3, RCNT + POINT) = CONTLWK(3, j)
                    CONTL(4, RCNT + POINT) = CONTLWK(4, j)
                    CONTL(5, RCNT + POINT) = CONTLWK(5, j)
                    ' From here CONTL index k takes CONTLWK index k+1, which skips 算定省令 at CONTLWK
                    ' position 6 and places the 99 様式有無 flags at 6 to 104.
                    CONTL(6, RCNT + POINT) = CONTLWK(7, j)
                    CONTL(7, RCNT + POINT) = CONTLWK(8, j)
                    CONTL(8, RCNT + POINT) = CONTLWK(9, j)
                    CONTL(9, RCNT + POINT) = CONTLWK(10, j)
                    CONTL(10, RCNT + POINT) = CONTLWK(11, j)
                    CONTL(11, RCNT + POINT) = CONTLWK(12, j)
                    CONTL(12, RCNT + POINT) = CONTLWK(13, j)
                    CONTL(13, RCNT + POINT) = CONTLWK(14, j)
                    CONTL(14, RCNT + POINT) = CONTLWK(15, j)
                    CONTL(15, RCNT + POINT) = CONTLWK(16, j)
                    CONTL(16, RCNT + POINT) = CONTLWK(17, j)
                    CONTL(17, RCNT + POINT) = CONTLWK(18, j)
                    CONTL(18, RCNT + POINT) = CONTLWK(19, j)
                    CONTL(19, RCNT + POINT) = CONTLWK(20, j)
                    CONTL(20, RCNT + POINT) = CONTLWK(21, j)
                    CONTL(21, RCNT + POINT) = CONTLWK(22, j)
                    CONTL(22, RCNT + POINT) = CONTLWK(23, j)
                    CONTL(23, RCNT + POINT) = CONTLWK(24, j)
                    CONTL(24, RCNT + POINT) = CONTLWK(25, j)
                    CONTL(25, RCNT + POINT) = CONTLWK(26, j)
                    CONTL(26, RCNT + POINT) = CONTLWK(27, j)
                    CONTL(27, RCNT + POINT) = CONTLWK(28, j)
                    CONTL(28, RCNT + POINT) = CONTLWK(29, j)
                    CONTL(29, RCNT + POINT) = CONTLWK(30, j)
                    CONTL(30, RCNT + POINT) = CONTLWK(31, j)
                    CONTL(31, RCNT + POINT) = CONTLWK(32, j)
                    CONTL(32, RCNT + POINT) = CONTLWK(33, j)
                    CONTL(33, RCNT + POINT) = CONTLWK(34, j)
                    CONTL(34, RCNT + POINT) = CONTLWK(35, j)
                    CONTL(35, RCNT + POINT) = CONTLWK(36, j)
                    CONTL(36, RCNT + POINT) = CONTLWK(37, j)
                    CONTL(37, RCNT + POINT) = CONTLWK(38, j)
                    CONTL(38, RCNT + POINT) = CONTLWK(39, j)
                    CONTL(39, RCNT + POINT) = CONTLWK(40, j)
                    CONTL(40, RCNT + POINT) = CONTLWK(41, j)
                    CONTL(41, RCNT + POINT) = CONTLWK(42, j)
                    CONTL(42, RCNT + POINT) = CONTLWK(43, j)
                    CONTL(43, RCNT + POINT) = CONTLWK(44, j)
                    CONTL(44, RCNT + POINT) = CONTLWK(45, j)
                    CONTL(45, RCNT + POINT) = CONTLWK(46, j)
                    CONTL(46, RCNT + POINT) = CONTLWK(47, j)
                    CONTL(47, RCNT + POINT) = CONTLWK(48, j)
                    CONTL(48, RCNT + POINT) = CONTLWK(49, j)
                    CONTL(49, RCNT + POINT) = CONTLWK(50, j)
                    CONTL(50, RCNT + POINT) = CONTLWK(51, j)
                    CONTL(51, RCNT + POINT) = CONTLWK(52, j)
                    CONTL(52, RCNT + POINT) = CONTLWK(53, j)
                    CONTL(53, RCNT + POINT) = CONTLWK(54, j)
                    CONTL(54, RCNT + POINT) = CONTLWK(55, j)
                    CONTL(55, RCNT + POINT) = CONTLWK(56, j)
                    CONTL(56, RCNT + POINT) = CONTLWK(57, j)
                    CONTL(57, RCNT + POINT) = CONTLWK(58, j)
                    CONTL(58, RCNT + POINT) = CONTLWK(59, j)
                    CONTL(59, RCNT + POINT) = CONTLWK(60, j)
                    CONTL(60, RCNT + POINT) = CONTLWK(61, j)
                    CONTL(61, RCNT + POINT) = CONTLWK(62, j)
                    CONTL(62, RCNT + POINT) = CONTLWK(63, j)
                    CONTL(63, RCNT + POINT) = CONTLWK(64, j)
                    CONTL(64, RCNT + POINT) = CONTLWK(65, j)
                    CONTL(65, RCNT + POINT) = CONTLWK(66, j)
                    CONTL(66, RCNT + POINT) = CONTLWK(67, j)
                    CONTL(67, RCNT + POINT) = CONTLWK(68, j)
                    CONTL(68, RCNT + POINT) = CONTLWK(69, j)
                    CONTL(69, RCNT + POINT) = CONTLWK(70, j)
                    CONTL(70, RCNT + POINT) = CONTLWK(71, j)
                    CONTL(71, RCNT + POINT) = CONTLWK(72, j)
                    CONTL(72, RCNT + POINT) = CONTLWK(73, j)
                    CONTL(73, RCNT + POINT) = CONTLWK(74, j)
                    CONTL(74, RCNT + POINT) = CONTLWK(75, j)
                    CONTL(75, RCNT + POINT) = CONTLWK(76, j)
                    CONTL(76, RCNT + POINT) = CONTLWK(77, j)
                    CONTL(77, RCNT + POINT) = CONTLWK(78, j)
                    CONTL(78, RCNT + POINT) = CONTLWK(79, j)
                    CONTL(79, RCNT + POINT) = CONTLWK(80, j)
                    CONTL(80, RCNT + POINT) = CONTLWK(81, j)
                    CONTL(81, RCNT + POINT) = CONTLWK(82, j)
                    CONTL(82, RCNT + POINT) = CONTLWK(83, j)
                    CONTL(83, RCNT + POINT) = CONTLWK(84, j)
                    CONTL(84, RCNT + POINT) = CONTLWK(85, j)
                    CONTL(85, RCNT + POINT) = CONTLWK(86, j)
                    CONTL(86, RCNT + POINT) = CONTLWK(87, j)
                    CONTL(87, RCNT + POINT) = CONTLWK(88, j)
                    CONTL(88, RCNT + POINT) = CONTLWK(89, j)
                    CONTL(89, RCNT + POINT) = CONTLWK(90, j)
                    CONTL(90, RCNT + POINT) = CONTLWK(91, j)
                    CONTL(91, RCNT + POINT) = CONTLWK(92, j)
                    CONTL(92, RCNT + POINT) = CONTLWK(93, j)
                    CONTL(93, RCNT + POINT) = CONTLWK(94, j)
                    CONTL(94, RCNT + POINT) = CONTLWK(95, j)
                    CONTL(95, RCNT + POINT) = CONTLWK(96, j)
                    CONTL(96, RCNT + POINT) = CONTLWK(97, j)
                    CONTL(97, RCNT + POINT) = CONTLWK(98, j)
                    CONTL(98, RCNT + POINT) = CONTLWK(99, j)
                    CONTL(99, RCNT + POINT) = CONTLWK(100, j)
                    CONTL(100, RCNT + POINT) = CONTLWK(101, j)
                    CONTL(101, RCNT + POINT) = CONTLWK(102, j)
                    CONTL(102, RCNT + POINT) = CONTLWK(103, j)
                    CONTL(103, RCNT + POINT) = CONTLWK(104, j)
                    CONTL(104, RCNT + POINT) = CONTLWK(105, j)
                    For i = 0 To CONTLWK.GetLength(1) - 1
                        For c = 0 To 106
                        Next
                    Next
                    ' 算定省令 is read from the CTL01 record in CONTLWK whose key matches this
                    ' record's characters 5-11 (year, TCD and HCD). For "CTL022513123", the filter
                    ' is "KEY=CTL012513123".
                    CONTL(105, RCNT + POINT) = ワーク参照2("CONTLWK", "算定省令", "KEY=CTL01" & CONTLWK(0, j).Substring(5, 7), 0)
                End If
            Next
            CNT作 = True
        Catch ex As Exception
            Throw New Exception("CNT作 " & ex.Message, ex)
        Finally
        End Try
    End Function

    '変換
    Function FDCN変換() As Boolean
        ' For each CONTL record that 保険者マスタ marks with OLDKBN 1 under its current HCD as OLDHCD,
        ' replaces HNAME and HCD with the master's HNM and HCD. Other records are left as they
        ' are.
        Dim I As Integer
        FDCN変換 = False
        Try
            For I = 0 To CONTL.GetLength(1) - 1
                ' The lookup filters only on OLDHCD, without TCD, and its result is converted to
                ' Integer.
                Dim KBN_FLG As Integer = Refer2("保険者マスタ", "OLDKBN", "OLDHCD=" & CONTL(3, I))
                ' HNAME is replaced before HCD because both lookups search OLDHCD by the current
                ' CONTL(3, I). Swapping the two lines would make the name lookup search with the
                ' new code.
                CONTL(5, I) = If(KBN_FLG = 1, ワーク参照2("保険者マスタ", "HNM", "OLDHCD=" & CONTL(3, I), Val(CONTL(3, I))), CONTL(5, I))
                CONTL(3, I) = If(KBN_FLG = 1, ワーク参照2("保険者マスタ", "HCD", "OLDHCD=" & CONTL(3, I), Val(CONTL(3, I))), CONTL(3, I))
            Next
            FDCN変換 = True
        Catch ex As Exception
            Throw New Exception("FDCN変換 " & ex.Message, ex)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Splits each 入力WK key (row 0) into 年度, 都道府県番号, 保険者番号, NO and 様式 (rows 21 to 25). FDWK変換 reads
    ''' row 23 afterwards, so this must run first. Unlike CNTWK更, the year always gets the "20"
    ''' prefix.
    ''' </summary>
    Function FDKEYSET() As Boolean
        Dim RR As String
        Dim I As Integer
        FDKEYSET = False
        Try
            For I = 0 To 入力WK.GetLength(1) - 1
                ' Example key "XYZ042513007" gives 年度 "20250101", 都道府県番号 "13", 保険者番号 "007", NO
                ' "04" and 様式 "XYZ". A non-numeric part passes through Val as 0, so it becomes
                ' "00" or "000". A key shorter than 12 characters throws.
                RR = 入力WK(0, I)
                入力WK(0, I) = 入力WK(0, I)
                入力WK(21, I) = "20" & RR.Substring(5, 2) & "0101"
                入力WK(22, I) = Val(RR.Substring(7, 2)).ToString("00")
                入力WK(23, I) = Val(RR.Substring(9, 3)).ToString("000")
                入力WK(24, I) = Val(RR.Substring(3, 2)).ToString("00")
                入力WK(25, I) = RR.Substring(0, 3)
            Next
            FDKEYSET = True
        Catch ex As Exception
            Throw New Exception("FDKEYSET " & ex.Message, ex)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Maps each 入力WK 保険者番号 (row 23) to its new code when 保険者マスタ has OLDKBN 1 for it as OLDHCD.
    ''' Other rows and records stay unchanged.
    ''' </summary>
    Function FDWK変換() As Boolean
        Dim I As Integer
        FDWK変換 = False
        Try
            For I = 0 To 入力WK.GetLength(1) - 1
                ' Row 23 holds the zero-padded text FDKEYSET wrote, for example "007", and is used
                ' in the filter as it stands.
                Dim KBN_FLG As Integer = Refer2("保険者マスタ", "OLDKBN", "OLDHCD=" & 入力WK(23, I))
                入力WK(23, I) = If(KBN_FLG = 1, ワーク参照2("保険者マスタ", "HCD", "OLDHCD=" & 入力WK(23, I), Val(入力WK(23, I))), 入力WK(23, I))
            Next
            FDWK変換 = True
        Catch ex As Exception
            Throw New Exception("FDWK変換 " & ex.Message, ex)
        Finally
        End Try
    End Function
End Class
