Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class 基FMENU1
    Inherits System.Web.UI.Page

    '***********************
    '*  ＣＳＶファイル出力  *
    '***********************
    Private Function 出力市町村(ByVal FD As FPDCLASSck, ByVal NENDO As String, ByVal TCD As String, ByVal HCD As String, ByVal gPATH As String, ByVal 選択() As Integer) As Boolean
        出力市町村 = False
        ' Returns False, with no exception, when 基CNT1出 does not return True. In that case no
        ' other section is written, not even 基CNT2出. True is set only after every selected section
        ' has been called, and the results of those calls are never read, so True means only that
        ' the control step reported success and nothing threw. 選択 is read at indexes 1 to 17 and
        ' index 0 is never used. Once the control step succeeds, the array must reach index 17, or
        ' an IndexOutOfRangeException is raised and wrapped by the Catch below. Any value other
        ' than 1 leaves a section out. Each folder name is appended to gPATH with a leading
        ' backslash, so gPATH is expected without a trailing one.
        Try
            '基本CNT1・目次データのＣＳＶ出力
            If FD.基CNT1出(gPATH & "\CHCONTL", NENDO, TCD, HCD) = True Then
                '基本CNT2・算数
                FD.基CNT2出(gPATH & "\CHCONTL", NENDO, TCD, HCD)
                '算数
                If 選択(1) = 1 Then
                    '基本02100・算数データのＣＳＶ出力(01)～(151),(1-2)~(15-2)
                    FD.基FD02101(gPATH & "\CH02100", NENDO, TCD, HCD)
                    ' Each routine in this section takes only the folder, the year and the two
                    ' codes, so there are no position numbers to keep in step. There are 16
                    ' routines in all, 02101 to 02116, under CH02100.
                    FD.基FD02102(gPATH & "\CH02100", NENDO, TCD, HCD)
                    FD.基FD02103(gPATH & "\CH02100", NENDO, TCD, HCD)
                    FD.基FD02104(gPATH & "\CH02100", NENDO, TCD, HCD)
                    FD.基FD02105(gPATH & "\CH02100", NENDO, TCD, HCD)
                    ' Calls in this block run strictly in the order written, and each starts only
                    ' after the previous one returns. Whatever a routine returns is thrown away. A
                    ' routine that reports failure without throwing therefore lets the rest of the
                    ' math calls, and every later section, run as usual. Only an exception stops
                    ' the sequence, by jumping to the Catch.
                    FD.基FD02106(gPATH & "\CH02100", NENDO, TCD, HCD)
                    FD.基FD02107(gPATH & "\CH02100", NENDO, TCD, HCD)
                    FD.基FD02108(gPATH & "\CH02100", NENDO, TCD, HCD)
                    FD.基FD02109(gPATH & "\CH02100", NENDO, TCD, HCD)
                    ' Every call here rebuilds the folder string by joining gPATH to the same
                    ' literal. Renaming the CH02100 folder means changing all sixteen lines,
                    ' because no shared variable holds the combined path. A typo in one line would
                    ' send only that routine elsewhere.
                    FD.基FD02110(gPATH & "\CH02100", NENDO, TCD, HCD)
                    FD.基FD02111(gPATH & "\CH02100", NENDO, TCD, HCD)
                    FD.基FD02112(gPATH & "\CH02100", NENDO, TCD, HCD)
                    ' NENDO, TCD and HCD reach every routine exactly as the caller passed them.
                    ' This method never trims, checks or defaults them, so an empty or Nothing
                    ' value reaches each routine unchanged, and each routine decides how to handle
                    ' it.
                    FD.基FD02113(gPATH & "\CH02100", NENDO, TCD, HCD)
                    FD.基FD02114(gPATH & "\CH02100", NENDO, TCD, HCD)
                    FD.基FD02115(gPATH & "\CH02100", NENDO, TCD, HCD)
                    ' 基FD02116 is the last math call. After it, control moves on to the 選択(2) test
                    ' whatever the sixteen math routines returned, because none of their results
                    ' is examined.
                    FD.基FD02116(gPATH & "\CH02100", NENDO, TCD, HCD)
                End If

                '国語
                If 選択(2) = 1 Then
                    '基本02200・国語データのＣＳＶ出力(01)～(20-2)
                    FD.基FD02201(gPATH & "\CH02200", NENDO, TCD, HCD)
                    ' Japanese writes 16 routines, 02201 to 02216, into CH02200. Each takes only
                    ' the folder, the year and the two codes.
                    FD.基FD02202(gPATH & "\CH02200", NENDO, TCD, HCD)
                    ' 選択(2) is tested on its own, without regard to 選択(1), so any mix of subjects
                    ' can be requested. If 選択 itself is Nothing, the first read, 選択(1), raises a
                    ' NullReferenceException, and the Catch wraps it with the method name like any
                    ' other failure. This happens only after the control step has already
                    ' succeeded.
                    FD.基FD02203(gPATH & "\CH02200", NENDO, TCD, HCD)
                    FD.基FD02204(gPATH & "\CH02200", NENDO, TCD, HCD)
                    FD.基FD02205(gPATH & "\CH02200", NENDO, TCD, HCD)
                    FD.基FD02206(gPATH & "\CH02200", NENDO, TCD, HCD)
                    FD.基FD02207(gPATH & "\CH02200", NENDO, TCD, HCD)
                    FD.基FD02208(gPATH & "\CH02200", NENDO, TCD, HCD)
                    ' The argument shape is the same for every call in the Japanese block.
                    ' Swapping two of these lines changes only the order in which the routines
                    ' run, not what any of them receives.
                    FD.基FD02209(gPATH & "\CH02200", NENDO, TCD, HCD)
                    FD.基FD02210(gPATH & "\CH02200", NENDO, TCD, HCD)
                    FD.基FD02211(gPATH & "\CH02200", NENDO, TCD, HCD)
                    ' As in the math block, a routine here that reports failure through its return
                    ' value does not stop the next one, because no return value is read.
                    FD.基FD02212(gPATH & "\CH02200", NENDO, TCD, HCD)
                    FD.基FD02213(gPATH & "\CH02200", NENDO, TCD, HCD)
                    FD.基FD02214(gPATH & "\CH02200", NENDO, TCD, HCD)
                    FD.基FD02215(gPATH & "\CH02200", NENDO, TCD, HCD)
                    ' 基FD02216 closes the Japanese block. All sixteen calls receive the same
                    ' CH02200 folder string, so they share one target folder.
                    FD.基FD02216(gPATH & "\CH02200", NENDO, TCD, HCD)
                End If

                '社会
                If 選択(3) = 1 Then
                    '基本02300・社会データのＣＳＶ出力(01)～(14)
                    FD.基FD02301(gPATH & "\CH02300", NENDO, TCD, HCD)
                    ' Social studies writes 10 routines, 02301 to 02310, into CH02300.
                    FD.基FD02302(gPATH & "\CH02300", NENDO, TCD, HCD)
                    ' The ten social studies calls take the same four arguments as math and
                    ' Japanese. If any of them throws, the remaining social studies calls are
                    ' skipped, and so are English, science and every later section.
                    FD.基FD02303(gPATH & "\CH02300", NENDO, TCD, HCD)
                    FD.基FD02304(gPATH & "\CH02300", NENDO, TCD, HCD)
                    FD.基FD02305(gPATH & "\CH02300", NENDO, TCD, HCD)
                    FD.基FD02306(gPATH & "\CH02300", NENDO, TCD, HCD)
                    FD.基FD02307(gPATH & "\CH02300", NENDO, TCD, HCD)
                    FD.基FD02308(gPATH & "\CH02300", NENDO, TCD, HCD)
                    FD.基FD02309(gPATH & "\CH02300", NENDO, TCD, HCD)
                    ' After 基FD02310 the next test is 選択(15), not 選択(4). A caller that sets 選択(3)
                    ' and 選択(4) but leaves 選択(15) at 0 gets social studies followed directly by
                    ' science in call order. Setting 選択(15) to 1 inserts the twenty-one English
                    ' calls between them.
                    FD.基FD02310(gPATH & "\CH02300", NENDO, TCD, HCD)
                End If

                '英語
                If 選択(15) = 1 Then
                    '基本02400・英語データのＣＳＶ出力(01)～(21)
                    FD.基FD02401(gPATH & "\CH02400", NENDO, TCD, HCD)
                    ' English sits between social studies and science in this sequence, but it is
                    ' switched by 選択(15). Indexes 15 to 17 all belong to English. Output order
                    ' follows the order of these blocks, not the index order.
                    FD.基FD02402(gPATH & "\CH02400", NENDO, TCD, HCD)
                    ' English makes twenty-one calls, 02401 to 02421, all with the CH02400 folder
                    ' and no numbered arguments. That is more than the sixteen made for each of
                    ' math and Japanese.
                    FD.基FD02403(gPATH & "\CH02400", NENDO, TCD, HCD)
                    FD.基FD02404(gPATH & "\CH02400", NENDO, TCD, HCD)
                    FD.基FD02405(gPATH & "\CH02400", NENDO, TCD, HCD)
                    FD.基FD02406(gPATH & "\CH02400", NENDO, TCD, HCD)
                    FD.基FD02407(gPATH & "\CH02400", NENDO, TCD, HCD)
                    FD.基FD02408(gPATH & "\CH02400", NENDO, TCD, HCD)
                    FD.基FD02409(gPATH & "\CH02400", NENDO, TCD, HCD)
                    ' This method holds no state between calls beyond its parameters, so
                    ' reordering or inserting English calls affects only this block. The science
                    ' block that follows takes nothing from here.
                    FD.基FD02410(gPATH & "\CH02400", NENDO, TCD, HCD)
                    FD.基FD02411(gPATH & "\CH02400", NENDO, TCD, HCD)
                    FD.基FD02412(gPATH & "\CH02400", NENDO, TCD, HCD)
                    FD.基FD02413(gPATH & "\CH02400", NENDO, TCD, HCD)
                    FD.基FD02414(gPATH & "\CH02400", NENDO, TCD, HCD)
                    FD.基FD02415(gPATH & "\CH02400", NENDO, TCD, HCD)
                    ' A routine added to this block gets its position only from where its line is
                    ' placed. No counter or index decides when it runs.
                    FD.基FD02416(gPATH & "\CH02400", NENDO, TCD, HCD)
                    FD.基FD02417(gPATH & "\CH02400", NENDO, TCD, HCD)
                    FD.基FD02418(gPATH & "\CH02400", NENDO, TCD, HCD)
                    FD.基FD02419(gPATH & "\CH02400", NENDO, TCD, HCD)
                    FD.基FD02420(gPATH & "\CH02400", NENDO, TCD, HCD)
                    ' 基FD02421 is the last English call. With 選択(1), 選択(2), 選択(3), 選択(15) and
                    ' 選択(4) all set to 1, the basic subjects are called in the order math,
                    ' Japanese, social studies, English and then science.
                    FD.基FD02421(gPATH & "\CH02400", NENDO, TCD, HCD)
                End If

                '理科
                If 選択(4) = 1 Then
                    '基本02500・理科データのＣＳＶ出力(01)～(36)-2
                    FD.基FD02501(gPATH & "\CH02500", NENDO, TCD, HCD)
                    ' Science writes 31 routines, 02501 to 02531, into CH02500. It is switched by
                    ' 選択(4), even though English is written between social studies and science.
                    FD.基FD02502(gPATH & "\CH02500", NENDO, TCD, HCD)
                    ' All thirty-one science calls pass the CH02500 folder. If one of them throws,
                    ' every remaining science call and every later section is skipped, and the
                    ' flags of those later sections are never read.
                    FD.基FD02503(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02504(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02505(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02506(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02507(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02508(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02509(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02510(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02511(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02512(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02513(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02514(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02515(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02516(gPATH & "\CH02500", NENDO, TCD, HCD)
                    ' Science is the longest basic subject block, with thirty-one calls. English
                    ' has twenty-one, math and Japanese have sixteen each, and social studies has
                    ' ten.
                    FD.基FD02517(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02518(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02519(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02520(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02521(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02522(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02523(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02524(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02525(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02526(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02527(gPATH & "\CH02500", NENDO, TCD, HCD)
                    ' These last calls still depend on the control step at the top having returned
                    ' True. Without that, none of the science calls runs, whatever 選択(4) holds.
                    FD.基FD02528(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02529(gPATH & "\CH02500", NENDO, TCD, HCD)
                    FD.基FD02530(gPATH & "\CH02500", NENDO, TCD, HCD)
                    ' 基FD02531 ends the basic subject output. Each section after this point is
                    ' gated by its own 選択 flag, and it runs only if its test is reached without an
                    ' earlier exception. If every flag except 選択(4) is 0, the method goes straight
                    ' from here to setting its result to True.
                    FD.基FD02531(gPATH & "\CH02500", NENDO, TCD, HCD)
                End If

                '算数・国語・理科　付
                If 選択(5) = 1 Then
                    '基本02000・付帯データのＣＳＶ出力(01)～(07)
                    FD.基FD0101(gPATH & "\CH02000", NENDO, TCD, HCD)
                    ' 選択(5) covers the supplementary data written by 基FD0101 to 0103 under
                    ' CH02000.
                    FD.基FD0102(gPATH & "\CH02000", NENDO, TCD, HCD)
                    ' 基FD0103 is the last of the three supplementary calls. The one 選択(5) flag
                    ' gates all three, so this method gives no way to request one of them alone.
                    FD.基FD0103(gPATH & "\CH02000", NENDO, TCD, HCD)
                End If

                '体力１
                If 選択(6) = 1 Then
                    '基本07000・体力テスト項目内訳１(01)～(10)
                    FD.基FD0301(gPATH & "\CH07000", NENDO, TCD, HCD)
                    ' 選択(6) covers the first fitness breakdown, 基FD0301 to 0303 under CH07000.
                    FD.基FD0302(gPATH & "\CH07000", NENDO, TCD, HCD)
                    ' The three fitness calls share CH07000 and the one 選択(6) flag. Their names
                    ' use the short 0301 form with no subject prefix, unlike the A結 calls under
                    ' 選択(7) that follow.
                    FD.基FD0303(gPATH & "\CH07000", NENDO, TCD, HCD)
                End If

                '算数A結
                If 選択(7) = 1 Then
                    ' 選択(7) to 選択(10) switch the A結 tables for math, Japanese, social studies and
                    ' science, and 選択(16) switches English. Calls with two numbers pass a block
                    ' from 1 to 4 and then a running position. The six routines 101 to 106 repeat
                    ' in each block, so position = (block - 1) * 6 + routine number. For example,
                    ' block 3 with 基FD021F104 gets (3 - 1) * 6 + 4 = 16. Positions run 1 to 24
                    ' without gaps. Block and position are passed separately and nothing here
                    ' checks that they agree, so adding a routine to the cycle means renumbering
                    ' every later call.
                    FD.基FD021F101(gPATH & "\CH1F100", 1, 1, NENDO, TCD, HCD)
                    ' Each block runs the six routines 101 to 106 in order before the next block
                    ' starts. All six calls for block 1 return before any call receives block 2.
                    ' Within block 1 the position equals the routine number, because (1 - 1) * 6 =
                    ' 0.
                    FD.基FD021F102(gPATH & "\CH1F100", 1, 2, NENDO, TCD, HCD)
                    FD.基FD021F103(gPATH & "\CH1F100", 1, 3, NENDO, TCD, HCD)
                    FD.基FD021F104(gPATH & "\CH1F100", 1, 4, NENDO, TCD, HCD)
                    ' Here 基FD021F105 gets position 5 = (1 - 1) * 6 + 5. The last routine of the
                    ' block, 106, then gets 6.
                    FD.基FD021F105(gPATH & "\CH1F100", 1, 5, NENDO, TCD, HCD)
                    FD.基FD021F106(gPATH & "\CH1F100", 1, 6, NENDO, TCD, HCD)
                    ' From here the same six routine names run again with block 2. By the end of
                    ' this folder 基FD021F101 has been called four times, each time with a
                    ' different pair of block and position.
                    FD.基FD021F101(gPATH & "\CH1F100", 2, 7, NENDO, TCD, HCD)
                    FD.基FD021F102(gPATH & "\CH1F100", 2, 8, NENDO, TCD, HCD)
                    FD.基FD021F103(gPATH & "\CH1F100", 2, 9, NENDO, TCD, HCD)
                    FD.基FD021F104(gPATH & "\CH1F100", 2, 10, NENDO, TCD, HCD)
                    FD.基FD021F105(gPATH & "\CH1F100", 2, 11, NENDO, TCD, HCD)
                    FD.基FD021F106(gPATH & "\CH1F100", 2, 12, NENDO, TCD, HCD)
                    ' Block 3 reuses the same six names. Only the two integer arguments differ
                    ' from the block 2 calls six lines above.
                    FD.基FD021F101(gPATH & "\CH1F100", 3, 13, NENDO, TCD, HCD)
                    FD.基FD021F102(gPATH & "\CH1F100", 3, 14, NENDO, TCD, HCD)
                    FD.基FD021F103(gPATH & "\CH1F100", 3, 15, NENDO, TCD, HCD)
                    FD.基FD021F104(gPATH & "\CH1F100", 3, 16, NENDO, TCD, HCD)
                    FD.基FD021F105(gPATH & "\CH1F100", 3, 17, NENDO, TCD, HCD)
                    ' Position 18 = (3 - 1) * 6 + 6 is the last position of block 3, so block 4
                    ' has to resume at 19.
                    FD.基FD021F106(gPATH & "\CH1F100", 3, 18, NENDO, TCD, HCD)
                    ' Block 4 starts at position 19 = (4 - 1) * 6 + 1, so the first routine of
                    ' each block lands on 1, 7, 13 and 19.
                    FD.基FD021F101(gPATH & "\CH1F100", 4, 19, NENDO, TCD, HCD)
                    ' In block 4, 基FD021F102 gets (4 - 1) * 6 + 2 = 20.
                    FD.基FD021F102(gPATH & "\CH1F100", 4, 20, NENDO, TCD, HCD)
                    FD.基FD021F103(gPATH & "\CH1F100", 4, 21, NENDO, TCD, HCD)
                    FD.基FD021F104(gPATH & "\CH1F100", 4, 22, NENDO, TCD, HCD)
                    FD.基FD021F105(gPATH & "\CH1F100", 4, 23, NENDO, TCD, HCD)
                    ' Position 24 = (4 - 1) * 6 + 6 is the highest value passed in CH1F100. The
                    ' twenty-four numbered calls here are exactly four blocks of six routines.
                    FD.基FD021F106(gPATH & "\CH1F100", 4, 24, NENDO, TCD, HCD)
                    ' The routines 113 to 118 take no block or position and run once each, after
                    ' all four blocks.
                    FD.基FD021F113(gPATH & "\CH1F100", NENDO, TCD, HCD)
                    ' The six calls without numbers receive the same CH1F100 folder as the
                    ' numbered ones. In all, thirty calls target this folder: twenty-four numbered
                    ' and six without numbers. All of them run under the one 選択(7) test.
                    FD.基FD021F114(gPATH & "\CH1F100", NENDO, TCD, HCD)
                    FD.基FD021F115(gPATH & "\CH1F100", NENDO, TCD, HCD)
                    FD.基FD021F116(gPATH & "\CH1F100", NENDO, TCD, HCD)
                    FD.基FD021F117(gPATH & "\CH1F100", NENDO, TCD, HCD)
                    FD.基FD021F118(gPATH & "\CH1F100", NENDO, TCD, HCD)
                    ' 基FD021F201 takes no numbers. The four 基FD021F202 calls that follow use
                    ' positions 2 to 5, one above their block number.
                    FD.基FD021F201(gPATH & "\CH1F200", NENDO, TCD, HCD)
                    ' 基FD021F202 is the only routine in CH1F200 that takes numbers, and it is
                    ' called once per block. 201 before it and 203 after it run once each, so
                    ' CH1F200 gets six calls in all.
                    FD.基FD021F202(gPATH & "\CH1F200", 1, 2, NENDO, TCD, HCD)
                    FD.基FD021F202(gPATH & "\CH1F200", 2, 3, NENDO, TCD, HCD)
                    FD.基FD021F202(gPATH & "\CH1F200", 3, 4, NENDO, TCD, HCD)
                    FD.基FD021F202(gPATH & "\CH1F200", 4, 5, NENDO, TCD, HCD)
                    ' 基FD021F203 runs only after all four 202 calls have returned, and it closes
                    ' the CH1F200 sequence.
                    FD.基FD021F203(gPATH & "\CH1F200", NENDO, TCD, HCD)
                    ' Four routines per block here, so position = (block - 1) * 4 + routine
                    ' number, from 1 to 16. For example, block 4 with 基FD021F302 gets 14.
                    ' 基FD021F305 follows with no numbers.
                    FD.基FD021F301(gPATH & "\CH1F300", 1, 1, NENDO, TCD, HCD)
                    ' For block 1, (1 - 1) * 4 = 0, so the position equals the routine number: 301
                    ' gets 1, and so on up to 304, which gets 4.
                    FD.基FD021F302(gPATH & "\CH1F300", 1, 2, NENDO, TCD, HCD)
                    FD.基FD021F303(gPATH & "\CH1F300", 1, 3, NENDO, TCD, HCD)
                    FD.基FD021F304(gPATH & "\CH1F300", 1, 4, NENDO, TCD, HCD)
                    ' Block 2 starts at (2 - 1) * 4 + 1 = 5, right after block 1 ends at 4.
                    FD.基FD021F301(gPATH & "\CH1F300", 2, 5, NENDO, TCD, HCD)
                    FD.基FD021F302(gPATH & "\CH1F300", 2, 6, NENDO, TCD, HCD)
                    FD.基FD021F303(gPATH & "\CH1F300", 2, 7, NENDO, TCD, HCD)
                    FD.基FD021F304(gPATH & "\CH1F300", 2, 8, NENDO, TCD, HCD)
                    ' Block 3 starts at (3 - 1) * 4 + 1 = 9, right after block 2 ends at 8.
                    FD.基FD021F301(gPATH & "\CH1F300", 3, 9, NENDO, TCD, HCD)
                    FD.基FD021F302(gPATH & "\CH1F300", 3, 10, NENDO, TCD, HCD)
                    FD.基FD021F303(gPATH & "\CH1F300", 3, 11, NENDO, TCD, HCD)
                    FD.基FD021F304(gPATH & "\CH1F300", 3, 12, NENDO, TCD, HCD)
                    ' Block 4 starts at (4 - 1) * 4 + 1 = 13 with 基FD021F301.
                    FD.基FD021F301(gPATH & "\CH1F300", 4, 13, NENDO, TCD, HCD)
                    FD.基FD021F302(gPATH & "\CH1F300", 4, 14, NENDO, TCD, HCD)
                    FD.基FD021F303(gPATH & "\CH1F300", 4, 15, NENDO, TCD, HCD)
                    ' Position 16 = (4 - 1) * 4 + 4 is the last numbered call in CH1F300. The
                    ' sixteen calls are four blocks of four routines.
                    FD.基FD021F304(gPATH & "\CH1F300", 4, 16, NENDO, TCD, HCD)
                    ' 基FD021F305 is called only after all sixteen numbered calls have returned.
                    ' Whenever this section is reached without an exception, it is the last
                    ' CH1F300 call.
                    FD.基FD021F305(gPATH & "\CH1F300", NENDO, TCD, HCD)
                    ' The same six-routine cycle as CH1F100 applies, with positions 1 to 24.
                    FD.基FD021F401(gPATH & "\CH1F400", 1, 1, NENDO, TCD, HCD)
                    FD.基FD021F402(gPATH & "\CH1F400", 1, 2, NENDO, TCD, HCD)
                    FD.基FD021F403(gPATH & "\CH1F400", 1, 3, NENDO, TCD, HCD)
                    FD.基FD021F404(gPATH & "\CH1F400", 1, 4, NENDO, TCD, HCD)
                    FD.基FD021F405(gPATH & "\CH1F400", 1, 5, NENDO, TCD, HCD)
                    ' In block 1, 基FD021F404 gets position 4, because the block 1 offset is zero.
                    FD.基FD021F406(gPATH & "\CH1F400", 1, 6, NENDO, TCD, HCD)
                    FD.基FD021F401(gPATH & "\CH1F400", 2, 7, NENDO, TCD, HCD)
                    FD.基FD021F402(gPATH & "\CH1F400", 2, 8, NENDO, TCD, HCD)
                    FD.基FD021F403(gPATH & "\CH1F400", 2, 9, NENDO, TCD, HCD)
                    FD.基FD021F404(gPATH & "\CH1F400", 2, 10, NENDO, TCD, HCD)
                    FD.基FD021F405(gPATH & "\CH1F400", 2, 11, NENDO, TCD, HCD)
                    FD.基FD021F406(gPATH & "\CH1F400", 2, 12, NENDO, TCD, HCD)
                    ' In block 3 of CH1F400, 基FD021F401 gets (3 - 1) * 6 + 1 = 13, the same
                    ' position the matching call got in CH1F100.
                    FD.基FD021F401(gPATH & "\CH1F400", 3, 13, NENDO, TCD, HCD)
                    FD.基FD021F402(gPATH & "\CH1F400", 3, 14, NENDO, TCD, HCD)
                    FD.基FD021F403(gPATH & "\CH1F400", 3, 15, NENDO, TCD, HCD)
                    FD.基FD021F404(gPATH & "\CH1F400", 3, 16, NENDO, TCD, HCD)
                    FD.基FD021F405(gPATH & "\CH1F400", 3, 17, NENDO, TCD, HCD)
                    FD.基FD021F406(gPATH & "\CH1F400", 3, 18, NENDO, TCD, HCD)
                    ' Block 4 starts at 19 = (4 - 1) * 6 + 1 with 基FD021F401.
                    FD.基FD021F401(gPATH & "\CH1F400", 4, 19, NENDO, TCD, HCD)
                    FD.基FD021F402(gPATH & "\CH1F400", 4, 20, NENDO, TCD, HCD)
                    FD.基FD021F403(gPATH & "\CH1F400", 4, 21, NENDO, TCD, HCD)
                    FD.基FD021F404(gPATH & "\CH1F400", 4, 22, NENDO, TCD, HCD)
                    FD.基FD021F405(gPATH & "\CH1F400", 4, 23, NENDO, TCD, HCD)
                    ' 基FD021F406 with block 4 gets 24, the same last position as 基FD021F106 in
                    ' CH1F100. The two six-routine folders cover the same range.
                    FD.基FD021F406(gPATH & "\CH1F400", 4, 24, NENDO, TCD, HCD)
                    ' Routines 413 to 418 run once each after the 24 numbered calls.
                    FD.基FD021F413(gPATH & "\CH1F400", NENDO, TCD, HCD)
                    ' As in CH1F100, the routines without numbers carry the 400-series names 413
                    ' to 418, and they follow 406 directly in call order.
                    FD.基FD021F414(gPATH & "\CH1F400", NENDO, TCD, HCD)
                    FD.基FD021F415(gPATH & "\CH1F400", NENDO, TCD, HCD)
                    FD.基FD021F416(gPATH & "\CH1F400", NENDO, TCD, HCD)
                    FD.基FD021F417(gPATH & "\CH1F400", NENDO, TCD, HCD)
                    ' 基FD021F418 ends the math A結 section. The 選択(8) test comes next, whatever
                    ' these calls returned.
                    FD.基FD021F418(gPATH & "\CH1F400", NENDO, TCD, HCD)
                End If

                '国語A結
                If 選択(8) = 1 Then
                    ' Japanese uses the same layout as math: the same routine counts and numbering
                    ' in CH2F100 to CH2F400. Only the 022 prefix and the folder digit differ. A
                    ' change to one subject's numbering has to be made in the other by hand.
                    FD.基FD022F101(gPATH & "\CH2F100", 1, 1, NENDO, TCD, HCD)
                    ' Block 1 runs 101 to 106 at positions 1 to 6, exactly as the math calls did
                    ' in CH1F100.
                    FD.基FD022F102(gPATH & "\CH2F100", 1, 2, NENDO, TCD, HCD)
                    FD.基FD022F103(gPATH & "\CH2F100", 1, 3, NENDO, TCD, HCD)
                    FD.基FD022F104(gPATH & "\CH2F100", 1, 4, NENDO, TCD, HCD)
                    FD.基FD022F105(gPATH & "\CH2F100", 1, 5, NENDO, TCD, HCD)
                    FD.基FD022F106(gPATH & "\CH2F100", 1, 6, NENDO, TCD, HCD)
                    ' Block 2 of CH2F100 starts at (2 - 1) * 6 + 1 = 7 with 基FD022F101.
                    FD.基FD022F101(gPATH & "\CH2F100", 2, 7, NENDO, TCD, HCD)
                    FD.基FD022F102(gPATH & "\CH2F100", 2, 8, NENDO, TCD, HCD)
                    FD.基FD022F103(gPATH & "\CH2F100", 2, 9, NENDO, TCD, HCD)
                    FD.基FD022F104(gPATH & "\CH2F100", 2, 10, NENDO, TCD, HCD)
                    FD.基FD022F105(gPATH & "\CH2F100", 2, 11, NENDO, TCD, HCD)
                    FD.基FD022F106(gPATH & "\CH2F100", 2, 12, NENDO, TCD, HCD)
                    ' In block 3 of CH2F100, 基FD022F101 gets (3 - 1) * 6 + 1 = 13, and the block
                    ' ends at 18 with 基FD022F106.
                    FD.基FD022F101(gPATH & "\CH2F100", 3, 13, NENDO, TCD, HCD)
                    FD.基FD022F102(gPATH & "\CH2F100", 3, 14, NENDO, TCD, HCD)
                    FD.基FD022F103(gPATH & "\CH2F100", 3, 15, NENDO, TCD, HCD)
                    FD.基FD022F104(gPATH & "\CH2F100", 3, 16, NENDO, TCD, HCD)
                    FD.基FD022F105(gPATH & "\CH2F100", 3, 17, NENDO, TCD, HCD)
                    FD.基FD022F106(gPATH & "\CH2F100", 3, 18, NENDO, TCD, HCD)
                    ' In block 4, 基FD022F101 gets 19, and the block runs up to 24.
                    FD.基FD022F101(gPATH & "\CH2F100", 4, 19, NENDO, TCD, HCD)
                    FD.基FD022F102(gPATH & "\CH2F100", 4, 20, NENDO, TCD, HCD)
                    FD.基FD022F103(gPATH & "\CH2F100", 4, 21, NENDO, TCD, HCD)
                    FD.基FD022F104(gPATH & "\CH2F100", 4, 22, NENDO, TCD, HCD)
                    FD.基FD022F105(gPATH & "\CH2F100", 4, 23, NENDO, TCD, HCD)
                    FD.基FD022F106(gPATH & "\CH2F100", 4, 24, NENDO, TCD, HCD)
                    ' The calls 113 to 118, which take no numbers, follow position 24 here just as
                    ' they do in CH1F100, so both subjects place their numbered calls first.
                    FD.基FD022F113(gPATH & "\CH2F100", NENDO, TCD, HCD)
                    FD.基FD022F114(gPATH & "\CH2F100", NENDO, TCD, HCD)
                    FD.基FD022F115(gPATH & "\CH2F100", NENDO, TCD, HCD)
                    FD.基FD022F116(gPATH & "\CH2F100", NENDO, TCD, HCD)
                    FD.基FD022F117(gPATH & "\CH2F100", NENDO, TCD, HCD)
                    FD.基FD022F118(gPATH & "\CH2F100", NENDO, TCD, HCD)
                    ' CH2F200 keeps the F200 shape: 基FD022F201 once, four 基FD022F202 calls with
                    ' positions 2 to 5, then 基FD022F203 once.
                    FD.基FD022F201(gPATH & "\CH2F200", NENDO, TCD, HCD)
                    FD.基FD022F202(gPATH & "\CH2F200", 1, 2, NENDO, TCD, HCD)
                    FD.基FD022F202(gPATH & "\CH2F200", 2, 3, NENDO, TCD, HCD)
                    FD.基FD022F202(gPATH & "\CH2F200", 3, 4, NENDO, TCD, HCD)
                    FD.基FD022F202(gPATH & "\CH2F200", 4, 5, NENDO, TCD, HCD)
                    FD.基FD022F203(gPATH & "\CH2F200", NENDO, TCD, HCD)
                    ' This is the four-routine cycle, as in CH1F300. Block 2 with 基FD022F303 gets
                    ' (2 - 1) * 4 + 3 = 7.
                    FD.基FD022F301(gPATH & "\CH2F300", 1, 1, NENDO, TCD, HCD)
                    ' In block 1, 基FD022F302 gets position 2, because the block 1 offset is zero.
                    FD.基FD022F302(gPATH & "\CH2F300", 1, 2, NENDO, TCD, HCD)
                    FD.基FD022F303(gPATH & "\CH2F300", 1, 3, NENDO, TCD, HCD)
                    FD.基FD022F304(gPATH & "\CH2F300", 1, 4, NENDO, TCD, HCD)
                    FD.基FD022F301(gPATH & "\CH2F300", 2, 5, NENDO, TCD, HCD)
                    FD.基FD022F302(gPATH & "\CH2F300", 2, 6, NENDO, TCD, HCD)
                    FD.基FD022F303(gPATH & "\CH2F300", 2, 7, NENDO, TCD, HCD)
                    FD.基FD022F304(gPATH & "\CH2F300", 2, 8, NENDO, TCD, HCD)
                    FD.基FD022F301(gPATH & "\CH2F300", 3, 9, NENDO, TCD, HCD)
                    FD.基FD022F302(gPATH & "\CH2F300", 3, 10, NENDO, TCD, HCD)
                    FD.基FD022F303(gPATH & "\CH2F300", 3, 11, NENDO, TCD, HCD)
                    FD.基FD022F304(gPATH & "\CH2F300", 3, 12, NENDO, TCD, HCD)
                    ' Block 4 of CH2F300 starts at (4 - 1) * 4 + 1 = 13.
                    FD.基FD022F301(gPATH & "\CH2F300", 4, 13, NENDO, TCD, HCD)
                    FD.基FD022F302(gPATH & "\CH2F300", 4, 14, NENDO, TCD, HCD)
                    FD.基FD022F303(gPATH & "\CH2F300", 4, 15, NENDO, TCD, HCD)
                    FD.基FD022F304(gPATH & "\CH2F300", 4, 16, NENDO, TCD, HCD)
                    ' 基FD022F305 runs once after position 16, in the same place 基FD021F305 takes
                    ' in CH1F300.
                    FD.基FD022F305(gPATH & "\CH2F300", NENDO, TCD, HCD)
                    ' This is the six-routine cycle again. Block 4 with 基FD022F401 gets (4 - 1) *
                    ' 6 + 1 = 19.
                    FD.基FD022F401(gPATH & "\CH2F400", 1, 1, NENDO, TCD, HCD)
                    FD.基FD022F402(gPATH & "\CH2F400", 1, 2, NENDO, TCD, HCD)
                    FD.基FD022F403(gPATH & "\CH2F400", 1, 3, NENDO, TCD, HCD)
                    ' In block 1, 基FD022F404 gets position 4. Block 2 will begin at 7.
                    FD.基FD022F404(gPATH & "\CH2F400", 1, 4, NENDO, TCD, HCD)
                    FD.基FD022F405(gPATH & "\CH2F400", 1, 5, NENDO, TCD, HCD)
                    FD.基FD022F406(gPATH & "\CH2F400", 1, 6, NENDO, TCD, HCD)
                    FD.基FD022F401(gPATH & "\CH2F400", 2, 7, NENDO, TCD, HCD)
                    FD.基FD022F402(gPATH & "\CH2F400", 2, 8, NENDO, TCD, HCD)
                    FD.基FD022F403(gPATH & "\CH2F400", 2, 9, NENDO, TCD, HCD)
                    FD.基FD022F404(gPATH & "\CH2F400", 2, 10, NENDO, TCD, HCD)
                    FD.基FD022F405(gPATH & "\CH2F400", 2, 11, NENDO, TCD, HCD)
                    FD.基FD022F406(gPATH & "\CH2F400", 2, 12, NENDO, TCD, HCD)
                    ' Block 3 of CH2F400 starts at (3 - 1) * 6 + 1 = 13.
                    FD.基FD022F401(gPATH & "\CH2F400", 3, 13, NENDO, TCD, HCD)
                    FD.基FD022F402(gPATH & "\CH2F400", 3, 14, NENDO, TCD, HCD)
                    FD.基FD022F403(gPATH & "\CH2F400", 3, 15, NENDO, TCD, HCD)
                    FD.基FD022F404(gPATH & "\CH2F400", 3, 16, NENDO, TCD, HCD)
                    FD.基FD022F405(gPATH & "\CH2F400", 3, 17, NENDO, TCD, HCD)
                    FD.基FD022F406(gPATH & "\CH2F400", 3, 18, NENDO, TCD, HCD)
                    ' Block 4 of CH2F400 covers positions 19 to 24. 基FD022F404 here gets (4 - 1) *
                    ' 6 + 4 = 22.
                    FD.基FD022F401(gPATH & "\CH2F400", 4, 19, NENDO, TCD, HCD)
                    FD.基FD022F402(gPATH & "\CH2F400", 4, 20, NENDO, TCD, HCD)
                    FD.基FD022F403(gPATH & "\CH2F400", 4, 21, NENDO, TCD, HCD)
                    FD.基FD022F404(gPATH & "\CH2F400", 4, 22, NENDO, TCD, HCD)
                    FD.基FD022F405(gPATH & "\CH2F400", 4, 23, NENDO, TCD, HCD)
                    FD.基FD022F406(gPATH & "\CH2F400", 4, 24, NENDO, TCD, HCD)
                    ' CH2F400 closes with 413 to 418, the same six calls without numbers as
                    ' CH1F400.
                    FD.基FD022F413(gPATH & "\CH2F400", NENDO, TCD, HCD)
                    FD.基FD022F414(gPATH & "\CH2F400", NENDO, TCD, HCD)
                    FD.基FD022F415(gPATH & "\CH2F400", NENDO, TCD, HCD)
                    FD.基FD022F416(gPATH & "\CH2F400", NENDO, TCD, HCD)
                    FD.基FD022F417(gPATH & "\CH2F400", NENDO, TCD, HCD)
                    ' 基FD022F418 ends the Japanese A結 section. The social studies flag, 選択(9), is
                    ' tested next.
                    FD.基FD022F418(gPATH & "\CH2F400", NENDO, TCD, HCD)
                End If

                '社会A結
                If 選択(9) = 1 Then
                    ' Social studies cycles only two routines per block, so position = (block - 1)
                    ' * 2 + routine number, from 1 to 8. For example, block 3 with 基FD023F102 gets
                    ' 6. The same two-per-block numbering applies in CH3F300 and CH3F400.
                    FD.基FD023F101(gPATH & "\CH3F100", 1, 1, NENDO, TCD, HCD)
                    ' For block 1 the two routines get positions 1 and 2. For block 4 they get (4
                    ' - 1) * 2 + 1 = 7 and (4 - 1) * 2 + 2 = 8.
                    FD.基FD023F102(gPATH & "\CH3F100", 1, 2, NENDO, TCD, HCD)
                    FD.基FD023F101(gPATH & "\CH3F100", 2, 3, NENDO, TCD, HCD)
                    FD.基FD023F102(gPATH & "\CH3F100", 2, 4, NENDO, TCD, HCD)
                    ' Block 3 begins at (3 - 1) * 2 + 1 = 5 with 基FD023F101.
                    FD.基FD023F101(gPATH & "\CH3F100", 3, 5, NENDO, TCD, HCD)
                    FD.基FD023F102(gPATH & "\CH3F100", 3, 6, NENDO, TCD, HCD)
                    FD.基FD023F101(gPATH & "\CH3F100", 4, 7, NENDO, TCD, HCD)
                    FD.基FD023F102(gPATH & "\CH3F100", 4, 8, NENDO, TCD, HCD)
                    ' 基FD023F105 and 基FD023F106 run once each, without numbers, and only after all
                    ' eight numbered CH3F100 calls have returned.
                    FD.基FD023F105(gPATH & "\CH3F100", NENDO, TCD, HCD)
                    FD.基FD023F106(gPATH & "\CH3F100", NENDO, TCD, HCD)
                    ' 基FD023F201 takes no numbers. The 202 calls then use positions 2 to 5, as in
                    ' math and Japanese.
                    FD.基FD023F201(gPATH & "\CH3F200", NENDO, TCD, HCD)
                    ' The F202 positions do not come from the two-per-block formula used in
                    ' CH3F100. That formula would give (b - 1) * 2 + 2, or 2, 4, 6 and 8, for
                    ' blocks 1 to 4, but the calls pass 2, 3, 4 and 5.
                    FD.基FD023F202(gPATH & "\CH3F200", 1, 2, NENDO, TCD, HCD)
                    FD.基FD023F202(gPATH & "\CH3F200", 2, 3, NENDO, TCD, HCD)
                    FD.基FD023F202(gPATH & "\CH3F200", 3, 4, NENDO, TCD, HCD)
                    FD.基FD023F202(gPATH & "\CH3F200", 4, 5, NENDO, TCD, HCD)
                    FD.基FD023F203(gPATH & "\CH3F200", NENDO, TCD, HCD)
                    ' CH3F300 uses the two-per-block numbering, so 基FD023F301 with block 2 gets (2
                    ' - 1) * 2 + 1 = 3.
                    FD.基FD023F301(gPATH & "\CH3F300", 1, 1, NENDO, TCD, HCD)
                    FD.基FD023F302(gPATH & "\CH3F300", 1, 2, NENDO, TCD, HCD)
                    FD.基FD023F301(gPATH & "\CH3F300", 2, 3, NENDO, TCD, HCD)
                    FD.基FD023F302(gPATH & "\CH3F300", 2, 4, NENDO, TCD, HCD)
                    ' In block 4 of CH3F300, 基FD023F301 gets (4 - 1) * 2 + 1 = 7.
                    FD.基FD023F301(gPATH & "\CH3F300", 3, 5, NENDO, TCD, HCD)
                    FD.基FD023F302(gPATH & "\CH3F300", 3, 6, NENDO, TCD, HCD)
                    FD.基FD023F301(gPATH & "\CH3F300", 4, 7, NENDO, TCD, HCD)
                    FD.基FD023F302(gPATH & "\CH3F300", 4, 8, NENDO, TCD, HCD)
                    ' 基FD023F303 runs once, after all eight numbered CH3F300 calls.
                    FD.基FD023F303(gPATH & "\CH3F300", NENDO, TCD, HCD)
                    ' In CH3F400, block 4 with 基FD023F402 gets (4 - 1) * 2 + 2 = 8, the last
                    ' numbered position.
                    FD.基FD023F401(gPATH & "\CH3F400", 1, 1, NENDO, TCD, HCD)
                    FD.基FD023F402(gPATH & "\CH3F400", 1, 2, NENDO, TCD, HCD)
                    FD.基FD023F401(gPATH & "\CH3F400", 2, 3, NENDO, TCD, HCD)
                    FD.基FD023F402(gPATH & "\CH3F400", 2, 4, NENDO, TCD, HCD)
                    ' Block 3 of CH3F400 passes positions 5 and 6.
                    FD.基FD023F401(gPATH & "\CH3F400", 3, 5, NENDO, TCD, HCD)
                    FD.基FD023F402(gPATH & "\CH3F400", 3, 6, NENDO, TCD, HCD)
                    FD.基FD023F401(gPATH & "\CH3F400", 4, 7, NENDO, TCD, HCD)
                    FD.基FD023F402(gPATH & "\CH3F400", 4, 8, NENDO, TCD, HCD)
                    ' CH3F400 closes with two routines without numbers, 403 and 404, where CH3F300
                    ' closes with one.
                    FD.基FD023F403(gPATH & "\CH3F400", NENDO, TCD, HCD)
                    ' 基FD023F404 ends the social studies A結 section. The English A結 flag, 選択(16),
                    ' is tested next, before science A結 under 選択(10).
                    FD.基FD023F404(gPATH & "\CH3F400", NENDO, TCD, HCD)
                End If

                '英語A結
                If 選択(16) = 1 Then
                    ' English uses the math layout in CH4F100, CH4F200 and CH4F400, but CH4F300
                    ' cycles five routines instead of four.
                    FD.基FD024F101(gPATH & "\CH4F100", 1, 1, NENDO, TCD, HCD)
                    ' CH4F100 carries twenty-four numbered calls, as CH1F100 does. 基FD024F106 in
                    ' block 4 gets (4 - 1) * 6 + 6 = 24.
                    FD.基FD024F102(gPATH & "\CH4F100", 1, 2, NENDO, TCD, HCD)
                    FD.基FD024F103(gPATH & "\CH4F100", 1, 3, NENDO, TCD, HCD)
                    FD.基FD024F104(gPATH & "\CH4F100", 1, 4, NENDO, TCD, HCD)
                    FD.基FD024F105(gPATH & "\CH4F100", 1, 5, NENDO, TCD, HCD)
                    FD.基FD024F106(gPATH & "\CH4F100", 1, 6, NENDO, TCD, HCD)
                    ' Block 2 starts at (2 - 1) * 6 + 1 = 7.
                    FD.基FD024F101(gPATH & "\CH4F100", 2, 7, NENDO, TCD, HCD)
                    FD.基FD024F102(gPATH & "\CH4F100", 2, 8, NENDO, TCD, HCD)
                    FD.基FD024F103(gPATH & "\CH4F100", 2, 9, NENDO, TCD, HCD)
                    FD.基FD024F104(gPATH & "\CH4F100", 2, 10, NENDO, TCD, HCD)
                    FD.基FD024F105(gPATH & "\CH4F100", 2, 11, NENDO, TCD, HCD)
                    FD.基FD024F106(gPATH & "\CH4F100", 2, 12, NENDO, TCD, HCD)
                    ' Block 3 of CH4F100 starts at (3 - 1) * 6 + 1 = 13 with 基FD024F101.
                    FD.基FD024F101(gPATH & "\CH4F100", 3, 13, NENDO, TCD, HCD)
                    FD.基FD024F102(gPATH & "\CH4F100", 3, 14, NENDO, TCD, HCD)
                    FD.基FD024F103(gPATH & "\CH4F100", 3, 15, NENDO, TCD, HCD)
                    FD.基FD024F104(gPATH & "\CH4F100", 3, 16, NENDO, TCD, HCD)
                    FD.基FD024F105(gPATH & "\CH4F100", 3, 17, NENDO, TCD, HCD)
                    FD.基FD024F106(gPATH & "\CH4F100", 3, 18, NENDO, TCD, HCD)
                    ' Block 4 starts at 19 with 基FD024F101.
                    FD.基FD024F101(gPATH & "\CH4F100", 4, 19, NENDO, TCD, HCD)
                    FD.基FD024F102(gPATH & "\CH4F100", 4, 20, NENDO, TCD, HCD)
                    FD.基FD024F103(gPATH & "\CH4F100", 4, 21, NENDO, TCD, HCD)
                    FD.基FD024F104(gPATH & "\CH4F100", 4, 22, NENDO, TCD, HCD)
                    FD.基FD024F105(gPATH & "\CH4F100", 4, 23, NENDO, TCD, HCD)
                    FD.基FD024F106(gPATH & "\CH4F100", 4, 24, NENDO, TCD, HCD)
                    ' The six routines 113 to 118 run once each after position 24, in the same
                    ' place as in the math and Japanese F100 folders.
                    FD.基FD024F113(gPATH & "\CH4F100", NENDO, TCD, HCD)
                    FD.基FD024F114(gPATH & "\CH4F100", NENDO, TCD, HCD)
                    FD.基FD024F115(gPATH & "\CH4F100", NENDO, TCD, HCD)
                    FD.基FD024F116(gPATH & "\CH4F100", NENDO, TCD, HCD)
                    FD.基FD024F117(gPATH & "\CH4F100", NENDO, TCD, HCD)
                    FD.基FD024F118(gPATH & "\CH4F100", NENDO, TCD, HCD)
                    ' This follows the same F201/F202 pattern: one call without numbers, then
                    ' positions 2 to 5 for blocks 1 to 4.
                    FD.基FD024F201(gPATH & "\CH4F200", NENDO, TCD, HCD)
                    FD.基FD024F202(gPATH & "\CH4F200", 1, 2, NENDO, TCD, HCD)
                    FD.基FD024F202(gPATH & "\CH4F200", 2, 3, NENDO, TCD, HCD)
                    FD.基FD024F202(gPATH & "\CH4F200", 3, 4, NENDO, TCD, HCD)
                    FD.基FD024F202(gPATH & "\CH4F200", 4, 5, NENDO, TCD, HCD)
                    ' 基FD024F203 closes CH4F200, and it runs only after all four 202 calls have
                    ' returned.
                    FD.基FD024F203(gPATH & "\CH4F200", NENDO, TCD, HCD)
                    ' Five routines per block, so position = (block - 1) * 5 + routine number,
                    ' from 1 to 20. For example, block 2 with 基FD024F301 gets 6. The closing
                    ' routine here is 306, not 305.
                    FD.基FD024F301(gPATH & "\CH4F300", 1, 1, NENDO, TCD, HCD)
                    ' Every call in this folder must use the five-routine formula. Applying the
                    ' four-routine formula to block 2 would give (2 - 1) * 4 + 1 = 5 for
                    ' 基FD024F301, but the call passes 6. Copying numbers from CH1F300 or CH2F300
                    ' into this folder would shift every position after block 1.
                    FD.基FD024F302(gPATH & "\CH4F300", 1, 2, NENDO, TCD, HCD)
                    FD.基FD024F303(gPATH & "\CH4F300", 1, 3, NENDO, TCD, HCD)
                    FD.基FD024F304(gPATH & "\CH4F300", 1, 4, NENDO, TCD, HCD)
                    FD.基FD024F305(gPATH & "\CH4F300", 1, 5, NENDO, TCD, HCD)
                    ' 基FD024F301 with block 2 gets (2 - 1) * 5 + 1 = 6.
                    FD.基FD024F301(gPATH & "\CH4F300", 2, 6, NENDO, TCD, HCD)
                    FD.基FD024F302(gPATH & "\CH4F300", 2, 7, NENDO, TCD, HCD)
                    FD.基FD024F303(gPATH & "\CH4F300", 2, 8, NENDO, TCD, HCD)
                    FD.基FD024F304(gPATH & "\CH4F300", 2, 9, NENDO, TCD, HCD)
                    FD.基FD024F305(gPATH & "\CH4F300", 2, 10, NENDO, TCD, HCD)
                    ' Block 3 starts at (3 - 1) * 5 + 1 = 11 and ends at 15 with 基FD024F305.
                    FD.基FD024F301(gPATH & "\CH4F300", 3, 11, NENDO, TCD, HCD)
                    FD.基FD024F302(gPATH & "\CH4F300", 3, 12, NENDO, TCD, HCD)
                    FD.基FD024F303(gPATH & "\CH4F300", 3, 13, NENDO, TCD, HCD)
                    FD.基FD024F304(gPATH & "\CH4F300", 3, 14, NENDO, TCD, HCD)
                    FD.基FD024F305(gPATH & "\CH4F300", 3, 15, NENDO, TCD, HCD)
                    ' Block 4 starts at (4 - 1) * 5 + 1 = 16.
                    FD.基FD024F301(gPATH & "\CH4F300", 4, 16, NENDO, TCD, HCD)
                    FD.基FD024F302(gPATH & "\CH4F300", 4, 17, NENDO, TCD, HCD)
                    FD.基FD024F303(gPATH & "\CH4F300", 4, 18, NENDO, TCD, HCD)
                    FD.基FD024F304(gPATH & "\CH4F300", 4, 19, NENDO, TCD, HCD)
                    ' Position 20 = (4 - 1) * 5 + 5 is the last numbered call. The twenty calls
                    ' are four blocks of five routines.
                    FD.基FD024F305(gPATH & "\CH4F300", 4, 20, NENDO, TCD, HCD)
                    ' 基FD024F306 is called only after all twenty numbered calls have returned.
                    FD.基FD024F306(gPATH & "\CH4F300", NENDO, TCD, HCD)
                    ' CH4F400 returns to six routines per block, with positions 1 to 24, followed
                    ' by 413 to 418.
                    FD.基FD024F401(gPATH & "\CH4F400", 1, 1, NENDO, TCD, HCD)
                    ' CH4F400 starts block 1 at position 1. Its positions run from 1 to 24, as in
                    ' CH1F400 and CH2F400.
                    FD.基FD024F402(gPATH & "\CH4F400", 1, 2, NENDO, TCD, HCD)
                    FD.基FD024F403(gPATH & "\CH4F400", 1, 3, NENDO, TCD, HCD)
                    FD.基FD024F404(gPATH & "\CH4F400", 1, 4, NENDO, TCD, HCD)
                    FD.基FD024F405(gPATH & "\CH4F400", 1, 5, NENDO, TCD, HCD)
                    FD.基FD024F406(gPATH & "\CH4F400", 1, 6, NENDO, TCD, HCD)
                    ' Block 2 of CH4F400 starts at 7.
                    FD.基FD024F401(gPATH & "\CH4F400", 2, 7, NENDO, TCD, HCD)
                    FD.基FD024F402(gPATH & "\CH4F400", 2, 8, NENDO, TCD, HCD)
                    FD.基FD024F403(gPATH & "\CH4F400", 2, 9, NENDO, TCD, HCD)
                    FD.基FD024F404(gPATH & "\CH4F400", 2, 10, NENDO, TCD, HCD)
                    FD.基FD024F405(gPATH & "\CH4F400", 2, 11, NENDO, TCD, HCD)
                    FD.基FD024F406(gPATH & "\CH4F400", 2, 12, NENDO, TCD, HCD)
                    ' Block 3 of CH4F400 begins at position 13, so 基FD024F403 here gets (3 - 1) *
                    ' 6 + 3 = 15.
                    FD.基FD024F401(gPATH & "\CH4F400", 3, 13, NENDO, TCD, HCD)
                    FD.基FD024F402(gPATH & "\CH4F400", 3, 14, NENDO, TCD, HCD)
                    FD.基FD024F403(gPATH & "\CH4F400", 3, 15, NENDO, TCD, HCD)
                    FD.基FD024F404(gPATH & "\CH4F400", 3, 16, NENDO, TCD, HCD)
                    FD.基FD024F405(gPATH & "\CH4F400", 3, 17, NENDO, TCD, HCD)
                    FD.基FD024F406(gPATH & "\CH4F400", 3, 18, NENDO, TCD, HCD)
                    ' Block 4 begins at 19 = (4 - 1) * 6 + 1.
                    FD.基FD024F401(gPATH & "\CH4F400", 4, 19, NENDO, TCD, HCD)
                    FD.基FD024F402(gPATH & "\CH4F400", 4, 20, NENDO, TCD, HCD)
                    FD.基FD024F403(gPATH & "\CH4F400", 4, 21, NENDO, TCD, HCD)
                    FD.基FD024F404(gPATH & "\CH4F400", 4, 22, NENDO, TCD, HCD)
                    FD.基FD024F405(gPATH & "\CH4F400", 4, 23, NENDO, TCD, HCD)
                    FD.基FD024F406(gPATH & "\CH4F400", 4, 24, NENDO, TCD, HCD)
                    ' The CH4F400 calls 413 to 418, which take no numbers, follow position 24, as
                    ' in CH1F400 and CH2F400.
                    FD.基FD024F413(gPATH & "\CH4F400", NENDO, TCD, HCD)
                    FD.基FD024F414(gPATH & "\CH4F400", NENDO, TCD, HCD)
                    FD.基FD024F415(gPATH & "\CH4F400", NENDO, TCD, HCD)
                    FD.基FD024F416(gPATH & "\CH4F400", NENDO, TCD, HCD)
                    FD.基FD024F417(gPATH & "\CH4F400", NENDO, TCD, HCD)
                    ' 基FD024F418 ends the English A結 section. Science A結 under 選択(10) comes next,
                    ' even though its flag index is lower than 16.
                    FD.基FD024F418(gPATH & "\CH4F400", NENDO, TCD, HCD)
                End If

                '理科A結
                If 選択(10) = 1 Then
                    ' Science A結 passes only a block, 1 to 4, with no running position. 基FD025F101
                    ' is the only routine repeated per block.
                    FD.基FD025F101(gPATH & "\CH5F100", 1, NENDO, TCD, HCD)
                    ' The block integer is the only argument that differs among these four calls.
                    ' No position is passed, so 基FD025F101 gets no running count from this method,
                    ' and adding a call would need no renumbering.
                    FD.基FD025F101(gPATH & "\CH5F100", 2, NENDO, TCD, HCD)
                    FD.基FD025F101(gPATH & "\CH5F100", 3, NENDO, TCD, HCD)
                    FD.基FD025F101(gPATH & "\CH5F100", 4, NENDO, TCD, HCD)
                    ' 基FD025F102 runs once after the four blocks, without a block number.
                    FD.基FD025F102(gPATH & "\CH5F100", NENDO, TCD, HCD)
                    ' The CH5F200 routines 201 to 244 take no block or position, and each runs
                    ' once.
                    FD.基FD025F201(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    ' CH5F200 holds forty-four calls that take no numbers, 201 to 244. This is the
                    ' longest run of such calls in this method, and all of them are gated by the
                    ' same 選択(10) flag as the CH5F100 calls above.
                    FD.基FD025F202(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F203(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F204(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    ' Each call gets only the folder, the year and the two codes. Moving a line
                    ' changes when it runs, but not what it receives.
                    FD.基FD025F205(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F206(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F207(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F208(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F209(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F210(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F211(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F212(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    ' Like the rest of this method, these calls read no return value. A routine in
                    ' the middle of the run that reports failure without throwing does not stop
                    ' 基FD025F244.
                    FD.基FD025F213(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F214(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F215(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F216(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F217(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F218(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F219(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F220(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F221(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F222(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    ' These calls take no block or position, so adding or removing one changes no
                    ' argument in the calls beside it, unlike the numbered folders.
                    FD.基FD025F223(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F224(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F225(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F226(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F227(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F228(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F229(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F230(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F231(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F232(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    ' A throw from any CH5F200 call skips the rest of this list and every
                    ' continuation section after it.
                    FD.基FD025F233(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F234(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F235(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F236(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F237(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F238(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F239(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F240(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F241(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F242(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    FD.基FD025F243(gPATH & "\CH5F200", NENDO, TCD, HCD)
                    ' 基FD025F244 ends the science A結 section. The math continuation flag, 選択(11),
                    ' is tested next.
                    FD.基FD025F244(gPATH & "\CH5F200", NENDO, TCD, HCD)
                End If

                '算数A継
                If 選択(11) = 1 Then
                    ' The continuation tables repeat the A結 layout routine for routine. The names
                    ' carry 続, and the folders are F500 to F800 in place of F100 to F400.
                    ' Numbering uses the same formulas: 1 to 24 for six-routine cycles and 1 to 16
                    ' for four-routine cycles.
                    FD.基FD021F1続01(gPATH & "\CH1F500", 1, 1, NENDO, TCD, HCD)
                    ' The first six continuation calls cover block 1, positions 1 to 6, just as
                    ' the first six calls in CH1F100 do.
                    FD.基FD021F1続02(gPATH & "\CH1F500", 1, 2, NENDO, TCD, HCD)
                    FD.基FD021F1続03(gPATH & "\CH1F500", 1, 3, NENDO, TCD, HCD)
                    FD.基FD021F1続04(gPATH & "\CH1F500", 1, 4, NENDO, TCD, HCD)
                    FD.基FD021F1続05(gPATH & "\CH1F500", 1, 5, NENDO, TCD, HCD)
                    FD.基FD021F1続06(gPATH & "\CH1F500", 1, 6, NENDO, TCD, HCD)
                    ' Block 2 of CH1F500 starts at (2 - 1) * 6 + 1 = 7.
                    FD.基FD021F1続01(gPATH & "\CH1F500", 2, 7, NENDO, TCD, HCD)
                    FD.基FD021F1続02(gPATH & "\CH1F500", 2, 8, NENDO, TCD, HCD)
                    FD.基FD021F1続03(gPATH & "\CH1F500", 2, 9, NENDO, TCD, HCD)
                    FD.基FD021F1続04(gPATH & "\CH1F500", 2, 10, NENDO, TCD, HCD)
                    FD.基FD021F1続05(gPATH & "\CH1F500", 2, 11, NENDO, TCD, HCD)
                    FD.基FD021F1続06(gPATH & "\CH1F500", 2, 12, NENDO, TCD, HCD)
                    ' Block 3 of CH1F500 starts at (3 - 1) * 6 + 1 = 13 with 基FD021F1続01.
                    FD.基FD021F1続01(gPATH & "\CH1F500", 3, 13, NENDO, TCD, HCD)
                    FD.基FD021F1続02(gPATH & "\CH1F500", 3, 14, NENDO, TCD, HCD)
                    FD.基FD021F1続03(gPATH & "\CH1F500", 3, 15, NENDO, TCD, HCD)
                    FD.基FD021F1続04(gPATH & "\CH1F500", 3, 16, NENDO, TCD, HCD)
                    FD.基FD021F1続05(gPATH & "\CH1F500", 3, 17, NENDO, TCD, HCD)
                    FD.基FD021F1続06(gPATH & "\CH1F500", 3, 18, NENDO, TCD, HCD)
                    ' Block 4 starts at 19. 基FD021F1続06 here gets the last position, 24.
                    FD.基FD021F1続01(gPATH & "\CH1F500", 4, 19, NENDO, TCD, HCD)
                    FD.基FD021F1続02(gPATH & "\CH1F500", 4, 20, NENDO, TCD, HCD)
                    FD.基FD021F1続03(gPATH & "\CH1F500", 4, 21, NENDO, TCD, HCD)
                    FD.基FD021F1続04(gPATH & "\CH1F500", 4, 22, NENDO, TCD, HCD)
                    FD.基FD021F1続05(gPATH & "\CH1F500", 4, 23, NENDO, TCD, HCD)
                    FD.基FD021F1続06(gPATH & "\CH1F500", 4, 24, NENDO, TCD, HCD)
                    ' The 続13 to 続18 routines run once each without numbers, matching 113 to 118
                    ' in the A結 section.
                    FD.基FD021F1続13(gPATH & "\CH1F500", NENDO, TCD, HCD)
                    ' All thirty CH1F500 calls, twenty-four numbered and six without numbers,
                    ' receive the same folder string.
                    FD.基FD021F1続14(gPATH & "\CH1F500", NENDO, TCD, HCD)
                    FD.基FD021F1続15(gPATH & "\CH1F500", NENDO, TCD, HCD)
                    FD.基FD021F1続16(gPATH & "\CH1F500", NENDO, TCD, HCD)
                    FD.基FD021F1続17(gPATH & "\CH1F500", NENDO, TCD, HCD)
                    FD.基FD021F1続18(gPATH & "\CH1F500", NENDO, TCD, HCD)
                    ' 基FD021F2続01 targets CH1F600, so the second continuation folder follows
                    ' CH1F500 in the same way CH1F200 follows CH1F100.
                    FD.基FD021F2続01(gPATH & "\CH1F600", NENDO, TCD, HCD)
                    ' As in the A結 section, 基FD021F2続01 takes no numbers and the 02 calls use
                    ' positions 2 to 5.
                    FD.基FD021F2続02(gPATH & "\CH1F600", 1, 2, NENDO, TCD, HCD)
                    FD.基FD021F2続02(gPATH & "\CH1F600", 2, 3, NENDO, TCD, HCD)
                    FD.基FD021F2続02(gPATH & "\CH1F600", 3, 4, NENDO, TCD, HCD)
                    FD.基FD021F2続02(gPATH & "\CH1F600", 4, 5, NENDO, TCD, HCD)
                    ' 基FD021F2続03 runs once, after all four 続02 calls, and closes CH1F600 with six
                    ' calls in all.
                    FD.基FD021F2続03(gPATH & "\CH1F600", NENDO, TCD, HCD)
                    ' Four-routine cycle: block 3 with 基FD021F3続02 gets (3 - 1) * 4 + 2 = 10.
                    FD.基FD021F3続01(gPATH & "\CH1F700", 1, 1, NENDO, TCD, HCD)
                    FD.基FD021F3続02(gPATH & "\CH1F700", 1, 2, NENDO, TCD, HCD)
                    FD.基FD021F3続03(gPATH & "\CH1F700", 1, 3, NENDO, TCD, HCD)
                    FD.基FD021F3続04(gPATH & "\CH1F700", 1, 4, NENDO, TCD, HCD)
                    ' Block 2 of CH1F700 starts at (2 - 1) * 4 + 1 = 5.
                    FD.基FD021F3続01(gPATH & "\CH1F700", 2, 5, NENDO, TCD, HCD)
                    FD.基FD021F3続02(gPATH & "\CH1F700", 2, 6, NENDO, TCD, HCD)
                    FD.基FD021F3続03(gPATH & "\CH1F700", 2, 7, NENDO, TCD, HCD)
                    FD.基FD021F3続04(gPATH & "\CH1F700", 2, 8, NENDO, TCD, HCD)
                    FD.基FD021F3続01(gPATH & "\CH1F700", 3, 9, NENDO, TCD, HCD)
                    FD.基FD021F3続02(gPATH & "\CH1F700", 3, 10, NENDO, TCD, HCD)
                    FD.基FD021F3続03(gPATH & "\CH1F700", 3, 11, NENDO, TCD, HCD)
                    FD.基FD021F3続04(gPATH & "\CH1F700", 3, 12, NENDO, TCD, HCD)
                    ' Block 4 starts at (4 - 1) * 4 + 1 = 13.
                    FD.基FD021F3続01(gPATH & "\CH1F700", 4, 13, NENDO, TCD, HCD)
                    FD.基FD021F3続02(gPATH & "\CH1F700", 4, 14, NENDO, TCD, HCD)
                    FD.基FD021F3続03(gPATH & "\CH1F700", 4, 15, NENDO, TCD, HCD)
                    FD.基FD021F3続04(gPATH & "\CH1F700", 4, 16, NENDO, TCD, HCD)
                    ' 基FD021F3続05 closes CH1F700 after position 16, in the place 基FD021F305 takes
                    ' in CH1F300.
                    FD.基FD021F3続05(gPATH & "\CH1F700", NENDO, TCD, HCD)
                    ' Six-routine cycle: block 2 with 基FD021F4続05 gets (2 - 1) * 6 + 5 = 11. 続13
                    ' to 続18 then run once each.
                    FD.基FD021F4続01(gPATH & "\CH1F800", 1, 1, NENDO, TCD, HCD)
                    FD.基FD021F4続02(gPATH & "\CH1F800", 1, 2, NENDO, TCD, HCD)
                    FD.基FD021F4続03(gPATH & "\CH1F800", 1, 3, NENDO, TCD, HCD)
                    FD.基FD021F4続04(gPATH & "\CH1F800", 1, 4, NENDO, TCD, HCD)
                    FD.基FD021F4続05(gPATH & "\CH1F800", 1, 5, NENDO, TCD, HCD)
                    FD.基FD021F4続06(gPATH & "\CH1F800", 1, 6, NENDO, TCD, HCD)
                    ' Block 2 of CH1F800 starts at (2 - 1) * 6 + 1 = 7.
                    FD.基FD021F4続01(gPATH & "\CH1F800", 2, 7, NENDO, TCD, HCD)
                    FD.基FD021F4続02(gPATH & "\CH1F800", 2, 8, NENDO, TCD, HCD)
                    FD.基FD021F4続03(gPATH & "\CH1F800", 2, 9, NENDO, TCD, HCD)
                    FD.基FD021F4続04(gPATH & "\CH1F800", 2, 10, NENDO, TCD, HCD)
                    FD.基FD021F4続05(gPATH & "\CH1F800", 2, 11, NENDO, TCD, HCD)
                    FD.基FD021F4続06(gPATH & "\CH1F800", 2, 12, NENDO, TCD, HCD)
                    ' Block 3 of CH1F800 starts at 13.
                    FD.基FD021F4続01(gPATH & "\CH1F800", 3, 13, NENDO, TCD, HCD)
                    FD.基FD021F4続02(gPATH & "\CH1F800", 3, 14, NENDO, TCD, HCD)
                    FD.基FD021F4続03(gPATH & "\CH1F800", 3, 15, NENDO, TCD, HCD)
                    FD.基FD021F4続04(gPATH & "\CH1F800", 3, 16, NENDO, TCD, HCD)
                    FD.基FD021F4続05(gPATH & "\CH1F800", 3, 17, NENDO, TCD, HCD)
                    FD.基FD021F4続06(gPATH & "\CH1F800", 3, 18, NENDO, TCD, HCD)
                    ' Block 4 of CH1F800 covers positions 19 to 24. 基FD021F4続03 here gets (4 - 1)
                    ' * 6 + 3 = 21.
                    FD.基FD021F4続01(gPATH & "\CH1F800", 4, 19, NENDO, TCD, HCD)
                    FD.基FD021F4続02(gPATH & "\CH1F800", 4, 20, NENDO, TCD, HCD)
                    FD.基FD021F4続03(gPATH & "\CH1F800", 4, 21, NENDO, TCD, HCD)
                    FD.基FD021F4続04(gPATH & "\CH1F800", 4, 22, NENDO, TCD, HCD)
                    FD.基FD021F4続05(gPATH & "\CH1F800", 4, 23, NENDO, TCD, HCD)
                    FD.基FD021F4続06(gPATH & "\CH1F800", 4, 24, NENDO, TCD, HCD)
                    FD.基FD021F4続13(gPATH & "\CH1F800", NENDO, TCD, HCD)
                    FD.基FD021F4続14(gPATH & "\CH1F800", NENDO, TCD, HCD)
                    FD.基FD021F4続15(gPATH & "\CH1F800", NENDO, TCD, HCD)
                    FD.基FD021F4続16(gPATH & "\CH1F800", NENDO, TCD, HCD)
                    FD.基FD021F4続17(gPATH & "\CH1F800", NENDO, TCD, HCD)
                    ' 基FD021F4続18 ends the math continuation section. The Japanese continuation
                    ' flag, 選択(12), is tested next.
                    FD.基FD021F4続18(gPATH & "\CH1F800", NENDO, TCD, HCD)
                End If

                '国語A継
                If 選択(12) = 1 Then
                    ' 選択(12) switches the Japanese continuation. It has the same layout as the
                    ' math continuation, in CH2F500 to CH2F800.
                    FD.基FD022F1続01(gPATH & "\CH2F500", 1, 1, NENDO, TCD, HCD)
                    ' Block 1 of CH2F500 passes positions 1 to 6, matching CH1F500 call for call.
                    FD.基FD022F1続02(gPATH & "\CH2F500", 1, 2, NENDO, TCD, HCD)
                    FD.基FD022F1続03(gPATH & "\CH2F500", 1, 3, NENDO, TCD, HCD)
                    FD.基FD022F1続04(gPATH & "\CH2F500", 1, 4, NENDO, TCD, HCD)
                    FD.基FD022F1続05(gPATH & "\CH2F500", 1, 5, NENDO, TCD, HCD)
                    FD.基FD022F1続06(gPATH & "\CH2F500", 1, 6, NENDO, TCD, HCD)
                    FD.基FD022F1続01(gPATH & "\CH2F500", 2, 7, NENDO, TCD, HCD)
                    ' Block 2 starts at 7 with 基FD022F1続01.
                    FD.基FD022F1続02(gPATH & "\CH2F500", 2, 8, NENDO, TCD, HCD)
                    FD.基FD022F1続03(gPATH & "\CH2F500", 2, 9, NENDO, TCD, HCD)
                    FD.基FD022F1続04(gPATH & "\CH2F500", 2, 10, NENDO, TCD, HCD)
                    FD.基FD022F1続05(gPATH & "\CH2F500", 2, 11, NENDO, TCD, HCD)
                    FD.基FD022F1続06(gPATH & "\CH2F500", 2, 12, NENDO, TCD, HCD)
                    FD.基FD022F1続01(gPATH & "\CH2F500", 3, 13, NENDO, TCD, HCD)
                    FD.基FD022F1続02(gPATH & "\CH2F500", 3, 14, NENDO, TCD, HCD)
                    FD.基FD022F1続03(gPATH & "\CH2F500", 3, 15, NENDO, TCD, HCD)
                    FD.基FD022F1続04(gPATH & "\CH2F500", 3, 16, NENDO, TCD, HCD)
                    FD.基FD022F1続05(gPATH & "\CH2F500", 3, 17, NENDO, TCD, HCD)
                    FD.基FD022F1続06(gPATH & "\CH2F500", 3, 18, NENDO, TCD, HCD)
                    ' Block 4 starts at (4 - 1) * 6 + 1 = 19.
                    FD.基FD022F1続01(gPATH & "\CH2F500", 4, 19, NENDO, TCD, HCD)
                    FD.基FD022F1続02(gPATH & "\CH2F500", 4, 20, NENDO, TCD, HCD)
                    FD.基FD022F1続03(gPATH & "\CH2F500", 4, 21, NENDO, TCD, HCD)
                    FD.基FD022F1続04(gPATH & "\CH2F500", 4, 22, NENDO, TCD, HCD)
                    FD.基FD022F1続05(gPATH & "\CH2F500", 4, 23, NENDO, TCD, HCD)
                    FD.基FD022F1続06(gPATH & "\CH2F500", 4, 24, NENDO, TCD, HCD)
                    ' The calls 続13 to 続18, which take no numbers, follow position 24, as in
                    ' CH1F500.
                    FD.基FD022F1続13(gPATH & "\CH2F500", NENDO, TCD, HCD)
                    FD.基FD022F1続14(gPATH & "\CH2F500", NENDO, TCD, HCD)
                    FD.基FD022F1続15(gPATH & "\CH2F500", NENDO, TCD, HCD)
                    FD.基FD022F1続16(gPATH & "\CH2F500", NENDO, TCD, HCD)
                    FD.基FD022F1続17(gPATH & "\CH2F500", NENDO, TCD, HCD)
                    FD.基FD022F1続18(gPATH & "\CH2F500", NENDO, TCD, HCD)
                    ' CH2F600 has six calls: 基FD022F2続01 once, four 続02 calls with positions 2 to
                    ' 5, then 続03 once.
                    FD.基FD022F2続01(gPATH & "\CH2F600", NENDO, TCD, HCD)
                    FD.基FD022F2続02(gPATH & "\CH2F600", 1, 2, NENDO, TCD, HCD)
                    FD.基FD022F2続02(gPATH & "\CH2F600", 2, 3, NENDO, TCD, HCD)
                    FD.基FD022F2続02(gPATH & "\CH2F600", 3, 4, NENDO, TCD, HCD)
                    FD.基FD022F2続02(gPATH & "\CH2F600", 4, 5, NENDO, TCD, HCD)
                    FD.基FD022F2続03(gPATH & "\CH2F600", NENDO, TCD, HCD)
                    ' CH2F700 follows the four-routine formula. 基FD022F3続04 with block 3 gets (3 -
                    ' 1) * 4 + 4 = 12.
                    FD.基FD022F3続01(gPATH & "\CH2F700", 1, 1, NENDO, TCD, HCD)
                    FD.基FD022F3続02(gPATH & "\CH2F700", 1, 2, NENDO, TCD, HCD)
                    FD.基FD022F3続03(gPATH & "\CH2F700", 1, 3, NENDO, TCD, HCD)
                    FD.基FD022F3続04(gPATH & "\CH2F700", 1, 4, NENDO, TCD, HCD)
                    ' Block 2 starts at 5.
                    FD.基FD022F3続01(gPATH & "\CH2F700", 2, 5, NENDO, TCD, HCD)
                    FD.基FD022F3続02(gPATH & "\CH2F700", 2, 6, NENDO, TCD, HCD)
                    FD.基FD022F3続03(gPATH & "\CH2F700", 2, 7, NENDO, TCD, HCD)
                    FD.基FD022F3続04(gPATH & "\CH2F700", 2, 8, NENDO, TCD, HCD)
                    FD.基FD022F3続01(gPATH & "\CH2F700", 3, 9, NENDO, TCD, HCD)
                    FD.基FD022F3続02(gPATH & "\CH2F700", 3, 10, NENDO, TCD, HCD)
                    FD.基FD022F3続03(gPATH & "\CH2F700", 3, 11, NENDO, TCD, HCD)
                    FD.基FD022F3続04(gPATH & "\CH2F700", 3, 12, NENDO, TCD, HCD)
                    ' Block 4 starts at 13.
                    FD.基FD022F3続01(gPATH & "\CH2F700", 4, 13, NENDO, TCD, HCD)
                    FD.基FD022F3続02(gPATH & "\CH2F700", 4, 14, NENDO, TCD, HCD)
                    FD.基FD022F3続03(gPATH & "\CH2F700", 4, 15, NENDO, TCD, HCD)
                    FD.基FD022F3続04(gPATH & "\CH2F700", 4, 16, NENDO, TCD, HCD)
                    ' 基FD022F3続05 runs once after position 16 and closes CH2F700.
                    FD.基FD022F3続05(gPATH & "\CH2F700", NENDO, TCD, HCD)
                    ' CH2F800 returns to six routines per block, giving positions 1 to 24,
                    ' followed by 続13 to 続18.
                    FD.基FD022F4続01(gPATH & "\CH2F800", 1, 1, NENDO, TCD, HCD)
                    FD.基FD022F4続02(gPATH & "\CH2F800", 1, 2, NENDO, TCD, HCD)
                    FD.基FD022F4続03(gPATH & "\CH2F800", 1, 3, NENDO, TCD, HCD)
                    FD.基FD022F4続04(gPATH & "\CH2F800", 1, 4, NENDO, TCD, HCD)
                    FD.基FD022F4続05(gPATH & "\CH2F800", 1, 5, NENDO, TCD, HCD)
                    FD.基FD022F4続06(gPATH & "\CH2F800", 1, 6, NENDO, TCD, HCD)
                    FD.基FD022F4続01(gPATH & "\CH2F800", 2, 7, NENDO, TCD, HCD)
                    FD.基FD022F4続02(gPATH & "\CH2F800", 2, 8, NENDO, TCD, HCD)
                    FD.基FD022F4続03(gPATH & "\CH2F800", 2, 9, NENDO, TCD, HCD)
                    FD.基FD022F4続04(gPATH & "\CH2F800", 2, 10, NENDO, TCD, HCD)
                    FD.基FD022F4続05(gPATH & "\CH2F800", 2, 11, NENDO, TCD, HCD)
                    FD.基FD022F4続06(gPATH & "\CH2F800", 2, 12, NENDO, TCD, HCD)
                    ' Block 3 of CH2F800 starts at 13.
                    FD.基FD022F4続01(gPATH & "\CH2F800", 3, 13, NENDO, TCD, HCD)
                    FD.基FD022F4続02(gPATH & "\CH2F800", 3, 14, NENDO, TCD, HCD)
                    FD.基FD022F4続03(gPATH & "\CH2F800", 3, 15, NENDO, TCD, HCD)
                    FD.基FD022F4続04(gPATH & "\CH2F800", 3, 16, NENDO, TCD, HCD)
                    FD.基FD022F4続05(gPATH & "\CH2F800", 3, 17, NENDO, TCD, HCD)
                    FD.基FD022F4続06(gPATH & "\CH2F800", 3, 18, NENDO, TCD, HCD)
                    ' Block 4 starts at 19.
                    FD.基FD022F4続01(gPATH & "\CH2F800", 4, 19, NENDO, TCD, HCD)
                    FD.基FD022F4続02(gPATH & "\CH2F800", 4, 20, NENDO, TCD, HCD)
                    FD.基FD022F4続03(gPATH & "\CH2F800", 4, 21, NENDO, TCD, HCD)
                    FD.基FD022F4続04(gPATH & "\CH2F800", 4, 22, NENDO, TCD, HCD)
                    FD.基FD022F4続05(gPATH & "\CH2F800", 4, 23, NENDO, TCD, HCD)
                    FD.基FD022F4続06(gPATH & "\CH2F800", 4, 24, NENDO, TCD, HCD)
                    FD.基FD022F4続13(gPATH & "\CH2F800", NENDO, TCD, HCD)
                    FD.基FD022F4続14(gPATH & "\CH2F800", NENDO, TCD, HCD)
                    FD.基FD022F4続15(gPATH & "\CH2F800", NENDO, TCD, HCD)
                    FD.基FD022F4続16(gPATH & "\CH2F800", NENDO, TCD, HCD)
                    FD.基FD022F4続17(gPATH & "\CH2F800", NENDO, TCD, HCD)
                    ' 基FD022F4続18 ends the Japanese continuation section. 選択(13), for social
                    ' studies, is tested next.
                    FD.基FD022F4続18(gPATH & "\CH2F800", NENDO, TCD, HCD)
                End If

                '社会A継
                If 選択(13) = 1 Then
                    ' The social studies continuation keeps the two-per-block numbering, 1 to 8,
                    ' in CH3F500, CH3F700 and CH3F800.
                    FD.基FD023F1続01(gPATH & "\CH3F500", 1, 1, NENDO, TCD, HCD)
                    ' Block 2 of CH3F500 gets positions (2 - 1) * 2 + 1 = 3 and (2 - 1) * 2 + 2 =
                    ' 4.
                    FD.基FD023F1続02(gPATH & "\CH3F500", 1, 2, NENDO, TCD, HCD)
                    FD.基FD023F1続01(gPATH & "\CH3F500", 2, 3, NENDO, TCD, HCD)
                    FD.基FD023F1続02(gPATH & "\CH3F500", 2, 4, NENDO, TCD, HCD)
                    FD.基FD023F1続01(gPATH & "\CH3F500", 3, 5, NENDO, TCD, HCD)
                    ' Block 3 passes positions 5 and 6.
                    FD.基FD023F1続02(gPATH & "\CH3F500", 3, 6, NENDO, TCD, HCD)
                    FD.基FD023F1続01(gPATH & "\CH3F500", 4, 7, NENDO, TCD, HCD)
                    FD.基FD023F1続02(gPATH & "\CH3F500", 4, 8, NENDO, TCD, HCD)
                    ' 続05 and 続06 run once each after the eight numbered calls, matching 105 and
                    ' 106 in CH3F100.
                    FD.基FD023F1続05(gPATH & "\CH3F500", NENDO, TCD, HCD)
                    FD.基FD023F1続06(gPATH & "\CH3F500", NENDO, TCD, HCD)
                    ' Same F2続 pattern: 01 without numbers, then 02 with positions 2 to 5.
                    FD.基FD023F2続01(gPATH & "\CH3F600", NENDO, TCD, HCD)
                    FD.基FD023F2続02(gPATH & "\CH3F600", 1, 2, NENDO, TCD, HCD)
                    FD.基FD023F2続02(gPATH & "\CH3F600", 2, 3, NENDO, TCD, HCD)
                    FD.基FD023F2続02(gPATH & "\CH3F600", 3, 4, NENDO, TCD, HCD)
                    FD.基FD023F2続02(gPATH & "\CH3F600", 4, 5, NENDO, TCD, HCD)
                    FD.基FD023F2続03(gPATH & "\CH3F600", NENDO, TCD, HCD)
                    ' CH3F700 keeps two routines per block, so 基FD023F3続02 with block 3 gets (3 -
                    ' 1) * 2 + 2 = 6.
                    FD.基FD023F3続01(gPATH & "\CH3F700", 1, 1, NENDO, TCD, HCD)
                    FD.基FD023F3続02(gPATH & "\CH3F700", 1, 2, NENDO, TCD, HCD)
                    FD.基FD023F3続01(gPATH & "\CH3F700", 2, 3, NENDO, TCD, HCD)
                    FD.基FD023F3続02(gPATH & "\CH3F700", 2, 4, NENDO, TCD, HCD)
                    ' Block 3 of CH3F700 starts at 5.
                    FD.基FD023F3続01(gPATH & "\CH3F700", 3, 5, NENDO, TCD, HCD)
                    FD.基FD023F3続02(gPATH & "\CH3F700", 3, 6, NENDO, TCD, HCD)
                    FD.基FD023F3続01(gPATH & "\CH3F700", 4, 7, NENDO, TCD, HCD)
                    FD.基FD023F3続02(gPATH & "\CH3F700", 4, 8, NENDO, TCD, HCD)
                    ' 基FD023F3続03 runs once after position 8 and closes CH3F700, as 基FD023F303
                    ' closes CH3F300.
                    FD.基FD023F3続03(gPATH & "\CH3F700", NENDO, TCD, HCD)
                    ' CH3F800 repeats the two-per-block numbering, so its eight numbered calls
                    ' again run from 1 to 8.
                    FD.基FD023F4続01(gPATH & "\CH3F800", 1, 1, NENDO, TCD, HCD)
                    FD.基FD023F4続02(gPATH & "\CH3F800", 1, 2, NENDO, TCD, HCD)
                    FD.基FD023F4続01(gPATH & "\CH3F800", 2, 3, NENDO, TCD, HCD)
                    FD.基FD023F4続02(gPATH & "\CH3F800", 2, 4, NENDO, TCD, HCD)
                    ' Block 3 of CH3F800 starts at (3 - 1) * 2 + 1 = 5.
                    FD.基FD023F4続01(gPATH & "\CH3F800", 3, 5, NENDO, TCD, HCD)
                    FD.基FD023F4続02(gPATH & "\CH3F800", 3, 6, NENDO, TCD, HCD)
                    FD.基FD023F4続01(gPATH & "\CH3F800", 4, 7, NENDO, TCD, HCD)
                    FD.基FD023F4続02(gPATH & "\CH3F800", 4, 8, NENDO, TCD, HCD)
                    FD.基FD023F4続03(gPATH & "\CH3F800", NENDO, TCD, HCD)
                    ' CH3F800 closes with 続03 and 続04, mirroring 403 and 404 in CH3F400.
                    FD.基FD023F4続04(gPATH & "\CH3F800", NENDO, TCD, HCD)
                End If

                '英語A継
                If 選択(17) = 1 Then
                    ' 選択(17) switches the English continuation. CH4F500, CH4F600 and CH4F800
                    ' follow the six-routine and F2続 patterns, and CH4F700 follows the
                    ' five-routine pattern.
                    FD.基FD024F1続01(gPATH & "\CH4F500", 1, 1, NENDO, TCD, HCD)
                    ' CH4F500 passes positions 1 to 24 for the six-routine cycle, and block 1
                    ' covers 1 to 6.
                    FD.基FD024F1続02(gPATH & "\CH4F500", 1, 2, NENDO, TCD, HCD)
                    FD.基FD024F1続03(gPATH & "\CH4F500", 1, 3, NENDO, TCD, HCD)
                    FD.基FD024F1続04(gPATH & "\CH4F500", 1, 4, NENDO, TCD, HCD)
                    FD.基FD024F1続05(gPATH & "\CH4F500", 1, 5, NENDO, TCD, HCD)
                    FD.基FD024F1続06(gPATH & "\CH4F500", 1, 6, NENDO, TCD, HCD)
                    FD.基FD024F1続01(gPATH & "\CH4F500", 2, 7, NENDO, TCD, HCD)
                    FD.基FD024F1続02(gPATH & "\CH4F500", 2, 8, NENDO, TCD, HCD)
                    FD.基FD024F1続03(gPATH & "\CH4F500", 2, 9, NENDO, TCD, HCD)
                    FD.基FD024F1続04(gPATH & "\CH4F500", 2, 10, NENDO, TCD, HCD)
                    FD.基FD024F1続05(gPATH & "\CH4F500", 2, 11, NENDO, TCD, HCD)
                    FD.基FD024F1続06(gPATH & "\CH4F500", 2, 12, NENDO, TCD, HCD)
                    ' Block 3 of CH4F500 starts at 13.
                    FD.基FD024F1続01(gPATH & "\CH4F500", 3, 13, NENDO, TCD, HCD)
                    FD.基FD024F1続02(gPATH & "\CH4F500", 3, 14, NENDO, TCD, HCD)
                    FD.基FD024F1続03(gPATH & "\CH4F500", 3, 15, NENDO, TCD, HCD)
                    FD.基FD024F1続04(gPATH & "\CH4F500", 3, 16, NENDO, TCD, HCD)
                    FD.基FD024F1続05(gPATH & "\CH4F500", 3, 17, NENDO, TCD, HCD)
                    FD.基FD024F1続06(gPATH & "\CH4F500", 3, 18, NENDO, TCD, HCD)
                    ' Block 4 starts at 19.
                    FD.基FD024F1続01(gPATH & "\CH4F500", 4, 19, NENDO, TCD, HCD)
                    FD.基FD024F1続02(gPATH & "\CH4F500", 4, 20, NENDO, TCD, HCD)
                    FD.基FD024F1続03(gPATH & "\CH4F500", 4, 21, NENDO, TCD, HCD)
                    FD.基FD024F1続04(gPATH & "\CH4F500", 4, 22, NENDO, TCD, HCD)
                    FD.基FD024F1続05(gPATH & "\CH4F500", 4, 23, NENDO, TCD, HCD)
                    FD.基FD024F1続06(gPATH & "\CH4F500", 4, 24, NENDO, TCD, HCD)
                    ' The six calls 続13 to 続18, which take no numbers, follow position 24, as in
                    ' CH1F500 and CH2F500.
                    FD.基FD024F1続13(gPATH & "\CH4F500", NENDO, TCD, HCD)
                    FD.基FD024F1続14(gPATH & "\CH4F500", NENDO, TCD, HCD)
                    FD.基FD024F1続15(gPATH & "\CH4F500", NENDO, TCD, HCD)
                    FD.基FD024F1続16(gPATH & "\CH4F500", NENDO, TCD, HCD)
                    FD.基FD024F1続17(gPATH & "\CH4F500", NENDO, TCD, HCD)
                    FD.基FD024F1続18(gPATH & "\CH4F500", NENDO, TCD, HCD)
                    ' CH4F600 has the six-call F2続 shape: 続01 once, four 続02 calls with positions
                    ' 2 to 5, then 続03 once.
                    FD.基FD024F2続01(gPATH & "\CH4F600", NENDO, TCD, HCD)
                    FD.基FD024F2続02(gPATH & "\CH4F600", 1, 2, NENDO, TCD, HCD)
                    FD.基FD024F2続02(gPATH & "\CH4F600", 2, 3, NENDO, TCD, HCD)
                    FD.基FD024F2続02(gPATH & "\CH4F600", 3, 4, NENDO, TCD, HCD)
                    FD.基FD024F2続02(gPATH & "\CH4F600", 4, 5, NENDO, TCD, HCD)
                    FD.基FD024F2続03(gPATH & "\CH4F600", NENDO, TCD, HCD)
                    ' The five-routine cycle continues in CH4F700 with positions 1 to 20, closed
                    ' by 基FD024F3続06.
                    FD.基FD024F3続01(gPATH & "\CH4F700", 1, 1, NENDO, TCD, HCD)
                    FD.基FD024F3続02(gPATH & "\CH4F700", 1, 2, NENDO, TCD, HCD)
                    FD.基FD024F3続03(gPATH & "\CH4F700", 1, 3, NENDO, TCD, HCD)
                    FD.基FD024F3続04(gPATH & "\CH4F700", 1, 4, NENDO, TCD, HCD)
                    FD.基FD024F3続05(gPATH & "\CH4F700", 1, 5, NENDO, TCD, HCD)
                    ' Block 2 of CH4F700 starts at (2 - 1) * 5 + 1 = 6, the same starting position
                    ' as block 2 in CH4F300.
                    FD.基FD024F3続01(gPATH & "\CH4F700", 2, 6, NENDO, TCD, HCD)
                    FD.基FD024F3続02(gPATH & "\CH4F700", 2, 7, NENDO, TCD, HCD)
                    FD.基FD024F3続03(gPATH & "\CH4F700", 2, 8, NENDO, TCD, HCD)
                    FD.基FD024F3続04(gPATH & "\CH4F700", 2, 9, NENDO, TCD, HCD)
                    FD.基FD024F3続05(gPATH & "\CH4F700", 2, 10, NENDO, TCD, HCD)
                    ' Block 3 of CH4F700 starts at 11.
                    FD.基FD024F3続01(gPATH & "\CH4F700", 3, 11, NENDO, TCD, HCD)
                    FD.基FD024F3続02(gPATH & "\CH4F700", 3, 12, NENDO, TCD, HCD)
                    FD.基FD024F3続03(gPATH & "\CH4F700", 3, 13, NENDO, TCD, HCD)
                    FD.基FD024F3続04(gPATH & "\CH4F700", 3, 14, NENDO, TCD, HCD)
                    ' Block 3 ends at (3 - 1) * 5 + 5 = 15 with 基FD024F3続05.
                    FD.基FD024F3続05(gPATH & "\CH4F700", 3, 15, NENDO, TCD, HCD)
                    FD.基FD024F3続01(gPATH & "\CH4F700", 4, 16, NENDO, TCD, HCD)
                    FD.基FD024F3続02(gPATH & "\CH4F700", 4, 17, NENDO, TCD, HCD)
                    FD.基FD024F3続03(gPATH & "\CH4F700", 4, 18, NENDO, TCD, HCD)
                    ' In block 4, 基FD024F3続04 gets (4 - 1) * 5 + 4 = 19.
                    FD.基FD024F3続04(gPATH & "\CH4F700", 4, 19, NENDO, TCD, HCD)
                    FD.基FD024F3続05(gPATH & "\CH4F700", 4, 20, NENDO, TCD, HCD)
                    FD.基FD024F3続06(gPATH & "\CH4F700", NENDO, TCD, HCD)
                    ' Six routines per block: block 4 with 基FD024F4続06 gets (4 - 1) * 6 + 6 = 24,
                    ' the last position.
                    FD.基FD024F4続01(gPATH & "\CH4F800", 1, 1, NENDO, TCD, HCD)
                    ' CH4F800 returns to six routines per block, and block 1 covers positions 1 to
                    ' 6.
                    FD.基FD024F4続02(gPATH & "\CH4F800", 1, 2, NENDO, TCD, HCD)
                    FD.基FD024F4続03(gPATH & "\CH4F800", 1, 3, NENDO, TCD, HCD)
                    FD.基FD024F4続04(gPATH & "\CH4F800", 1, 4, NENDO, TCD, HCD)
                    FD.基FD024F4続05(gPATH & "\CH4F800", 1, 5, NENDO, TCD, HCD)
                    FD.基FD024F4続06(gPATH & "\CH4F800", 1, 6, NENDO, TCD, HCD)
                    FD.基FD024F4続01(gPATH & "\CH4F800", 2, 7, NENDO, TCD, HCD)
                    FD.基FD024F4続02(gPATH & "\CH4F800", 2, 8, NENDO, TCD, HCD)
                    FD.基FD024F4続03(gPATH & "\CH4F800", 2, 9, NENDO, TCD, HCD)
                    FD.基FD024F4続04(gPATH & "\CH4F800", 2, 10, NENDO, TCD, HCD)
                    FD.基FD024F4続05(gPATH & "\CH4F800", 2, 11, NENDO, TCD, HCD)
                    FD.基FD024F4続06(gPATH & "\CH4F800", 2, 12, NENDO, TCD, HCD)
                    ' Block 3 of CH4F800 starts at 13.
                    FD.基FD024F4続01(gPATH & "\CH4F800", 3, 13, NENDO, TCD, HCD)
                    FD.基FD024F4続02(gPATH & "\CH4F800", 3, 14, NENDO, TCD, HCD)
                    FD.基FD024F4続03(gPATH & "\CH4F800", 3, 15, NENDO, TCD, HCD)
                    FD.基FD024F4続04(gPATH & "\CH4F800", 3, 16, NENDO, TCD, HCD)
                    FD.基FD024F4続05(gPATH & "\CH4F800", 3, 17, NENDO, TCD, HCD)
                    FD.基FD024F4続06(gPATH & "\CH4F800", 3, 18, NENDO, TCD, HCD)
                    ' Block 4 starts at 19.
                    FD.基FD024F4続01(gPATH & "\CH4F800", 4, 19, NENDO, TCD, HCD)
                    FD.基FD024F4続02(gPATH & "\CH4F800", 4, 20, NENDO, TCD, HCD)
                    FD.基FD024F4続03(gPATH & "\CH4F800", 4, 21, NENDO, TCD, HCD)
                    FD.基FD024F4続04(gPATH & "\CH4F800", 4, 22, NENDO, TCD, HCD)
                    FD.基FD024F4続05(gPATH & "\CH4F800", 4, 23, NENDO, TCD, HCD)
                    FD.基FD024F4続06(gPATH & "\CH4F800", 4, 24, NENDO, TCD, HCD)
                    ' 続13 to 続18 run once each after position 24 and close the CH4F800 sequence.
                    FD.基FD024F4続13(gPATH & "\CH4F800", NENDO, TCD, HCD)
                    FD.基FD024F4続14(gPATH & "\CH4F800", NENDO, TCD, HCD)
                    FD.基FD024F4続15(gPATH & "\CH4F800", NENDO, TCD, HCD)
                    FD.基FD024F4続16(gPATH & "\CH4F800", NENDO, TCD, HCD)
                    FD.基FD024F4続17(gPATH & "\CH4F800", NENDO, TCD, HCD)
                    ' 基FD024F4続18 ends the English continuation section. The science continuation
                    ' under 選択(14) is tested next, and it is the last optional section before the
                    ' result is set.
                    FD.基FD024F4続18(gPATH & "\CH4F800", NENDO, TCD, HCD)
                End If

                '理科A継
                If 選択(14) = 1 Then
                    ' The science continuation writes to CH5F300, beside the science A結 folders
                    ' CH5F100 and CH5F200, not to an F500-style folder. Like 基FD025F101, it passes
                    ' only a block from 1 to 4.
                    FD.基FD025F1続01(gPATH & "\CH5F300", 1, NENDO, TCD, HCD)
                    ' Block 2 is passed here with no position, in the same argument shape as
                    ' 基FD025F101 with block 2.
                    FD.基FD025F1続01(gPATH & "\CH5F300", 2, NENDO, TCD, HCD)
                    FD.基FD025F1続01(gPATH & "\CH5F300", 3, NENDO, TCD, HCD)
                    ' No numbered call runs after block 4. The method goes on only to 基FD025F1続02
                    ' and then sets its result to True.
                    FD.基FD025F1続01(gPATH & "\CH5F300", 4, NENDO, TCD, HCD)
                    ' 基FD025F1続02 runs once with no block, after the four numbered calls.
                    FD.基FD025F1続02(gPATH & "\CH5F300", NENDO, TCD, HCD)
                End If

                '出力OK
                出力市町村 = True
            End If
        Catch ex As System.Exception
            ' The method name is prefixed to the message, and the caught exception is kept as
            ' InnerException, so the caller sees where it failed and still has the original stack.
            ' Output from calls made before the failure is not undone here, and sections after the
            ' failure are not attempted.
            Throw New System.Exception("出力市町村 " + ex.Message, ex)
        End Try
    End Function

End Class
