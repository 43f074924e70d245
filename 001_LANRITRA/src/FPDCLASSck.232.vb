Option Strict Off
Option Explicit On

Partial Public Class FPDCLASSck

    Public Function 基FD025F2入() As Boolean

        Dim SQL As String
        Dim C As String
        Dim RCNT As Integer

        基FD025F2入 = False

        Try
            If 入力WK Is Nothing Then Return False

            SQL = ""

            For ACNT As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, ACNT) Is Nothing OrElse 入力WK(0, ACNT) = "" Then Exit For

                Dim 年度 As String = 入力WK(21, ACNT)
                Dim 年度4 As String = 年度.Substring(0, 4) & "/" & 年度.Substring(4, 2) & "/" & 年度.Substring(6, 2)
                Dim 都道府県 As String = 入力WK(22, ACNT)
                Dim 保険者 As String = 入力WK(23, ACNT)

                If 入力WK(25, ACNT) = "5F2" And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, ACNT) & " AND TCD = " & 入力WK(22, ACNT) & " AND HCD = " & 入力WK(23, ACNT), 0) = 1 Then
                    C = ""

                    C = ""
                    SQL = ""
                    SQL = SQL & "UPDATE 様式24HF2"
                    SQL = SQL & "   SET "

                    If 入力WK(24, ACNT) = 1 Then SQL = SQL & C & "A411 = " & 入力WK(1, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 1 Then SQL = SQL & C & "A412 = " & 入力WK(2, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 1 Then SQL = SQL & C & "A413 = " & 入力WK(3, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 1 Then SQL = SQL & C & "A014 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 1 Then SQL = SQL & C & "A015 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 1 Then SQL = SQL & C & "A016 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 2 Then SQL = SQL & C & "A024 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 2 Then SQL = SQL & C & "A025 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 2 Then SQL = SQL & C & "A026 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 3 Then SQL = SQL & C & "A284 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 3 Then SQL = SQL & C & "A285 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 3 Then SQL = SQL & C & "A286 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 4 Then SQL = SQL & C & "A164 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 4 Then SQL = SQL & C & "A165 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 4 Then SQL = SQL & C & "A166 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 5 Then SQL = SQL & C & "A174 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 5 Then SQL = SQL & C & "A175 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 5 Then SQL = SQL & C & "A176 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 6 Then SQL = SQL & C & "A294 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 6 Then SQL = SQL & C & "A295 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 6 Then SQL = SQL & C & "A296 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 7 Then SQL = SQL & C & "A421 = " & 入力WK(1, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 7 Then SQL = SQL & C & "A422 = " & 入力WK(2, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 7 Then SQL = SQL & C & "A423 = " & 入力WK(3, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 7 Then SQL = SQL & C & "A034 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 7 Then SQL = SQL & C & "A035 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 7 Then SQL = SQL & C & "A036 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 8 Then SQL = SQL & C & "A044 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 8 Then SQL = SQL & C & "A045 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 8 Then SQL = SQL & C & "A046 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 9 Then SQL = SQL & C & "A184 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 9 Then SQL = SQL & C & "A185 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 9 Then SQL = SQL & C & "A186 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 10 Then SQL = SQL & C & "A194 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 10 Then SQL = SQL & C & "A195 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 10 Then SQL = SQL & C & "A196 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 11 Then SQL = SQL & C & "A431 = " & 入力WK(1, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 11 Then SQL = SQL & C & "A432 = " & 入力WK(2, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 11 Then SQL = SQL & C & "A433 = " & 入力WK(3, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 11 Then SQL = SQL & C & "A054 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 11 Then SQL = SQL & C & "A056 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 12 Then SQL = SQL & C & "A441 = " & 入力WK(1, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 12 Then SQL = SQL & C & "A442 = " & 入力WK(2, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 12 Then SQL = SQL & C & "A443 = " & 入力WK(3, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 12 Then SQL = SQL & C & "A114 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 12 Then SQL = SQL & C & "A115 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 12 Then SQL = SQL & C & "A116 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 13 Then SQL = SQL & C & "A124 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 13 Then SQL = SQL & C & "A125 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 13 Then SQL = SQL & C & "A126 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 14 Then SQL = SQL & C & "A304 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 14 Then SQL = SQL & C & "A305 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 14 Then SQL = SQL & C & "A306 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 15 Then SQL = SQL & C & "A204 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 15 Then SQL = SQL & C & "A205 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 15 Then SQL = SQL & C & "A206 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 16 Then SQL = SQL & C & "A214 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 16 Then SQL = SQL & C & "A215 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 16 Then SQL = SQL & C & "A216 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 17 Then SQL = SQL & C & "A314 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 17 Then SQL = SQL & C & "A315 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 17 Then SQL = SQL & C & "A316 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 18 Then SQL = SQL & C & "A451 = " & 入力WK(1, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 18 Then SQL = SQL & C & "A452 = " & 入力WK(2, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 18 Then SQL = SQL & C & "A453 = " & 入力WK(3, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 18 Then SQL = SQL & C & "A134 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 18 Then SQL = SQL & C & "A135 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 18 Then SQL = SQL & C & "A136 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 19 Then SQL = SQL & C & "A144 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 19 Then SQL = SQL & C & "A145 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 19 Then SQL = SQL & C & "A146 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 20 Then SQL = SQL & C & "A224 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 20 Then SQL = SQL & C & "A225 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 20 Then SQL = SQL & C & "A226 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 21 Then SQL = SQL & C & "A234 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 21 Then SQL = SQL & C & "A235 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 21 Then SQL = SQL & C & "A236 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 22 Then SQL = SQL & C & "A461 = " & 入力WK(1, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 22 Then SQL = SQL & C & "A462 = " & 入力WK(2, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 22 Then SQL = SQL & C & "A463 = " & 入力WK(3, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 22 Then SQL = SQL & C & "A154 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 22 Then SQL = SQL & C & "A156 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 23 Then SQL = SQL & C & "A471 = " & 入力WK(1, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 23 Then SQL = SQL & C & "A472 = " & 入力WK(2, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 23 Then SQL = SQL & C & "A473 = " & 入力WK(3, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 23 Then SQL = SQL & C & "A064 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 23 Then SQL = SQL & C & "A065 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 23 Then SQL = SQL & C & "A066 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 24 Then SQL = SQL & C & "A074 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 24 Then SQL = SQL & C & "A075 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 24 Then SQL = SQL & C & "A076 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 25 Then SQL = SQL & C & "A324 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 25 Then SQL = SQL & C & "A325 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 25 Then SQL = SQL & C & "A326 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 26 Then SQL = SQL & C & "A244 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 26 Then SQL = SQL & C & "A245 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 26 Then SQL = SQL & C & "A246 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 27 Then SQL = SQL & C & "A254 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 27 Then SQL = SQL & C & "A255 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 27 Then SQL = SQL & C & "A256 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 28 Then SQL = SQL & C & "A334 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 28 Then SQL = SQL & C & "A335 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 28 Then SQL = SQL & C & "A336 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 29 Then SQL = SQL & C & "A481 = " & 入力WK(1, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 29 Then SQL = SQL & C & "A482 = " & 入力WK(2, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 29 Then SQL = SQL & C & "A483 = " & 入力WK(3, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 29 Then SQL = SQL & C & "A084 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 29 Then SQL = SQL & C & "A085 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 29 Then SQL = SQL & C & "A086 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 30 Then SQL = SQL & C & "A094 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 30 Then SQL = SQL & C & "A095 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 30 Then SQL = SQL & C & "A096 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 31 Then SQL = SQL & C & "A264 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 31 Then SQL = SQL & C & "A265 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 31 Then SQL = SQL & C & "A266 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 32 Then SQL = SQL & C & "A274 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 32 Then SQL = SQL & C & "A275 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 32 Then SQL = SQL & C & "A276 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 33 Then SQL = SQL & C & "A491 = " & 入力WK(1, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 33 Then SQL = SQL & C & "A492 = " & 入力WK(2, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 33 Then SQL = SQL & C & "A493 = " & 入力WK(3, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 33 Then SQL = SQL & C & "A104 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 33 Then SQL = SQL & C & "A106 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 34 Then SQL = SQL & C & "A501 = " & 入力WK(1, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 34 Then SQL = SQL & C & "A502 = " & 入力WK(2, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 34 Then SQL = SQL & C & "A503 = " & 入力WK(3, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 34 Then SQL = SQL & C & "A344 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 34 Then SQL = SQL & C & "A345 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 34 Then SQL = SQL & C & "A346 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 35 Then SQL = SQL & C & "A354 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 35 Then SQL = SQL & C & "A355 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 35 Then SQL = SQL & C & "A356 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 36 Then SQL = SQL & C & "A364 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 36 Then SQL = SQL & C & "A365 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 36 Then SQL = SQL & C & "A366 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 37 Then SQL = SQL & C & "A374 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 37 Then SQL = SQL & C & "A375 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 37 Then SQL = SQL & C & "A376 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 38 Then SQL = SQL & C & "A384 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 38 Then SQL = SQL & C & "A385 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 38 Then SQL = SQL & C & "A386 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 39 Then SQL = SQL & C & "A394 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 39 Then SQL = SQL & C & "A395 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 39 Then SQL = SQL & C & "A396 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 40 Then SQL = SQL & C & "A511 = " & 入力WK(1, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 40 Then SQL = SQL & C & "A512 = " & 入力WK(2, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 40 Then SQL = SQL & C & "A513 = " & 入力WK(3, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 40 Then SQL = SQL & C & "A404 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 40 Then SQL = SQL & C & "A405 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 40 Then SQL = SQL & C & "A406 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 41 Then SQL = SQL & C & "A414 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 41 Then SQL = SQL & C & "A415 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 41 Then SQL = SQL & C & "A416 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 42 Then SQL = SQL & C & "A424 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 42 Then SQL = SQL & C & "A425 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 42 Then SQL = SQL & C & "A426 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 43 Then SQL = SQL & C & "A434 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 43 Then SQL = SQL & C & "A435 = " & 入力WK(5, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 43 Then SQL = SQL & C & "A436 = " & 入力WK(6, ACNT) : C = ","

                    If 入力WK(24, ACNT) = 44 Then SQL = SQL & C & "A521 = " & 入力WK(1, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 44 Then SQL = SQL & C & "A522 = " & 入力WK(2, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 44 Then SQL = SQL & C & "A523 = " & 入力WK(3, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 44 Then SQL = SQL & C & "A444 = " & 入力WK(4, ACNT) : C = ","
                    If 入力WK(24, ACNT) = 44 Then SQL = SQL & C & "A446 = " & 入力WK(6, ACNT) : C = ","

                    SQL = SQL & C & "省令8条 = '" & ワーク参照2("CONTL", "算定省令", "NENDO=" & 年度 & " AND TCD=" & 都道府県 & " AND HCD=" & 保険者, 0) & "'" : C = ","


                    SQL = SQL & " WHERE "
                    SQL = SQL & "年度 = '" & 年度4 & "'"
                    SQL = SQL & " AND 都道府県番号 = " & 入力WK(22, ACNT)
                    SQL = SQL & " AND 保険者番号 = " & 入力WK(23, ACNT)

                    If 入力WK(24, ACNT) = 1 Or 入力WK(24, ACNT) = 2 Or 入力WK(24, ACNT) = 3 Or 入力WK(24, ACNT) = 4 _
                        Or 入力WK(24, ACNT) = 5 Or 入力WK(24, ACNT) = 6 Or 入力WK(24, ACNT) = 7 Or 入力WK(24, ACNT) = 8 _
                        Or 入力WK(24, ACNT) = 9 Or 入力WK(24, ACNT) = 10 Or 入力WK(24, ACNT) = 11 Or 入力WK(24, ACNT) = 12 _
                        Or 入力WK(24, ACNT) = 13 Or 入力WK(24, ACNT) = 14 Or 入力WK(24, ACNT) = 15 Or 入力WK(24, ACNT) = 16 _
                        Or 入力WK(24, ACNT) = 17 Or 入力WK(24, ACNT) = 18 Or 入力WK(24, ACNT) = 19 Or 入力WK(24, ACNT) = 20 _
                        Or 入力WK(24, ACNT) = 21 Or 入力WK(24, ACNT) = 22 Or 入力WK(24, ACNT) = 23 Or 入力WK(24, ACNT) = 24 _
                        Or 入力WK(24, ACNT) = 25 Or 入力WK(24, ACNT) = 26 Or 入力WK(24, ACNT) = 27 Or 入力WK(24, ACNT) = 28 _
                        Or 入力WK(24, ACNT) = 29 Or 入力WK(24, ACNT) = 30 Or 入力WK(24, ACNT) = 31 Or 入力WK(24, ACNT) = 32 _
                        Or 入力WK(24, ACNT) = 33 Or 入力WK(24, ACNT) = 34 Or 入力WK(24, ACNT) = 35 Or 入力WK(24, ACNT) = 36 _
                        Or 入力WK(24, ACNT) = 37 Or 入力WK(24, ACNT) = 38 Or 入力WK(24, ACNT) = 39 Or 入力WK(24, ACNT) = 40 _
                        Or 入力WK(24, ACNT) = 41 Or 入力WK(24, ACNT) = 42 Or 入力WK(24, ACNT) = 43 Or 入力WK(24, ACNT) = 44 Then
                        RCNT = DBC.ExecuteSql5(SQL)
                    End If
                End If

            Next

        Catch ex As Exception
            Throw New Exception("基FD025F2入 " & ex.Message, ex)
        End Try

        基FD025F2入 = True
    End Function

End Class
