''' <summary>
''' Records metadata for uploaded archive files in the Upload一覧 table, and derives that metadata
''' from each file name. VaridateFileName decides whether a name is rejected by checking its ".lzh"
''' extension, its type code, its length and its numeric fields. UpdateUploadListTable acts on that
''' result. For a rejected name it blanks the row and records the name in REMARKS; otherwise it
''' parses the codes, looks up their names through ClsCommon.Refer and marks the one flag column
''' that belongs to the file type. The flag columns come from per-type lists that the constructor
''' builds into hsSetFileType. Both public database methods log failures with client IP, browser,
''' UserId and SessionId before rethrowing.
''' </summary>
Public Class ClsUploadList
    ''' <summary>
    ''' Shared helper, used both for master-table lookups (Refer) and for writing log lines.
    ''' </summary>
    Private cm As New ClsCommon
    ''' <summary>
    ''' Optional. It is set only by the constructor overload that receives a non-null request, and
    ''' it is used only to add browser name and version to log lines.
    ''' </summary>
    Private Request As System.Web.HttpRequest

    ''' <summary>
    ''' One list per file type, each filled by SetFileTypeValue with the same nine column names in
    ''' the same order; only the column belonging to that type carries "○", the rest are blank.
    ''' </summary>
    Private SetFileTypeVal_dg As New List(Of FileTypeValTbl)
    Private SetFileTypeVal_dn As New List(Of FileTypeValTbl)
    Private SetFileTypeVal_dh As New List(Of FileTypeValTbl)
    Private SetFileTypeVal_dj As New List(Of FileTypeValTbl)
    Private SetFileTypeVal_chh As New List(Of FileTypeValTbl)
    Private SetFileTypeVal_chj As New List(Of FileTypeValTbl)
    Private SetFileTypeVal_chk As New List(Of FileTypeValTbl)
    Private SetFileTypeVal_chm As New List(Of FileTypeValTbl)
    Private SetFileTypeVal_chs As New List(Of FileTypeValTbl)

    ''' <summary>
    ''' Maps each lowercase type code to its list, so UpdateUploadListTable can pick the flag
    ''' columns from the file-name prefix.
    ''' </summary>
    Private hsSetFileType As Hashtable = New Hashtable

    ''' <summary>
    ''' Both values are only copied into log lines, so callers should set UserId and SessionId
    ''' before calling the database methods if the log should carry them.
    ''' </summary>
    Private _userId As String = String.Empty
    Private _sessionId As String = String.Empty

    ''' <summary>
    ''' Type codes are matched against the lowercased file name with Contains, so they count
    ''' wherever they appear in the name, not only as its prefix.
    ''' </summary>
    Private Const CN_FILETYPE_DG As String = "dg"
    Private Const CN_FILETYPE_DN As String = "dn"
    Private Const CN_FILETYPE_DH As String = "dh"
    Private Const CN_FILETYPE_DJ As String = "dj"
    Private Const CN_FILETYPE_CHH As String = "chh"
    Private Const CN_FILETYPE_CHJ As String = "chj"
    Private Const CN_FILETYPE_CHK As String = "chk"
    Private Const CN_FILETYPE_CHM As String = "chm"
    Private Const CN_FILETYPE_CHS As String = "chs"

    ''' <summary>
    ''' Expected total file-name lengths including ".lzh": 17 for the short dg form (2-letter code
    ''' plus 11 digits), 23 for the long dg form (2 plus 17), 15 for the other two-letter types (2
    ''' plus 9) and 16 for the three-letter ch types (3 plus 9).
    ''' </summary>
    Private Const CN_FILENAMELENGTH_DG As Integer = 17
    Private Const CN_FILENAMELENGTH_DG_L As Integer = 23
    Private Const CN_FILENAMELENGTH_RYOUKYU As Integer = 15
    Private Const CN_FILENAMELENGTH_CHOUKOU As Integer = 16


    Public Property UserId() As String
        Get
            Return _userId
        End Get
        Set(ByVal value As String)
            _userId = value
        End Set
    End Property

    Public Property SessionId() As String
        Get
            Return _sessionId
        End Get
        Set(ByVal value As String)
            _sessionId = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the per-type column tables. SetFileTypeValue must run only once per instance, because
    ''' Hashtable.Add throws on a key that is already present.
    ''' </summary>
    Public Sub New()
        SetFileTypeValue()
    End Sub

    ''' <summary>
    ''' Chains to the parameterless constructor first so the tables exist; with a null request the
    ''' instance still works, but log lines get an empty browser field.
    ''' </summary>
    Public Sub New(ByVal HttpReq As System.Web.HttpRequest)
        Me.New
        If Not HttpReq Is Nothing Then Me.Request = HttpReq
    End Sub

    ''' <summary>
    ''' Reads file name, date and time for every row of UPLOAD一覧. Returns Nothing rather than an
    ''' empty list when the table has no rows, so callers must test for Nothing; errors are logged
    ''' and rethrown.
    ''' </summary>
    Public Function GetFileInfoFromUploadTbl(ByVal db As OdbcDbIf) As List(Of FileInfoTable)

        Dim dt As DataTable = New DataTable
        Dim rtnFileInfo As New List(Of FileInfoTable)
        Dim sql As String = "Select Filename, Filedate, Filetime From UPLOAD一覧"

        sql &= ";"

        Try
            dt = db.ExecuteSql(sql, -1)

            If dt.Rows.Count = 0 Then
                rtnFileInfo = Nothing
                LogWrite("ClsUploadList", System.Reflection.MethodBase.GetCurrentMethod.Name, "UPLOAD一覧テーブルにレコードがありませんでした。")
            Else
                ' FileInfoTable is a structure, so each Add stores a copy of the current values,
                ' and reusing one variable across rows does not make all entries alike.
                Dim FileInfo As New FileInfoTable
                For Each dr As DataRow In dt.Rows
                    With FileInfo
                        .FileName = dr.Item("Filename").ToString
                        .FileCreateDate = dr.Item("Filedate").ToString
                        .FileCreateTime = dr.Item("Filetime").ToString
                    End With
                    rtnFileInfo.Add(FileInfo)
                Next
            End If
        Catch ex As Exception
            rtnFileInfo = Nothing
            LogWrite("ClsUploadList", System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
            Throw ex
        Finally
            dt = Nothing
        End Try
        Return rtnFileInfo

    End Function

    ''' <summary>
    ''' Rewrites the Upload一覧 row whose Filename equals FileName. Returns True once the update has
    ''' run, even when no row matched, which is only logged. Any failure is logged and rethrown, so
    ''' False never reaches a caller.
    ''' </summary>
    Public Function UpdateUploadListTable(ByVal db As OdbcDbIf, ByVal FileName As String) As Boolean

        Dim sql As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim tcd As String = String.Empty
        Dim tnm As String = String.Empty
        Dim hcd As String = String.Empty
        Dim hnm As String = String.Empty
        Dim seikyuYM As String = String.Empty
        Dim nendo As String = String.Empty
        Dim fileKbn As String = String.Empty
        Dim fileNameSub As String = String.Empty
        Dim fileNameLen As Integer = 9
        Dim IDX As Integer = 2

        UpdateUploadListTable = False

        Try
            ' Single quotes are doubled because the name is embedded in string literals in REMARKS
            ' and the WHERE clause.
            Dim sqlFileName As String = FileName.Replace("'", "''")

            ' VaridateFileName returns True for a rejected name, so this branch handles invalid
            ' names: all derived and flag columns are blanked and REMARKS records the offending
            ' name.
            If VaridateFileName(FileName) = True Then
                sql.Append("Update Upload一覧 Set")
                sql.Append(String.Format(" TNM = '{0}'", String.Empty))
                sql.Append(String.Format(", HNM = '{0}'", String.Empty))
                sql.Append(String.Format(", TUKI = '{0}'", String.Empty))
                sql.Append(String.Format(", NENDO = '{0}'", String.Empty))
                sql.Append(String.Format(", KLGET = '{0}'", String.Empty))
                sql.Append(String.Format(", KLNEN = '{0}'", String.Empty))
                sql.Append(String.Format(", KLHEN = '{0}'", String.Empty))
                sql.Append(String.Format(", KLJIS = '{0}'", String.Empty))
                sql.Append(String.Format(", CHKIB = '{0}'", String.Empty))
                sql.Append(String.Format(", CHJIG = '{0}'", String.Empty))
                sql.Append(String.Format(", CHHEN = '{0}'", String.Empty))
                sql.Append(String.Format(", ELNORIX = '{0}'", String.Empty))
                sql.Append(String.Format(", TELVENIA = '{0}'", String.Empty))
                sql.Append(String.Format(", REMARKS = '不正ファイル名：{0}'", sqlFileName))
                sql.Append(String.Format(" Where Filename = '{0}'", sqlFileName))
                sql.Append(";")
            Else
                ' Works on the lowercased part before the first dot. The digit block starts at
                ' IDX, right after the type code, and fileNameLen is its length.
                fileNameSub = FileName.ToLower.Substring(0, FileName.IndexOf("."))
                If fileNameSub.Contains(CN_FILETYPE_DG) = True Then
                    fileKbn = fileNameSub.Substring(0, 2)
                    ' A 19-character stem is the long dg form. For example, stem
                    ' "dg13101111122333344" gives block "13101111122333344" and seikyuYM
                    ' "1111/22-3333/44". Any other dg stem takes an 11-digit block, so
                    ' "dg13101111122" gives "1111/22".
                    If fileNameSub.Length = 19 Then
                        fileNameLen = CN_FILENAMELENGTH_DG
                        seikyuYM = String.Format("{0}/{1}-{2}/{3}", fileNameSub.Substring(IDX, fileNameLen).Substring(5, 4), _
                                                                    fileNameSub.Substring(IDX, fileNameLen).Substring(9, 2), _
                                                                    fileNameSub.Substring(IDX, fileNameLen).Substring(11, 4), _
                                                                    fileNameSub.Substring(IDX, fileNameLen).Substring(CN_FILENAMELENGTH_RYOUKYU, 2))
                    Else
                        fileNameLen = 11
                        seikyuYM = String.Format("{0}/{1}", fileNameSub.Substring(IDX, fileNameLen).Substring(5, 4), _
                                                            fileNameSub.Substring(IDX, fileNameLen).Substring(9, 2))
                    End If
                Else
                    ' Three-letter ch codes move the block start to index 3, while other types
                    ' keep index 2. The block is 9 digits, and its four digits after the two code
                    ' fields become NENDO; for example, stem "chh131011111" gives nendo "1111".
                    IDX = IIf(fileNameSub.Contains("ch"), 3, IDX)
                    fileKbn = IIf(fileNameSub.Contains("ch"), fileNameSub.Substring(0, 3), fileNameSub.Substring(0, 2))
                    nendo = fileNameSub.Substring(IDX, fileNameLen).Substring(5, 4)
                End If

                ' The first two block digits are TCD and the next three are HCD. Both are written
                ' unquoted as numbers, and VaridateFileName has already required them to parse as
                ' integers. Their names are looked up in 都道府県ﾏｽﾀ, and in 保険者マスタ keyed by both
                ' codes.
                tcd = fileNameSub.Substring(IDX, fileNameLen).Substring(0, 2)
                tnm = cm.Refer("都道府県ﾏｽﾀ", "TNM", String.Format("TCD = {0}", tcd), String.Empty)

                hcd = fileNameSub.Substring(IDX, fileNameLen).Substring(2, 3)
                hnm = cm.Refer("保険者マスタ", "HNM", String.Format("TCD = {0} And Hcd = {1}", tcd, hcd), String.Empty)

                sql.Append("Update Upload一覧 Set")
                sql.Append(String.Format(" TCD = {0}", tcd))
                sql.Append(String.Format(", TNM = '{0}'", tnm))
                sql.Append(String.Format(", HCD = {0}", hcd))
                sql.Append(String.Format(", HNM = '{0}'", hnm))
                sql.Append(String.Format(", TUKI = '{0}'", seikyuYM))
                sql.Append(String.Format(", NENDO = '{0}'", nendo))

                ' fileKbn, the first two or three stem characters, selects the type's list. The
                ' list sets all nine flag columns, so a row that changes type loses its previous
                ' mark.
                For Each sft As FileTypeValTbl In hsSetFileType(fileKbn)
                    sql.Append(String.Format(", {0} = '{1}'", sft.ItemName, sft.Value))
                Next

                ' REMARKS is cleared so that a previously rejected name no longer carries its
                ' message.
                sql.Append(String.Format(", REMARKS = '{0}'", String.Empty))
                sql.Append(String.Format(" Where Filename = '{0}'", sqlFileName))
                sql.Append(";")
            End If

            ' A result of zero is logged as no matching row but is not treated as a failure.
            If db.ExecuteSql5(sql.ToString, -1) = 0 Then
                LogWrite("ClsUploadList", System.Reflection.MethodBase.GetCurrentMethod.Name, String.Format("UPLOAD一覧テーブルに更新対象レコードがありませんでした。 [ファイル名:{0}]", FileName))
            End If

            UpdateUploadListTable = True

        Catch ex As Exception
            LogWrite("ClsUploadList", System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
            Throw ex
        Finally

        End Try

        Return UpdateUploadListTable

    End Function

    ''' <summary>
    ''' Returns True when the name is rejected and False when it passes. The checks run in order:
    ''' extension, type code, total length per type, then the integer fields of the digit block. The
    ''' last two checks run only while the name still passes, so each can rely on the earlier ones,
    ''' for instance on ".lzh" being present before the stem is cut.
    ''' </summary>
    Public Function VaridateFileName(ByVal FileName As String) As Boolean
        Dim targetName As String = FileName.ToLower

        VaridateFileName = False
        '-- 拡張子をチェック
        If targetName.Contains(".lzh") = False Then
            VaridateFileName = True
        End If

        '-- ファイルタイプをチェック
        If targetName.Contains(CN_FILETYPE_DG) = False And _
           targetName.Contains(CN_FILETYPE_DN) = False And _
           targetName.Contains(CN_FILETYPE_DH) = False And _
           targetName.Contains(CN_FILETYPE_DJ) = False And _
           targetName.Contains(CN_FILETYPE_CHH) = False And _
           targetName.Contains(CN_FILETYPE_CHJ) = False And _
           targetName.Contains(CN_FILETYPE_CHK) = False And _
           targetName.Contains(CN_FILETYPE_CHM) = False And _
           targetName.Contains(CN_FILETYPE_CHS) = False Then
            VaridateFileName = True
        End If

        '-- ファイル名文字列長チェック
        If VaridateFileName = False Then
            ' The dg test comes first, so a name containing "dg" is length-checked as dg even if
            ' another code also appears in it.
            If targetName.Contains(CN_FILETYPE_DG) Then
                If FileName.Length <> CN_FILENAMELENGTH_DG And _
                   FileName.Length <> CN_FILENAMELENGTH_DG_L Then
                    VaridateFileName = True
                End If
            ElseIf targetName.Contains(CN_FILETYPE_CHH) Or _
                   targetName.Contains(CN_FILETYPE_CHJ) Or _
                   targetName.Contains(CN_FILETYPE_CHK) Or _
                   targetName.Contains(CN_FILETYPE_CHM) Or _
                   targetName.Contains(CN_FILETYPE_CHS) Then
                If FileName.Length <> CN_FILENAMELENGTH_CHOUKOU Then
                    VaridateFileName = True
                End If
            Else
                If FileName.Length <> CN_FILENAMELENGTH_RYOUKYU Then
                    VaridateFileName = True
                End If
            End If
        End If

        '-- 数値チェック
        If VaridateFileName = False Then
            ' IDX and LenVar follow the same rules as IDX and fileNameLen in
            ' UpdateUploadListTable, so both methods read the same digits.
            Dim fileSub As String = targetName.Substring(0, targetName.IndexOf(".lzh"))

            Dim LenVar As Integer = 9
            Dim IDX As Integer = 2

            If fileSub.Contains(CN_FILETYPE_DG) = True Then
                If fileSub.Length = 19 Then
                    LenVar = CN_FILENAMELENGTH_DG
                Else
                    LenVar = 11
                End If
            Else
                IDX = IIf(fileSub.Contains("ch"), 3, IDX)
            End If

            Dim TryConv As Integer

            ' Block digits 0-1 and 2-4 must parse as integers; these are the values
            ' UpdateUploadListTable writes unquoted into SQL.
            If Integer.TryParse(fileSub.Substring(IDX, LenVar).Substring(0, 2), TryConv) = False Then
                VaridateFileName = True
            End If


            If VaridateFileName = False Then
                If Integer.TryParse(fileSub.Substring(IDX, LenVar).Substring(2, 3), TryConv) = False Then
                    VaridateFileName = True
                End If
            End If

            If VaridateFileName = False Then
                ' For dg, six digits from offset 5 are checked; for other types, four. The long dg
                ' form also checks six digits from offset 11. For example, block
                ' "13101111122333344" checks "111122" and then "333344".
                Dim nendoLen As Integer = IIf(fileSub.Contains(CN_FILETYPE_DG), 6, 4)
                If Integer.TryParse(fileSub.Substring(IDX, LenVar).Substring(5, nendoLen), TryConv) = False Then
                    VaridateFileName = True
                End If

                If VaridateFileName = False And LenVar = CN_FILENAMELENGTH_DG Then
                    If Integer.TryParse(fileSub.Substring(IDX, LenVar).Substring(11, nendoLen), TryConv) = False Then
                        VaridateFileName = True
                    End If
                End If
            End If

        End If
    End Function

    ''' <summary>
    ''' Fills the nine type lists and registers them under their codes. The marked columns are: dg
    ''' KLGET, dn KLNEN, dh KLHEN, dj KLJIS, chh CHKIB, chj CHJIG, chk CHHEN, chm ELNORIX, chs
    ''' TELVENIA. These column names must match those blanked for invalid names in
    ''' UpdateUploadListTable.
    ''' </summary>
    Private Sub SetFileTypeValue()

        SetFileTypeVal_dg.Add(New FileTypeValTbl("KLGET", "○"))
        SetFileTypeVal_dg.Add(New FileTypeValTbl("KLNEN", String.Empty))
        SetFileTypeVal_dg.Add(New FileTypeValTbl("KLHEN", String.Empty))
        SetFileTypeVal_dg.Add(New FileTypeValTbl("KLJIS", String.Empty))
        SetFileTypeVal_dg.Add(New FileTypeValTbl("CHKIB", String.Empty))
        SetFileTypeVal_dg.Add(New FileTypeValTbl("CHJIG", String.Empty))
        SetFileTypeVal_dg.Add(New FileTypeValTbl("CHHEN", String.Empty))
        SetFileTypeVal_dg.Add(New FileTypeValTbl("ELNORIX", String.Empty))
        SetFileTypeVal_dg.Add(New FileTypeValTbl("TELVENIA", String.Empty))

        SetFileTypeVal_dn.Add(New FileTypeValTbl("KLGET", String.Empty))
        SetFileTypeVal_dn.Add(New FileTypeValTbl("KLNEN", "○"))
        SetFileTypeVal_dn.Add(New FileTypeValTbl("KLHEN", String.Empty))
        SetFileTypeVal_dn.Add(New FileTypeValTbl("KLJIS", String.Empty))
        SetFileTypeVal_dn.Add(New FileTypeValTbl("CHKIB", String.Empty))
        SetFileTypeVal_dn.Add(New FileTypeValTbl("CHJIG", String.Empty))
        SetFileTypeVal_dn.Add(New FileTypeValTbl("CHHEN", String.Empty))
        SetFileTypeVal_dn.Add(New FileTypeValTbl("ELNORIX", String.Empty))
        SetFileTypeVal_dn.Add(New FileTypeValTbl("TELVENIA", String.Empty))

        SetFileTypeVal_dh.Add(New FileTypeValTbl("KLGET", String.Empty))
        SetFileTypeVal_dh.Add(New FileTypeValTbl("KLNEN", String.Empty))
        SetFileTypeVal_dh.Add(New FileTypeValTbl("KLHEN", "○"))
        SetFileTypeVal_dh.Add(New FileTypeValTbl("KLJIS", String.Empty))
        SetFileTypeVal_dh.Add(New FileTypeValTbl("CHKIB", String.Empty))
        SetFileTypeVal_dh.Add(New FileTypeValTbl("CHJIG", String.Empty))
        SetFileTypeVal_dh.Add(New FileTypeValTbl("CHHEN", String.Empty))
        SetFileTypeVal_dh.Add(New FileTypeValTbl("ELNORIX", String.Empty))
        SetFileTypeVal_dh.Add(New FileTypeValTbl("TELVENIA", String.Empty))

        SetFileTypeVal_dj.Add(New FileTypeValTbl("KLGET", String.Empty))
        SetFileTypeVal_dj.Add(New FileTypeValTbl("KLNEN", String.Empty))
        SetFileTypeVal_dj.Add(New FileTypeValTbl("KLHEN", String.Empty))
        SetFileTypeVal_dj.Add(New FileTypeValTbl("KLJIS", "○"))
        SetFileTypeVal_dj.Add(New FileTypeValTbl("CHKIB", String.Empty))
        SetFileTypeVal_dj.Add(New FileTypeValTbl("CHJIG", String.Empty))
        SetFileTypeVal_dj.Add(New FileTypeValTbl("CHHEN", String.Empty))
        SetFileTypeVal_dj.Add(New FileTypeValTbl("ELNORIX", String.Empty))
        SetFileTypeVal_dj.Add(New FileTypeValTbl("TELVENIA", String.Empty))

        SetFileTypeVal_chh.Add(New FileTypeValTbl("KLGET", String.Empty))
        SetFileTypeVal_chh.Add(New FileTypeValTbl("KLNEN", String.Empty))
        SetFileTypeVal_chh.Add(New FileTypeValTbl("KLHEN", String.Empty))
        SetFileTypeVal_chh.Add(New FileTypeValTbl("KLJIS", String.Empty))
        SetFileTypeVal_chh.Add(New FileTypeValTbl("CHKIB", "○"))
        SetFileTypeVal_chh.Add(New FileTypeValTbl("CHJIG", String.Empty))
        SetFileTypeVal_chh.Add(New FileTypeValTbl("CHHEN", String.Empty))
        SetFileTypeVal_chh.Add(New FileTypeValTbl("ELNORIX", String.Empty))
        SetFileTypeVal_chh.Add(New FileTypeValTbl("TELVENIA", String.Empty))

        SetFileTypeVal_chj.Add(New FileTypeValTbl("KLGET", String.Empty))
        SetFileTypeVal_chj.Add(New FileTypeValTbl("KLNEN", String.Empty))
        SetFileTypeVal_chj.Add(New FileTypeValTbl("KLHEN", String.Empty))
        SetFileTypeVal_chj.Add(New FileTypeValTbl("KLJIS", String.Empty))
        SetFileTypeVal_chj.Add(New FileTypeValTbl("CHKIB", String.Empty))
        SetFileTypeVal_chj.Add(New FileTypeValTbl("CHJIG", "○"))
        SetFileTypeVal_chj.Add(New FileTypeValTbl("CHHEN", String.Empty))
        SetFileTypeVal_chj.Add(New FileTypeValTbl("ELNORIX", String.Empty))
        SetFileTypeVal_chj.Add(New FileTypeValTbl("TELVENIA", String.Empty))

        SetFileTypeVal_chk.Add(New FileTypeValTbl("KLGET", String.Empty))
        SetFileTypeVal_chk.Add(New FileTypeValTbl("KLNEN", String.Empty))
        SetFileTypeVal_chk.Add(New FileTypeValTbl("KLHEN", String.Empty))
        SetFileTypeVal_chk.Add(New FileTypeValTbl("KLJIS", String.Empty))
        SetFileTypeVal_chk.Add(New FileTypeValTbl("CHKIB", String.Empty))
        SetFileTypeVal_chk.Add(New FileTypeValTbl("CHJIG", String.Empty))
        SetFileTypeVal_chk.Add(New FileTypeValTbl("CHHEN", "○"))
        SetFileTypeVal_chk.Add(New FileTypeValTbl("ELNORIX", String.Empty))
        SetFileTypeVal_chk.Add(New FileTypeValTbl("TELVENIA", String.Empty))

        SetFileTypeVal_chm.Add(New FileTypeValTbl("KLGET", String.Empty))
        SetFileTypeVal_chm.Add(New FileTypeValTbl("KLNEN", String.Empty))
        SetFileTypeVal_chm.Add(New FileTypeValTbl("KLHEN", String.Empty))
        SetFileTypeVal_chm.Add(New FileTypeValTbl("KLJIS", String.Empty))
        SetFileTypeVal_chm.Add(New FileTypeValTbl("CHKIB", String.Empty))
        SetFileTypeVal_chm.Add(New FileTypeValTbl("CHJIG", String.Empty))
        SetFileTypeVal_chm.Add(New FileTypeValTbl("CHHEN", String.Empty))
        SetFileTypeVal_chm.Add(New FileTypeValTbl("ELNORIX", "○"))
        SetFileTypeVal_chm.Add(New FileTypeValTbl("TELVENIA", String.Empty))

        SetFileTypeVal_chs.Add(New FileTypeValTbl("KLGET", String.Empty))
        SetFileTypeVal_chs.Add(New FileTypeValTbl("KLNEN", String.Empty))
        SetFileTypeVal_chs.Add(New FileTypeValTbl("KLHEN", String.Empty))
        SetFileTypeVal_chs.Add(New FileTypeValTbl("KLJIS", String.Empty))
        SetFileTypeVal_chs.Add(New FileTypeValTbl("CHKIB", String.Empty))
        SetFileTypeVal_chs.Add(New FileTypeValTbl("CHJIG", String.Empty))
        SetFileTypeVal_chs.Add(New FileTypeValTbl("CHHEN", String.Empty))
        SetFileTypeVal_chs.Add(New FileTypeValTbl("ELNORIX", String.Empty))
        SetFileTypeVal_chs.Add(New FileTypeValTbl("TELVENIA", "○"))

        ' Hashtable.Add throws ArgumentException on a duplicate key, so calling this method twice
        ' on one instance fails.
        hsSetFileType.Add(CN_FILETYPE_DG, SetFileTypeVal_dg)
        hsSetFileType.Add(CN_FILETYPE_DN, SetFileTypeVal_dn)
        hsSetFileType.Add(CN_FILETYPE_DH, SetFileTypeVal_dh)
        hsSetFileType.Add(CN_FILETYPE_DJ, SetFileTypeVal_dj)
        hsSetFileType.Add(CN_FILETYPE_CHH, SetFileTypeVal_chh)
        hsSetFileType.Add(CN_FILETYPE_CHJ, SetFileTypeVal_chj)
        hsSetFileType.Add(CN_FILETYPE_CHK, SetFileTypeVal_chk)
        hsSetFileType.Add(CN_FILETYPE_CHM, SetFileTypeVal_chm)
        hsSetFileType.Add(CN_FILETYPE_CHS, SetFileTypeVal_chs)
    End Sub

    ''' <summary>
    ''' Reads the client address from HttpContext.Current, so it needs a current HTTP request.
    ''' Browser text comes from the optional Request field, and user and session from the
    ''' properties. Only ex.Source and ex.Message are logged, not the stack trace.
    ''' </summary>
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal ex As Exception)
        Dim userIP As String = System.Web.HttpContext.Current.Request.UserHostAddress
        Dim brauzer As String = If(Request Is Nothing, String.Empty, Request.Browser.Browser + Request.Browser.Version)
        Dim sesid As String = String.Empty
        Dim user As String = String.Empty
        Dim fmt As String = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}"

        user = _userId
        sesid = _sessionId
        cm.LogWrite(String.Format(fmt, userIP, brauzer, sesid, user, ClassName, FunctionName, ex.Source, ex.Message))
    End Sub

    ''' <summary>
    ''' Same line layout as the exception overload, with the message text in place of source and
    ''' message.
    ''' </summary>
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal Msg As String)
        Dim userIP As String = System.Web.HttpContext.Current.Request.UserHostAddress
        Dim brauzer As String = If(Request Is Nothing, String.Empty, Request.Browser.Browser + Request.Browser.Version)
        Dim sesid As String = String.Empty
        Dim user As String = String.Empty
        Dim fmt As String = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}"

        user = _userId
        sesid = _sessionId
        cm.LogWrite(String.Format(fmt, userIP, brauzer, sesid, user, ClassName, FunctionName, Msg))
    End Sub

    ''' <summary>
    ''' One column assignment appended to the UPDATE: ItemName is used verbatim as the column name,
    ''' and Value is placed inside quotes.
    ''' </summary>
    Structure FileTypeValTbl
        Dim ItemName As String
        Dim Value As String
        Public Sub New(ByVal Item As String, ByVal setValue As String)
            ItemName = Item
            Value = setValue
        End Sub
    End Structure

    ''' <summary>
    ''' One row of UPLOAD一覧 as read by GetFileInfoFromUploadTbl; date and time hold the database
    ''' values converted with ToString.
    ''' </summary>
    Structure FileInfoTable
        Dim FileName As String
        Dim FileCreateDate As String
        Dim FileCreateTime As String
        Public Sub New(ByVal FName As String, ByVal FDate As String, ByVal FTime As String)
            FileName = FName
            FileCreateDate = FDate
            FileCreateTime = FTime
        End Sub
    End Structure

End Class
