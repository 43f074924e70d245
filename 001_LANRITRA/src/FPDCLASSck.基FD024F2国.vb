' Exports the insurer rows of one year and prefecture from the database to a Shift-JIS (code page
' 932) comma-separated file, and loads such files back into the shared worksheet array 様式24HF02WK.
' The exporter joins 様式24HF02 to 県集計保険者, writes one 38-field line per insurer, deletes the file
' when nothing was written and adds its line count to CHKCNT. The loader appends one column per
' file line to the worksheet, leaving field 3 of each column empty. 基024F2国WK_DIV then fills only
' those empty field-3 slots with a division code, so calling it after each load tags just the
' records that load added.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.FileIO
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.IO
Imports System.Text
Imports System.Text.Encoding




Partial Public Class FPDCLASSck


    '/* =========================================================================================================================================== */
    '/*  　過年度保険集計電算システム 
    '//*	@(^)Program Name	:  FPDCLASSck.cls ( Check , FD->DB )
    '//*	                    :   2022/09/09 FPDCLASS.clsから落成（業者間・定時降ろし対応）
    '/* =========================================================================================================================================== */

    '2022/09/09

    '有/2022/09/12


#Region " 2022.09     Ｆ１０２４Ｆ２国"

    ''' <summary>
    ''' Returns True only after the loop finishes and the file is closed; any failure is rethrown
    ''' with the function name prefixed to the message. pPATH is overwritten, not appended to.
    ''' </summary>
    Public Function 基FD024F2国(ByVal pPATH As String,
                                ByVal pﾈﾝﾄﾞ As String,
                                ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String
                              ) As Boolean

        Dim P002 As Integer
        Dim w_泡 As String
        Dim w_ＥＸ済 As Boolean

        Dim rsa As System.Data.Odbc.OdbcDataReader
        Dim sql As String
        Dim Buf As String
        Dim strWk As String
        Dim prtstrWk As String

        Dim カレント年度 As Date
        Dim 編集後保険者番号 As String

        Dim iFc As Integer


        基FD024F2国 = False

        rsa = Nothing

        sql = ""

        Buf = ""
        strWk = ""
        w_ＥＸ済 = False


        ' Each column gets a tb1_ alias so the reader below can look fields up by that name.
        sql = "select "

        sql &= " tb1.年度 As tb1_年度"
        sql &= ",tb1.都道府県番号 As tb1_都道府県番号"
        sql &= ",tb1.保険者番号 As tb1_保険者番号"
        sql &= ",tb1.H001 As tb1_H001"
        sql &= ",tb1.H01001 As tb1_H01001"
        sql &= ",tb1.H05601 As tb1_H05601"
        sql &= ",tb1.H06601 As tb1_H06601"
        sql &= ",tb1.H05701 As tb1_H05701"
        sql &= ",tb1.H05801 As tb1_H05801"
        sql &= ",tb1.H05901 As tb1_H05901"
        sql &= ",tb1.H06001 As tb1_H06001"
        sql &= ",tb1.H01002 As tb1_H01002"
        sql &= ",tb1.H05602 As tb1_H05602"
        sql &= ",tb1.H06602 As tb1_H06602"
        sql &= ",tb1.H05702 As tb1_H05702"
        sql &= ",tb1.H05802 As tb1_H05802"
        sql &= ",tb1.H05902 As tb1_H05902"
        sql &= ",tb1.H06002 As tb1_H06002"
        sql &= ",tb1.H01003 As tb1_H01003"
        sql &= ",tb1.H05603 As tb1_H05603"
        sql &= ",tb1.H06603 As tb1_H06603"
        sql &= ",tb1.H05703 As tb1_H05703"
        sql &= ",tb1.H05803 As tb1_H05803"
        sql &= ",tb1.H05903 As tb1_H05903"
        sql &= ",tb1.H06003 As tb1_H06003"
        sql &= ",tb1.H01004 As tb1_H01004"
        sql &= ",tb1.H05604 As tb1_H05604"
        sql &= ",tb1.H06604 As tb1_H06604"
        sql &= ",tb1.H05704 As tb1_H05704"
        sql &= ",tb1.H05804 As tb1_H05804"
        sql &= ",tb1.H05904 As tb1_H05904"
        sql &= ",tb1.H06004 As tb1_H06004"
        sql &= ",tb1.H056I As tb1_H056I"
        sql &= ",tb1.H066I As tb1_H066I"
        sql &= ",tb1.H057I As tb1_H057I"
        sql &= ",tb1.H058I As tb1_H058I"
        sql &= ",tb1.H059I As tb1_H059I"
        sql &= ",tb1.H060I As tb1_H060I"

        sql &= " from 様式24HF02 As tb1 "
        sql &= " inner join 県集計保険者 As tb2 On tb1.年度 = tb2.NENDO And tb1.保険者番号 = tb2.HCD"

        ' The year is quote-escaped and embedded as text, while the prefecture goes through Val,
        ' so a non-numeric prefecture becomes 0. Only insurers flagged DIV='K' and 集計SEL01=1 in
        ' 県集計保険者 are kept, and insurer number 0 is excluded.
        sql &= "  where  tb2.DIV='K'   and   tb2.集計SEL01=1   and   tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号<>0 "

        ' The ordering fixes the line order of the output file: by year, then prefecture, then
        ' insurer number.
        sql &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基FD024F2国 = False

        Dim enc As Encoding = Encoding.GetEncoding(932)
        ' The file is created before the Try, so if it cannot be opened the exception leaves
        ' unwrapped and the Finally cleanup does not run.
        Dim sw1 As New StreamWriter(pPATH, False, enc)

        ' Marks the writer as still open so the Finally block closes it if an exception stops the
        ' loop.
        w_ＥＸ済 = True

        Try

            ' OUTCNT is reset per call; the Finally block uses it to decide between deleting the
            ' file and adding to CHKCNT.
            OUTCNT = 0

            rsa = DBC.ExecuteSql2(sql)

            If rsa.HasRows = True Then

                While rsa.Read()

                    カレント年度 = CType(pﾈﾝﾄﾞ, Date)

                    編集後保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & rsa("tb1_保険者番号"))

                    ' A lookup result of "0" means the insurer has no old code, so the current
                    ' number is used instead.
                    If 編集後保険者番号 = "0" Then
                        編集後保険者番号 = ""
                    End If

                    Dim 保険者コード As String

                    保険者コード = If(編集後保険者番号 <> "", 編集後保険者番号, rsa("tb1_保険者番号"))


                    Buf = ""

                    ' The year comes from the two-digit "yy" of the parsed year date, and Val
                    ' followed by "00" keeps two digits; for example 2005 gives "05", then 5, then
                    ' "05".
                    Buf &= Val(カレント年度.ToString("yy")).ToString("00")
                    Buf &= "," & Val(rsa("tb1_都道府県番号")).ToString("00")
                    ' The code is padded to three digits, so "12" is written as "012". A longer
                    ' code is not cut.
                    Buf &= "," & Val(保険者コード).ToString("000")

                    Buf &= "," & rsa("tb1_H001")
                    ' Text columns are wrapped in double quotes only when non-empty; an empty one
                    ' leaves two adjacent commas. For example ABC is written as "ABC".
                    Buf &= "," & If(rsa("tb1_H01001") <> "", """" & rsa("tb1_H01001") & """", "")
                    ' Numeric columns pass through Val, so blank or non-numeric values are written
                    ' as 0.
                    Buf &= "," & Val(rsa("tb1_H05601"))
                    Buf &= "," & Val(rsa("tb1_H06601"))
                    Buf &= "," & Val(rsa("tb1_H05701"))
                    Buf &= "," & Val(rsa("tb1_H05801"))
                    Buf &= "," & Val(rsa("tb1_H05901"))
                    Buf &= "," & Val(rsa("tb1_H06001"))

                    Buf &= "," & If(rsa("tb1_H01002") <> "", """" & rsa("tb1_H01002") & """", "")
                    Buf &= "," & Val(rsa("tb1_H05602"))
                    Buf &= "," & Val(rsa("tb1_H06602"))
                    Buf &= "," & Val(rsa("tb1_H05702"))
                    Buf &= "," & Val(rsa("tb1_H05802"))
                    Buf &= "," & Val(rsa("tb1_H05902"))
                    Buf &= "," & Val(rsa("tb1_H06002"))

                    Buf &= "," & If(rsa("tb1_H01003") <> "", """" & rsa("tb1_H01003") & """", "")
                    Buf &= "," & Val(rsa("tb1_H05603"))
                    Buf &= "," & Val(rsa("tb1_H06603"))
                    Buf &= "," & Val(rsa("tb1_H05703"))
                    Buf &= "," & Val(rsa("tb1_H05803"))
                    Buf &= "," & Val(rsa("tb1_H05903"))
                    Buf &= "," & Val(rsa("tb1_H06003"))

                    Buf &= "," & If(rsa("tb1_H01004") <> "", """" & rsa("tb1_H01004") & """", "")
                    Buf &= "," & Val(rsa("tb1_H05604"))
                    Buf &= "," & Val(rsa("tb1_H06604"))
                    Buf &= "," & Val(rsa("tb1_H05704"))
                    Buf &= "," & Val(rsa("tb1_H05804"))
                    Buf &= "," & Val(rsa("tb1_H05904"))
                    Buf &= "," & Val(rsa("tb1_H06004"))

                    ' These six totals end the line: 3 key fields, H001, 4 groups of one text and
                    ' six numbers, then these 6, giving 38 fields.
                    Buf &= "," & Val(rsa("tb1_H056I"))
                    Buf &= "," & Val(rsa("tb1_H066I"))
                    Buf &= "," & Val(rsa("tb1_H057I"))
                    Buf &= "," & Val(rsa("tb1_H058I"))
                    Buf &= "," & Val(rsa("tb1_H059I"))
                    Buf &= "," & Val(rsa("tb1_H060I"))


                    ' The line passes through CNM_CUT before it is written.
                    sw1.WriteLine(CNM_CUT(Buf))


                    OUTCNT = OUTCNT + 1

                End While

            End If

            '集計マスタＦ２
            sw1.Close()

            ' Clearing the flag before returning stops the Finally block from closing the writer a
            ' second time.
            w_ＥＸ済 = False
            Return True


        Catch ex As Exception

            Throw New Exception("基FD024F2国" & " " & ex.Message, ex)

        Finally

            If w_ＥＸ済 = True Then
                sw1.Close()
            End If

            ' An empty result leaves no file behind. Otherwise the lines written are added to the
            ' running CHKCNT, which is not reset here.
            If OUTCNT = 0 And File.Exists(pPATH) = True Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            ' Runs on both the success and the failure path, so the reader is released whether or
            ' not the loop finished.
            If rsa IsNot Nothing Then
                rsa.Dispose()
            End If

        End Try

    End Function

    ''' <summary>
    ''' Appends each line of gFILE as a new column of 様式24HF02WK, whose first index is the field
    ''' number (0 to 300) and whose second is the record. Returns False when the file is missing or
    ''' has no lines.
    ''' </summary>
    Public Function 基024F2国WKIN(ByVal gFILE As String) As Boolean

        Dim iCnt As Integer
        Dim rd_CNT As Integer
        Dim lstart As Integer

        Dim rEc As Integer
        Dim enc As Encoding
        Dim w_行 As String
        Dim objParser As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing


        基024F2国WKIN = False

        Try

            If File.Exists(gFILE) = False Then
                Return False
            End If

            ' rEc counts lines read minus one, so it stays -1 for an empty file and the index rEc
            ' + lstart starts at lstart.
            rEc = -1

            lstart = 0

            enc = Encoding.GetEncoding(932)

            objParser = New FileIO.TextFieldParser(gFILE, enc)

            With objParser

                .TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited

                .SetDelimiters(",")

                ' A new array starts with one record slot at index 0. An existing array gains one
                ' slot, and lstart points at it; for example 5 records (0 to 4) grow to upper
                ' bound 5, making lstart 5.
                If 様式24HF02WK Is Nothing Then
                    '初期処理用

                    ReDim 様式24HF02WK(300, 0)

                    lstart = 0
                Else
                    ReDim Preserve 様式24HF02WK(300, 様式24HF02WK.GetLength(1))

                    lstart = 様式24HF02WK.GetLength(1) - 1
                End If

                Do While Not .EndOfData

                    Dim currentRow As String() = .ReadFields()

                    Dim I As Integer
                    ' The loop fills indexes 0 to 499; missing trailing fields become "", so short
                    ' lines do not fail on indexing.
                    Dim ArW(500) As String

                    With objParser
                        For I = 0 To 500 - 1
                            If I <= currentRow.Length - 1 Then
                                ' Commas, apostrophes and semicolons are removed from every field
                                ' after parsing.
                                ArW(I) = currentRow(I).Replace(",", "").Replace("'", "").Replace(";", "")
                            Else
                                ArW(I) = ""
                            End If
                        Next I
                    End With

                    rEc = rEc + 1



                    ' The first line uses the slot already added above; each later line adds one
                    ' more column.
                    If rEc > 0 Then
                        ReDim Preserve 様式24HF02WK(300, 様式24HF02WK.GetLength(1))
                    End If

                    ' All 301 fields of the slot are cleared first. In the exporter's layout, file
                    ' fields 1 and 2 go to worksheet fields 1 and 2, and file fields 3 to 37 shift
                    ' up by one. Field 0 (the year) is skipped, and field 3 stays empty for
                    ' 基024F2国WK_DIV.
                    For iCnt = 0 To 様式24HF02WK.GetLength(0) - 1
                        様式24HF02WK(iCnt, rEc + lstart) = ""
                    Next iCnt

                    様式24HF02WK(1, rEc + lstart) = ArW(1).TrimEnd().Replace("""", "")
                    様式24HF02WK(2, rEc + lstart) = ArW(2).TrimEnd().Replace("""", "")
                    様式24HF02WK(4, rEc + lstart) = ArW(3).TrimEnd().Replace("""", "")
                    様式24HF02WK(5, rEc + lstart) = ArW(4).TrimEnd().Replace("""", "")
                    様式24HF02WK(6, rEc + lstart) = ArW(5).TrimEnd().Replace("""", "")
                    様式24HF02WK(7, rEc + lstart) = ArW(6).TrimEnd().Replace("""", "")
                    様式24HF02WK(8, rEc + lstart) = ArW(7).TrimEnd().Replace("""", "")
                    様式24HF02WK(9, rEc + lstart) = ArW(8).TrimEnd().Replace("""", "")
                    様式24HF02WK(10, rEc + lstart) = ArW(9).TrimEnd().Replace("""", "")
                    様式24HF02WK(11, rEc + lstart) = ArW(10).TrimEnd().Replace("""", "")
                    様式24HF02WK(12, rEc + lstart) = ArW(11).TrimEnd().Replace("""", "")
                    様式24HF02WK(13, rEc + lstart) = ArW(12).TrimEnd().Replace("""", "")
                    様式24HF02WK(14, rEc + lstart) = ArW(13).TrimEnd().Replace("""", "")
                    様式24HF02WK(15, rEc + lstart) = ArW(14).TrimEnd().Replace("""", "")
                    様式24HF02WK(16, rEc + lstart) = ArW(15).TrimEnd().Replace("""", "")
                    様式24HF02WK(17, rEc + lstart) = ArW(16).TrimEnd().Replace("""", "")
                    様式24HF02WK(18, rEc + lstart) = ArW(17).TrimEnd().Replace("""", "")
                    様式24HF02WK(19, rEc + lstart) = ArW(18).TrimEnd().Replace("""", "")
                    様式24HF02WK(20, rEc + lstart) = ArW(19).TrimEnd().Replace("""", "")
                    様式24HF02WK(21, rEc + lstart) = ArW(20).TrimEnd().Replace("""", "")
                    様式24HF02WK(22, rEc + lstart) = ArW(21).TrimEnd().Replace("""", "")
                    様式24HF02WK(23, rEc + lstart) = ArW(22).TrimEnd().Replace("""", "")
                    様式24HF02WK(24, rEc + lstart) = ArW(23).TrimEnd().Replace("""", "")
                    様式24HF02WK(25, rEc + lstart) = ArW(24).TrimEnd().Replace("""", "")
                    様式24HF02WK(26, rEc + lstart) = ArW(25).TrimEnd().Replace("""", "")
                    様式24HF02WK(27, rEc + lstart) = ArW(26).TrimEnd().Replace("""", "")
                    様式24HF02WK(28, rEc + lstart) = ArW(27).TrimEnd().Replace("""", "")
                    様式24HF02WK(29, rEc + lstart) = ArW(28).TrimEnd().Replace("""", "")
                    様式24HF02WK(30, rEc + lstart) = ArW(29).TrimEnd().Replace("""", "")
                    様式24HF02WK(31, rEc + lstart) = ArW(30).TrimEnd().Replace("""", "")
                    様式24HF02WK(32, rEc + lstart) = ArW(31).TrimEnd().Replace("""", "")
                    様式24HF02WK(33, rEc + lstart) = ArW(32).TrimEnd().Replace("""", "")
                    様式24HF02WK(34, rEc + lstart) = ArW(33).TrimEnd().Replace("""", "")
                    様式24HF02WK(35, rEc + lstart) = ArW(34).TrimEnd().Replace("""", "")
                    様式24HF02WK(36, rEc + lstart) = ArW(35).TrimEnd().Replace("""", "")
                    様式24HF02WK(37, rEc + lstart) = ArW(36).TrimEnd().Replace("""", "")
                    様式24HF02WK(38, rEc + lstart) = ArW(37).TrimEnd().Replace("""", "")

                Loop

                ' An empty file gives back the column added above.
                If rEc < 0 Then ReDim Preserve 様式24HF02WK(300, lstart - 1)

                .Close()
            End With

            ' True means at least one line was loaded.
            If rEc >= 0 Then
                基024F2国WKIN = True
            End If

        Catch ex As Exception
            Throw New Exception("基024F2国WKIN" & " " & ex.Message, ex)

        Finally
            If objParser IsNot Nothing Then
                objParser.Close()
            End If

        End Try

    End Function

    ''' <summary>
    ''' Writes gDIV into field 3 of every record where it is still empty. Records tagged by an
    ''' earlier call keep their value, so the call order decides which division each file's records
    ''' get. 様式24HF02WK must already exist, otherwise GetLength fails and the error is rethrown
    ''' wrapped.
    ''' </summary>
    Public Function 基024F2国WK_DIV(ByVal gDIV As String) As Boolean

        基024F2国WK_DIV = False

        Try

            For iCNT1 As Integer = 0 To 様式24HF02WK.GetLength(1) - 1

                ' An empty gDIV leaves the slots empty, so a later call can still fill them.
                If 様式24HF02WK(3, iCNT1) = "" Then 様式24HF02WK(3, iCNT1) = gDIV

            Next

            Return True

        Catch ex As Exception

            Throw New Exception("基024F2国WK_DIV" & " " & ex.Message, ex)

        End Try

    End Function


#End Region

End Class
