' Loads a fixed set of named data files from one folder into a caller-supplied object during the
' page's input step. The single method first scans the folder tree once and records which known
' file names are present. It then, in an order fixed by the code, passes the full path of each
' found file to one or more loader methods on that object. Each load in the first group is
' followed by a call passing 1 to the matching method ending in _DIV, and files under 再掲 re-use
' the same loaders with 2. Absent files are skipped without error, and any failure is rethrown
' wrapped with the method's name.
Partial Public Class 基FMENU2
    Inherits System.Web.UI.Page

#Region "入力処理"
    ''' <summary>
    ''' Returns True once every load call for the files found has completed. Because the Catch
    ''' always throws, the caller gets either True or an exception, never False. wPath and gFold1
    ''' are combined to form the folder, and FD receives all loaded data; the method keeps nothing
    ''' of its own between calls.
    ''' </summary>
    Private Function 入力処理(ByVal FD As FPDCLASSck, ByVal wPath As String, ByVal gFold1 As String) As Boolean

        ' Stays False until the last step of the Try block, so it only changes when no exception
        ' occurred.
        Dim rtn As Boolean = False
        ' Each flag declared below starts at 0 and becomes 1 when the scan sees the matching name.
        ' A name seen more than once still leaves it at 1, so each load block below runs at most
        ' once per call.
        Try
            '-------------------------------------------------------------------------------
            '   変数の初期内
            '-------------------------------------------------------------------------------
            Dim ch02100 As Integer = 0
            Dim ch02200 As Integer = 0
            Dim ch02300 As Integer = 0
            Dim ch02500 As Integer = 0
            Dim ch02000 As Integer = 0
            Dim ch07000 As Integer = 0
            Dim chF1f100 As Integer = 0
            Dim chF1f200 As Integer = 0
            Dim chF1f300 As Integer = 0
            Dim chF1f400 As Integer = 0
            Dim chF2f100 As Integer = 0
            Dim chF2f200 As Integer = 0
            Dim chF2f300 As Integer = 0
            Dim chF2f400 As Integer = 0
            Dim chF3f100 As Integer = 0
            Dim chF3f200 As Integer = 0
            Dim chF3f300 As Integer = 0
            Dim chF3f400 As Integer = 0
            Dim chF4f100 As Integer = 0
            Dim chF4f200 As Integer = 0
            Dim chF4f300 As Integer = 0
            Dim chF4f400 As Integer = 0
            Dim chF5f100 As Integer = 0
            Dim chF5f200 As Integer = 0
            Dim chF1f500 As Integer = 0
            Dim chF1f600 As Integer = 0
            Dim chF1f700 As Integer = 0
            Dim chF1f800 As Integer = 0
            Dim chF2f500 As Integer = 0
            Dim chF2f600 As Integer = 0
            Dim chF2f700 As Integer = 0
            Dim chF2f800 As Integer = 0
            Dim chF3f500 As Integer = 0
            Dim chF3f600 As Integer = 0
            Dim chF3f700 As Integer = 0
            Dim chF3f800 As Integer = 0
            Dim chF4f500 As Integer = 0
            Dim chF4f600 As Integer = 0
            Dim chF4f700 As Integer = 0
            Dim chF4f800 As Integer = 0
            Dim chF5f300 As Integer = 0
            Dim chK1000 As Integer = 0

            ' Lists every file under the combined folder, including all subfolders. A missing
            ' folder makes GetFiles throw, which the Catch wraps. An existing but empty folder
            ' gives an empty array, so no flag is set, no loader is called and the result is True.
            Dim files() As String = System.IO.Directory.GetFiles(System.IO.Path.Combine(wPath, gFold1), "*", System.IO.SearchOption.AllDirectories)
            ' Only the file name part of each path is compared, so the subfolder a file sits in
            ' does not affect which flag it sets.
            For w_int As Integer = 0 To files.Length - 1
                ' Names not listed in any Case are ignored, so other files in the folder have no
                ' effect on what gets loaded.
                Select Case System.IO.Path.GetFileName(files(w_int))
                    Case "CH02100.KEN"
                        ch02100 = 1
                    Case "CH02200.KEN"
                        ch02200 = 1
                    Case "CH02300.KEN"
                        ch02300 = 1
                    Case "CH02400.KEN"
                    Case "CH02500.KEN"
                        ch02500 = 1
                    Case "CH02000.KEN"
                        ch02000 = 1
                    Case "CH07000.KEN"
                        ch07000 = 1
                    Case "CH1F100.KEN"
                        chF1f100 = 1
                    Case "CH1F200.KEN"
                        chF1f200 = 1
                    Case "CH1F300.KEN"
                        chF1f300 = 1
                    Case "CH1F400.KEN"
                        chF1f400 = 1
                    Case "CH2F100.KEN"
                        chF2f100 = 1
                    Case "CH2F200.KEN"
                        chF2f200 = 1
                    Case "CH2F300.KEN"
                        chF2f300 = 1
                    Case "CH2F400.KEN"
                        chF2f400 = 1
                    Case "CH3F100.KEN"
                        chF3f100 = 1
                    Case "CH3F200.KEN"
                        chF3f200 = 1
                    Case "CH3F300.KEN"
                        chF3f300 = 1
                    Case "CH3F400.KEN"
                        chF3f400 = 1
                    Case "CH4F100.KEN"
                        chF4f100 = 1
                    Case "CH4F200.KEN"
                        chF4f200 = 1
                    Case "CH4F300.KEN"
                        chF4f300 = 1
                    Case "CH4F400.KEN"
                        chF4f400 = 1
                    Case "CH5F100.KEN"
                        chF5f100 = 1
                    Case "CH5F200.KEN"
                        chF5f200 = 1
                    Case "CH1F500.KEN"
                        chF1f500 = 1
                    Case "CH1F600.KEN"
                        chF1f600 = 1
                    Case "CH1F700.KEN"
                        chF1f700 = 1
                    Case "CH1F800.KEN"
                        chF1f800 = 1
                    Case "CH2F500.KEN"
                        chF2f500 = 1
                    Case "CH2F600.KEN"
                        chF2f600 = 1
                    Case "CH2F700.KEN"
                        chF2f700 = 1
                    Case "CH2F800.KEN"
                        chF2f800 = 1
                    Case "CH3F500.KEN"
                        chF3f500 = 1
                    Case "CH3F600.KEN"
                        chF3f600 = 1
                    Case "CH3F700.KEN"
                        chF3f700 = 1
                    Case "CH3F800.KEN"
                        chF3f800 = 1
                    Case "CH4F500.KEN"
                        chF4f500 = 1
                    Case "CH4F600.KEN"
                        chF4f600 = 1
                    Case "CH4F700.KEN"
                        chF4f700 = 1
                    Case "CH4F800.KEN"
                        chF4f800 = 1
                    Case "CH5F300.KEN"
                        chF5f300 = 1
                    Case "CHK1000.KEN"
                        chK1000 = 1
                End Select
            Next

            ' Loading starts only after the whole scan, so the order of the calls below comes from
            ' the code, not from the order GetFiles returns names. For example, if CH07000.KEN and
            ' CH02100.KEN both exist, CH02100.KEN is always handed to FD first.
            If ch02100 = 1 Then
                FD.基021国WKIN(IO.Path.Combine(wPath, gFold1, "CH02100.KEN"))
            End If

            If ch02200 = 1 Then
                FD.基022国WKIN(IO.Path.Combine(wPath, gFold1, "CH02200.KEN"))
            End If


            If ch02300 = 1 Then
                FD.基023国WKIN(IO.Path.Combine(wPath, gFold1, "CH02300.KEN"))
            End If


            If ch02300 = 1 Then
                FD.基024国WKIN(IO.Path.Combine(wPath, gFold1, "CH02400.KEN"))
            End If


            If ch02500 = 1 Then
                FD.基025国WKIN(IO.Path.Combine(wPath, gFold1, "CH02500.KEN"))
            End If

            ' CH02000.KEN and CH07000.KEN are loaded after the five CH02x00 loads, and neither is
            ' followed by a _DIV call.
            If ch02000 = 1 Then
                FD.基01国WKIN(IO.Path.Combine(wPath, gFold1, "CH02000.KEN"))
            End If

            If ch07000 = 1 Then
                FD.基03国WKIN(IO.Path.Combine(wPath, gFold1, "CH07000.KEN"))
            End If

            ' One file feeds several loaders here: CH1F100.KEN is passed in turn to the F1, F12
            ' and F13 loaders. Each load is followed straight away by the _DIV call of the same
            ' loader before the next loader starts, and the code keeps every load next to its own
            ' _DIV call in this way.
            If chF1f100 = 1 Then
                FD.基021F1国WKIN(IO.Path.Combine(wPath, gFold1, "CH1F100.KEN")) '（保有物件）Ｆ１
                ' The value 1 is passed after every file in the first group, meaning CH1F100 to
                ' CH4F400 and CH5F100. The 再掲 group below passes 2 to the same methods.
                FD.基021F1国WK_DIV(1)
                FD.基021F12国WKIN(IO.Path.Combine(wPath, gFold1, "CH1F100.KEN")) '（居住物件）Ｆ１
                FD.基021F12国WK_DIV(1)
                FD.基021F13国WKIN(IO.Path.Combine(wPath, gFold1, "CH1F100.KEN")) '（老朽物件）Ｆ１
                FD.基021F13国WK_DIV(1)
            End If

            ' In the first four families the F2 file goes to a single loader, unlike F1, F3 and
            ' F4, which may each feed two or three loaders.
            If chF1f200 = 1 Then
                FD.基021F2国WKIN(IO.Path.Combine(wPath, gFold1, "CH1F200.KEN")) 'Ｆ２
                FD.基021F2国WK_DIV(1)
            End If

            If chF1f300 = 1 Then
                FD.基021F3国WKIN(IO.Path.Combine(wPath, gFold1, "CH1F300.KEN")) 'Ｆ３
                FD.基021F3国WK_DIV(1)
                FD.基021F32国WKIN(IO.Path.Combine(wPath, gFold1, "CH1F300.KEN")) 'Ｆ３
                FD.基021F32国WK_DIV(1)
            End If

            ' CH1F400.KEN is read three times, by the F4, F42 and F43 loaders, each followed by
            ' its own _DIV call with 1.
            If chF1f400 = 1 Then
                FD.基021F4国WKIN(IO.Path.Combine(wPath, gFold1, "CH1F400.KEN")) 'Ｆ４
                FD.基021F4国WK_DIV(1)
                FD.基021F42国WKIN(IO.Path.Combine(wPath, gFold1, "CH1F400.KEN")) 'Ｆ４
                FD.基021F42国WK_DIV(1)
                FD.基021F43国WKIN(IO.Path.Combine(wPath, gFold1, "CH1F400.KEN")) 'Ｆ４
                FD.基021F43国WK_DIV(1)
            End If

            If chF2f100 = 1 Then
                FD.基022F1国WKIN(IO.Path.Combine(wPath, gFold1, "CH2F100.KEN")) '（保有物件）Ｆ１
                FD.基022F1国WK_DIV(1)
                FD.基022F12国WKIN(IO.Path.Combine(wPath, gFold1, "CH2F100.KEN")) '（居住物件）Ｆ１
                FD.基022F12国WK_DIV(1)
                FD.基022F13国WKIN(IO.Path.Combine(wPath, gFold1, "CH2F100.KEN")) '（老朽物件）Ｆ１
                FD.基022F13国WK_DIV(1)
            End If

            If chF2f200 = 1 Then
                FD.基022F2国WKIN(IO.Path.Combine(wPath, gFold1, "CH2F200.KEN")) 'Ｆ２
                FD.基022F2国WK_DIV(1)
            End If

            If chF2f300 = 1 Then
                FD.基022F3国WKIN(IO.Path.Combine(wPath, gFold1, "CH2F300.KEN")) 'Ｆ３
                FD.基022F3国WK_DIV(1)
                FD.基022F32国WKIN(IO.Path.Combine(wPath, gFold1, "CH2F300.KEN")) 'Ｆ３
                FD.基022F32国WK_DIV(1)
            End If

            If chF2f400 = 1 Then
                FD.基022F4国WKIN(IO.Path.Combine(wPath, gFold1, "CH2F400.KEN")) 'Ｆ４
                FD.基022F4国WK_DIV(1)
                FD.基022F42国WKIN(IO.Path.Combine(wPath, gFold1, "CH2F400.KEN")) 'Ｆ４
                FD.基022F42国WK_DIV(1)
                FD.基022F43国WKIN(IO.Path.Combine(wPath, gFold1, "CH2F400.KEN")) 'Ｆ４
                FD.基022F43国WK_DIV(1)
            End If

            ' The third family feeds fewer loaders than the first, second and fourth. CH3F100.KEN
            ' goes only to F1 and F12, CH3F300.KEN only to F3, and CH3F400.KEN only to F4 and F42.
            If chF3f100 = 1 Then
                FD.基023F1国WKIN(IO.Path.Combine(wPath, gFold1, "CH3F100.KEN")) '（保有物件）Ｆ１
                FD.基023F1国WK_DIV(1)
                FD.基023F12国WKIN(IO.Path.Combine(wPath, gFold1, "CH3F100.KEN")) '（居住物件）Ｆ１
                FD.基023F12国WK_DIV(1)
            End If

            If chF3f200 = 1 Then
                FD.基023F2国WKIN(IO.Path.Combine(wPath, gFold1, "CH3F200.KEN")) 'Ｆ２
                FD.基023F2国WK_DIV(1)
            End If

            If chF3f300 = 1 Then
                FD.基023F3国WKIN(IO.Path.Combine(wPath, gFold1, "CH3F300.KEN")) 'Ｆ３
                FD.基023F3国WK_DIV(1)
            End If

            If chF3f400 = 1 Then
                FD.基023F4国WKIN(IO.Path.Combine(wPath, gFold1, "CH3F400.KEN")) 'Ｆ４
                FD.基023F4国WK_DIV(1)
                FD.基023F42国WKIN(IO.Path.Combine(wPath, gFold1, "CH3F400.KEN")) 'Ｆ４
                FD.基023F42国WK_DIV(1)
            End If

            If chF4f100 = 1 Then
                FD.基024F1国WKIN(IO.Path.Combine(wPath, gFold1, "CH4F100.KEN")) '（保有物件）Ｆ１
                FD.基024F1国WK_DIV(1)
                FD.基024F12国WKIN(IO.Path.Combine(wPath, gFold1, "CH4F100.KEN")) '（居住物件）Ｆ１
                FD.基024F12国WK_DIV(1)
                FD.基024F13国WKIN(IO.Path.Combine(wPath, gFold1, "CH4F100.KEN")) '（老朽物件）Ｆ１
                FD.基024F13国WK_DIV(1)
            End If

            If chF4f200 = 1 Then
                FD.基024F2国WKIN(IO.Path.Combine(wPath, gFold1, "CH4F200.KEN")) 'Ｆ２
                FD.基024F2国WK_DIV(1)
            End If

            If chF4f300 = 1 Then
                FD.基024F3国WKIN(IO.Path.Combine(wPath, gFold1, "CH4F300.KEN")) 'Ｆ３
                FD.基024F3国WK_DIV(1)
                FD.基024F32国WKIN(IO.Path.Combine(wPath, gFold1, "CH4F300.KEN")) 'Ｆ３
                FD.基024F32国WK_DIV(1)
            End If

            If chF4f400 = 1 Then
                FD.基024F4国WKIN(IO.Path.Combine(wPath, gFold1, "CH4F400.KEN")) 'Ｆ４
                FD.基024F4国WK_DIV(1)
                FD.基024F42国WKIN(IO.Path.Combine(wPath, gFold1, "CH4F400.KEN")) 'Ｆ４
                FD.基024F42国WK_DIV(1)
                FD.基024F43国WKIN(IO.Path.Combine(wPath, gFold1, "CH4F400.KEN")) 'Ｆ４
                FD.基024F43国WK_DIV(1)
            End If

            ' The fifth family has one loader per file: CH5F100.KEN goes to the F1 loader followed
            ' by 1, and CH5F200.KEN goes to the F2 loader.
            If chF5f100 = 1 Then
                FD.基025F1国WKIN(IO.Path.Combine(wPath, gFold1, "CH5F100.KEN")) '（保有物件）Ｆ１
                FD.基025F1国WK_DIV(1)
            End If

            If chF5f200 = 1 Then
                FD.基025F2国WKIN(IO.Path.Combine(wPath, gFold1, "CH5F200.KEN")) 'Ｆ２
            End If

            '再掲
            If chF1f500 = 1 Then
                ' The 再掲 files CH?F500 to CH?F800 go to the same loaders as CH?F100 to CH?F400 of
                ' the same family, with F500 matching F100, F600 matching F200, and so on. They
                ' run after the whole first group, so a loader receives its first-group file, when
                ' present, before its 再掲 file.
                FD.基021F1国WKIN(IO.Path.Combine(wPath, gFold1, "CH1F500.KEN")) '（保有物件）Ｆ１
                ' The value 2 here, against 1 after CH1F100.KEN, is the only argument that tells
                ' the two uses of this loader family apart, apart from the file path itself.
                FD.基021F1国WK_DIV(2)
                FD.基021F12国WKIN(IO.Path.Combine(wPath, gFold1, "CH1F500.KEN")) '（居住物件）Ｆ１
                FD.基021F12国WK_DIV(2)
                FD.基021F13国WKIN(IO.Path.Combine(wPath, gFold1, "CH1F500.KEN")) '（老朽物件）Ｆ１
                FD.基021F13国WK_DIV(2)
            End If

            If chF1f600 = 1 Then
                FD.基021F2国WKIN(IO.Path.Combine(wPath, gFold1, "CH1F600.KEN")) 'Ｆ２
                FD.基021F2国WK_DIV(2)
            End If

            If chF1f700 = 1 Then
                FD.基021F3国WKIN(IO.Path.Combine(wPath, gFold1, "CH1F700.KEN")) 'Ｆ３
                FD.基021F3国WK_DIV(2)
                FD.基021F32国WKIN(IO.Path.Combine(wPath, gFold1, "CH1F700.KEN")) 'Ｆ３
                FD.基021F32国WK_DIV(2)
            End If

            If chF1f800 = 1 Then
                FD.基021F4国WKIN(IO.Path.Combine(wPath, gFold1, "CH1F800.KEN")) 'Ｆ４
                FD.基021F4国WK_DIV(2)
                FD.基021F42国WKIN(IO.Path.Combine(wPath, gFold1, "CH1F800.KEN")) 'Ｆ４
                FD.基021F42国WK_DIV(2)
                FD.基021F43国WKIN(IO.Path.Combine(wPath, gFold1, "CH1F800.KEN")) 'Ｆ４
                FD.基021F43国WK_DIV(2)
            End If

            If chF2f500 = 1 Then
                FD.基022F1国WKIN(IO.Path.Combine(wPath, gFold1, "CH2F500.KEN")) '（保有物件）Ｆ１
                FD.基022F1国WK_DIV(2)
                FD.基022F12国WKIN(IO.Path.Combine(wPath, gFold1, "CH2F500.KEN")) '（居住物件）Ｆ１
                FD.基022F12国WK_DIV(2)
                FD.基022F13国WKIN(IO.Path.Combine(wPath, gFold1, "CH2F500.KEN")) '（老朽物件）Ｆ１
                FD.基022F13国WK_DIV(2)
            End If

            If chF2f600 = 1 Then
                FD.基022F2国WKIN(IO.Path.Combine(wPath, gFold1, "CH2F600.KEN")) 'Ｆ２
                FD.基022F2国WK_DIV(2)
            End If

            If chF2f700 = 1 Then
                FD.基022F3国WKIN(IO.Path.Combine(wPath, gFold1, "CH2F700.KEN")) 'Ｆ３
                FD.基022F3国WK_DIV(2)
                FD.基022F32国WKIN(IO.Path.Combine(wPath, gFold1, "CH2F700.KEN")) 'Ｆ３
                FD.基022F32国WK_DIV(2)
            End If

            If chF2f800 = 1 Then
                FD.基022F4国WKIN(IO.Path.Combine(wPath, gFold1, "CH2F800.KEN")) 'Ｆ４
                FD.基022F4国WK_DIV(2)
                FD.基022F42国WKIN(IO.Path.Combine(wPath, gFold1, "CH2F800.KEN")) 'Ｆ４
                FD.基022F42国WK_DIV(2)
                FD.基022F43国WKIN(IO.Path.Combine(wPath, gFold1, "CH2F800.KEN")) 'Ｆ４
                FD.基022F43国WK_DIV(2)
            End If

            If chF3f500 = 1 Then
                FD.基023F1国WKIN(IO.Path.Combine(wPath, gFold1, "CH3F500.KEN")) '（保有物件）Ｆ１
                FD.基023F1国WK_DIV(2)
                FD.基023F12国WKIN(IO.Path.Combine(wPath, gFold1, "CH3F500.KEN")) '（居住物件）Ｆ１
                FD.基023F12国WK_DIV(2)
            End If

            If chF3f600 = 1 Then
                FD.基023F2国WKIN(IO.Path.Combine(wPath, gFold1, "CH3F600.KEN")) 'Ｆ２
                FD.基023F2国WK_DIV(2)
            End If

            If chF3f700 = 1 Then
                FD.基023F3国WKIN(IO.Path.Combine(wPath, gFold1, "CH3F700.KEN")) 'Ｆ３
                FD.基023F3国WK_DIV(2)
            End If

            If chF3f800 = 1 Then
                FD.基023F4国WKIN(IO.Path.Combine(wPath, gFold1, "CH3F800.KEN")) 'Ｆ４
                FD.基023F4国WK_DIV(2)
                FD.基023F42国WKIN(IO.Path.Combine(wPath, gFold1, "CH3F800.KEN")) 'Ｆ４
                FD.基023F42国WK_DIV(2)
            End If

            If chF4f500 = 1 Then
                FD.基024F1国WKIN(IO.Path.Combine(wPath, gFold1, "CH4F500.KEN")) '（保有物件）Ｆ１
                FD.基024F1国WK_DIV(2)
                FD.基024F12国WKIN(IO.Path.Combine(wPath, gFold1, "CH4F500.KEN")) '（居住物件）Ｆ１
                FD.基024F12国WK_DIV(2)
                FD.基024F13国WKIN(IO.Path.Combine(wPath, gFold1, "CH4F500.KEN")) '（老朽物件）Ｆ１
                FD.基024F13国WK_DIV(2)
            End If

            If chF4f600 = 1 Then
                FD.基024F2国WKIN(IO.Path.Combine(wPath, gFold1, "CH4F600.KEN")) 'Ｆ２
                FD.基024F2国WK_DIV(2)
            End If

            If chF4f700 = 1 Then
                FD.基024F3国WKIN(IO.Path.Combine(wPath, gFold1, "CH4F700.KEN")) 'Ｆ３
                FD.基024F3国WK_DIV(2)
                FD.基024F32国WKIN(IO.Path.Combine(wPath, gFold1, "CH4F700.KEN")) 'Ｆ３
                FD.基024F32国WK_DIV(2)
            End If

            If chF4f800 = 1 Then
                FD.基024F4国WKIN(IO.Path.Combine(wPath, gFold1, "CH4F800.KEN")) 'Ｆ４
                FD.基024F4国WK_DIV(2)
                FD.基024F42国WKIN(IO.Path.Combine(wPath, gFold1, "CH4F800.KEN")) 'Ｆ４
                FD.基024F42国WK_DIV(2)
                FD.基024F43国WKIN(IO.Path.Combine(wPath, gFold1, "CH4F800.KEN")) 'Ｆ４
                FD.基024F43国WK_DIV(2)
            End If

            If chF5f300 = 1 Then
                ' CH5F300.KEN goes to the same loader as CH5F100.KEN and is followed by 2, in line
                ' with the other 再掲 files.
                FD.基025F1国WKIN(IO.Path.Combine(wPath, gFold1, "CH5F300.KEN")) 'Ｆ５
                FD.基025F1国WK_DIV(2)
            End If

            ' CHK1000.KEN is loaded last, after both groups, and is not followed by any _DIV call.
            If chK1000 = 1 Then
                FD.基安定国WKIN(IO.Path.Combine(wPath, gFold1, "CHK1000.KEN"))
            End If

            '-------------------------------------------------------------------------------
            '   終了処理
            '-------------------------------------------------------------------------------
            rtn = True

        Catch ex As Exception
            ' Any exception is rethrown with "入力処理 " put before its message and the original kept
            ' as InnerException, so the caller can see where it failed. Loads already done on FD
            ' before the failure are not undone here.
            Throw New Exception("入力処理 " & ex.Message, ex)
        Finally

        End Try
        '-------------------------------------------------------------------------------
        '   戻り値
        '-------------------------------------------------------------------------------
        Return rtn

    End Function


#End Region

End Class
