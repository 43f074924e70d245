Imports System.Data.Odbc

Partial Public Class 基024F3画
    Inherits System.Web.UI.Page

    ''' <summary>データ設定処理</summary>
    Private Function Gamen_Set(Rd As OdbcDataReader) As Boolean

        入力フラグ.Text = IIf(Not IsDBNull(Rd("tb2_入力フラグ")), String.Format("{0:0}", Rd("tb2_入力フラグ")), "0") ' 入力フラグ
        ' Rd must already be positioned on a row, and every tb1_/tb2_ column named below must
        ' exist in the result, or the indexer throws.
        H07101.Text = IIf(Not IsDBNull(Rd("tb1_H07101")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07101")), "0") ' セ合計特定件数
        H07801.Text = IIf(Not IsDBNull(Rd("tb1_H07801")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07801")), "0") ' 初診　計
        H07901.Text = IIf(Not IsDBNull(Rd("tb1_H07901")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07901")), "0") ' 再診　計
        H08001.Text = IIf(Not IsDBNull(Rd("tb1_H08001")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08001")), "0") ' 外来診療計　計
        H11101.Text = IIf(Not IsDBNull(Rd("tb2_H11101")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11101")), "0") ' で計
        H11801.Text = IIf(Not IsDBNull(Rd("tb2_H11801")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11801")), "0") ' 初診　計
        H11901.Text = IIf(Not IsDBNull(Rd("tb2_H11901")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11901")), "0") ' 再診　計
        H12001.Text = IIf(Not IsDBNull(Rd("tb2_H12001")), String.Format("{0:###,###,###,##0}", Rd("tb2_H12001")), "0") ' 外来診療計　計
        ' These four values are not formatted, so they get no thousands separators, and a null
        ' becomes an empty string instead of "0". A blank box therefore means no value rather than
        ' zero.
        H01001.Text = IIf(Not IsDBNull(Rd("tb1_H01001")), Rd("tb1_H01001"), "") ' 在宅患者数　訪問診療　計
        H08101.Text = IIf(Not IsDBNull(Rd("tb1_H08101")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08101")), "0") ' 投薬　計
        H08801.Text = IIf(Not IsDBNull(Rd("tb1_H08801")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08801")), "0") ' 投薬料　計
        H08901.Text = IIf(Not IsDBNull(Rd("tb1_H08901")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08901")), "0") ' 処方料　計
        H09001.Text = IIf(Not IsDBNull(Rd("tb1_H09001")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09001")), "0") ' 薬剤料　計
        H09101.Text = IIf(Not IsDBNull(Rd("tb2_H09101")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09101")), "0") ' 検査
        H09801.Text = IIf(Not IsDBNull(Rd("tb2_H09801")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09801")), "0") ' 検査料
        H09901.Text = IIf(Not IsDBNull(Rd("tb2_H09901")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09901")), "0") ' 検体検査管理加算（Ⅳ）
        H10001.Text = IIf(Not IsDBNull(Rd("tb2_H10001")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10001")), "0") ' 画像診断
        H10101.Text = IIf(Not IsDBNull(Rd("tb2_H10101")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10101")), "0") ' 負担金による請求件数
        H10801.Text = IIf(Not IsDBNull(Rd("tb2_H10801")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10801")), "0") ' 投薬料
        H10901.Text = IIf(Not IsDBNull(Rd("tb2_H10901")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10901")), "0") ' 注射料
        H11001.Text = IIf(Not IsDBNull(Rd("tb2_H11001")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11001")), "0") ' 処置料
        H07102.Text = IIf(Not IsDBNull(Rd("tb1_H07102")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07102")), "0") ' 現年度分　計
        H07802.Text = IIf(Not IsDBNull(Rd("tb1_H07802")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07802")), "0") ' 初診　計
        H07902.Text = IIf(Not IsDBNull(Rd("tb1_H07902")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07902")), "0") ' 再診　計
        H08002.Text = IIf(Not IsDBNull(Rd("tb1_H08002")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08002")), "0") ' 外来診療計　計
        H11102.Text = IIf(Not IsDBNull(Rd("tb2_H11102")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11102")), "0") ' で　現年度分　計
        H11802.Text = IIf(Not IsDBNull(Rd("tb2_H11802")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11802")), "0") ' 初診　計
        H11902.Text = IIf(Not IsDBNull(Rd("tb2_H11902")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11902")), "0") ' 再診　計
        H12002.Text = IIf(Not IsDBNull(Rd("tb2_H12002")), String.Format("{0:###,###,###,##0}", Rd("tb2_H12002")), "0") ' 外来診療計　計
        H01002.Text = IIf(Not IsDBNull(Rd("tb1_H01002")), Rd("tb1_H01002"), "") ' 在宅患者数　訪問診療　現年度分
        H08102.Text = IIf(Not IsDBNull(Rd("tb1_H08102")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08102")), "0") ' 投薬　現年度分　計
        H08802.Text = IIf(Not IsDBNull(Rd("tb1_H08802")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08802")), "0") ' 投薬料　現年度分　計
        H08902.Text = IIf(Not IsDBNull(Rd("tb1_H08902")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08902")), "0") ' 処方料　現年度分　計
        H09002.Text = IIf(Not IsDBNull(Rd("tb1_H09002")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09002")), "0") ' 薬剤料　現年度分　計
        H09102.Text = IIf(Not IsDBNull(Rd("tb2_H09102")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09102")), "0") ' 検査　現年度分
        H09802.Text = IIf(Not IsDBNull(Rd("tb2_H09802")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09802")), "0") ' 検査料　現年度分
        H09902.Text = IIf(Not IsDBNull(Rd("tb2_H09902")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09902")), "0") ' 検体検査管理加算（Ⅳ）　現年度分
        H10002.Text = IIf(Not IsDBNull(Rd("tb2_H10002")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10002")), "0") ' 画像診断　現年度分
        H10102.Text = IIf(Not IsDBNull(Rd("tb2_H10102")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10102")), "0") ' 負担金等による請求件数　現年度分　計
        H10802.Text = IIf(Not IsDBNull(Rd("tb2_H10802")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10802")), "0") ' 投薬料
        H10902.Text = IIf(Not IsDBNull(Rd("tb2_H10902")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10902")), "0") ' 注射料
        H11002.Text = IIf(Not IsDBNull(Rd("tb2_H11002")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11002")), "0") ' 処置料
        H07103.Text = IIf(Not IsDBNull(Rd("tb1_H07103")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07103")), "0") ' 過年度分　計
        H07803.Text = IIf(Not IsDBNull(Rd("tb1_H07803")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07803")), "0") ' 初診　計
        H07903.Text = IIf(Not IsDBNull(Rd("tb1_H07903")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07903")), "0") ' 再診　計
        H08003.Text = IIf(Not IsDBNull(Rd("tb1_H08003")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08003")), "0") ' 外来診療計　計
        H11103.Text = IIf(Not IsDBNull(Rd("tb2_H11103")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11103")), "0") ' で　過年度分　計
        H11803.Text = IIf(Not IsDBNull(Rd("tb2_H11803")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11803")), "0") ' 初診　計
        H11903.Text = IIf(Not IsDBNull(Rd("tb2_H11903")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11903")), "0") ' 再診　計
        H12003.Text = IIf(Not IsDBNull(Rd("tb2_H12003")), String.Format("{0:###,###,###,##0}", Rd("tb2_H12003")), "0") ' 外来診療計　計
        H01003.Text = IIf(Not IsDBNull(Rd("tb1_H01003")), Rd("tb1_H01003"), "") ' 在宅患者数　訪問診療　過年度分
        H08103.Text = IIf(Not IsDBNull(Rd("tb1_H08103")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08103")), "0") ' 投薬　過年度分　計
        H08803.Text = IIf(Not IsDBNull(Rd("tb1_H08803")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08803")), "0") ' 投薬料　過年度分　計
        H08903.Text = IIf(Not IsDBNull(Rd("tb1_H08903")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08903")), "0") ' 処方料　過年度分　計
        H09003.Text = IIf(Not IsDBNull(Rd("tb1_H09003")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09003")), "0") ' 薬剤料　過年度分　計
        H09103.Text = IIf(Not IsDBNull(Rd("tb2_H09103")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09103")), "0") ' 検査　過年度分
        H09803.Text = IIf(Not IsDBNull(Rd("tb2_H09803")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09803")), "0") ' 検査料　過年度分
        H09903.Text = IIf(Not IsDBNull(Rd("tb2_H09903")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09903")), "0") ' 検体検査管理加算（Ⅳ）　過年度分
        H10003.Text = IIf(Not IsDBNull(Rd("tb2_H10003")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10003")), "0") ' 画像診断　過年度分
        H10103.Text = IIf(Not IsDBNull(Rd("tb2_H10103")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10103")), "0") ' 負担金等による請求件数　過年度分　計
        H10803.Text = IIf(Not IsDBNull(Rd("tb2_H10803")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10803")), "0") ' 投薬料
        H10903.Text = IIf(Not IsDBNull(Rd("tb2_H10903")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10903")), "0") ' 注射料
        H11003.Text = IIf(Not IsDBNull(Rd("tb2_H11003")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11003")), "0") ' 処置料
        H07104.Text = IIf(Not IsDBNull(Rd("tb1_H07104")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07104")), "0") ' 総計　計
        H07804.Text = IIf(Not IsDBNull(Rd("tb1_H07804")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07804")), "0") ' 初診　計
        H07904.Text = IIf(Not IsDBNull(Rd("tb1_H07904")), String.Format("{0:###,###,###,##0}", Rd("tb1_H07904")), "0") ' 再診　計
        H08004.Text = IIf(Not IsDBNull(Rd("tb1_H08004")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08004")), "0") ' 外来診療計　計
        H11104.Text = IIf(Not IsDBNull(Rd("tb2_H11104")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11104")), "0") ' で　総計　計
        H11804.Text = IIf(Not IsDBNull(Rd("tb2_H11804")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11804")), "0") ' 初診　計
        H11904.Text = IIf(Not IsDBNull(Rd("tb2_H11904")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11904")), "0") ' 再診　計
        H12004.Text = IIf(Not IsDBNull(Rd("tb2_H12004")), String.Format("{0:###,###,###,##0}", Rd("tb2_H12004")), "0") ' 外来診療計　計
        H01004.Text = IIf(Not IsDBNull(Rd("tb1_H01004")), Rd("tb1_H01004"), "") ' 在宅患者数　訪問診療　総計
        H08104.Text = IIf(Not IsDBNull(Rd("tb1_H08104")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08104")), "0") ' 投薬　総計　計
        H08804.Text = IIf(Not IsDBNull(Rd("tb1_H08804")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08804")), "0") ' 投薬料　総計　計
        H08904.Text = IIf(Not IsDBNull(Rd("tb1_H08904")), String.Format("{0:###,###,###,##0}", Rd("tb1_H08904")), "0") ' 処方料　総計　計
        H09004.Text = IIf(Not IsDBNull(Rd("tb1_H09004")), String.Format("{0:###,###,###,##0}", Rd("tb1_H09004")), "0") ' 薬剤料　総計　計
        H09104.Text = IIf(Not IsDBNull(Rd("tb2_H09104")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09104")), "0") ' 検査　総計
        H09804.Text = IIf(Not IsDBNull(Rd("tb2_H09804")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09804")), "0") ' 検査料　総計
        H09904.Text = IIf(Not IsDBNull(Rd("tb2_H09904")), String.Format("{0:###,###,###,##0}", Rd("tb2_H09904")), "0") ' 検体検査管理加算（Ⅳ）　総計
        H10004.Text = IIf(Not IsDBNull(Rd("tb2_H10004")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10004")), "0") ' 画像診断　総計
        H10104.Text = IIf(Not IsDBNull(Rd("tb2_H10104")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10104")), "0") ' 負担金等による請求件数　総計　計
        H10804.Text = IIf(Not IsDBNull(Rd("tb2_H10804")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10804")), "0") ' 投薬料
        H10904.Text = IIf(Not IsDBNull(Rd("tb2_H10904")), String.Format("{0:###,###,###,##0}", Rd("tb2_H10904")), "0") ' 注射料
        H11004.Text = IIf(Not IsDBNull(Rd("tb2_H11004")), String.Format("{0:###,###,###,##0}", Rd("tb2_H11004")), "0") ' 処置料

        ' "{0:00}" pads to two digits, so 5 shows "05". A null shows "0", not "00".
        TCD.Text = IIf(Not IsDBNull(Rd("tb1_都道府県番号")), String.Format("{0:00}", Rd("tb1_都道府県番号")), "0") ' 都道府県番号
        ' "{0:000}" pads to three digits, so 7 shows "007". A null shows "0", not "000".
        HCD.Text = IIf(Not IsDBNull(Rd("tb1_保険者番号")), String.Format("{0:000}", Rd("tb1_保険者番号")), "0") ' 保険者番号
        算定省令.Text = IIf(Not IsDBNull(Rd("tb1_省令8条")), Rd("tb1_省令8条"), "") ' 算定省令エラーフラグ

        '更新によりデータ変更の場合に対象Editを入力可に設定
        If 入力フラグ.Text <> "0" Then
            ' 入力フラグ was written with "{0:0}", so a null column reads "0" and leaves the page
            ' locked, while any other value, such as 1, unlocks it. Nothing here sets ReadOnly
            ' back to True, so with a flag of "0" the fields keep whatever state the markup or an
            ' earlier step gave them.
            H07801.ReadOnly = False : H07801.BackColor = System.Drawing.Color.White ' 初診　計
            H07901.ReadOnly = False : H07901.BackColor = System.Drawing.Color.White ' 再診　計
            H08001.ReadOnly = False : H08001.BackColor = System.Drawing.Color.White ' 外来診療計　計
            H11801.ReadOnly = False : H11801.BackColor = System.Drawing.Color.White ' 初診　計
            H11901.ReadOnly = False : H11901.BackColor = System.Drawing.Color.White ' 再診　計
            H12001.ReadOnly = False : H12001.BackColor = System.Drawing.Color.White ' 外来診療計　計
            H08801.ReadOnly = False : H08801.BackColor = System.Drawing.Color.White ' 投薬料　計
            H08901.ReadOnly = False : H08901.BackColor = System.Drawing.Color.White ' 処方料　計
            H09001.ReadOnly = False : H09001.BackColor = System.Drawing.Color.White ' 薬剤料　計
            H09801.ReadOnly = False : H09801.BackColor = System.Drawing.Color.White ' 検査料　計
            H09901.ReadOnly = False : H09901.BackColor = System.Drawing.Color.White ' 検体検査管理加算（Ⅳ）　計
            H10001.ReadOnly = False : H10001.BackColor = System.Drawing.Color.White ' 画像診断　計
            H10801.ReadOnly = False : H10801.BackColor = System.Drawing.Color.White ' 投薬料　計
            H10901.ReadOnly = False : H10901.BackColor = System.Drawing.Color.White ' 注射料　計
            H11001.ReadOnly = False : H11001.BackColor = System.Drawing.Color.White ' 処置料　計
            H07802.ReadOnly = False : H07802.BackColor = System.Drawing.Color.White ' 初診　計
            H07902.ReadOnly = False : H07902.BackColor = System.Drawing.Color.White ' 再診　計
            H08002.ReadOnly = False : H08002.BackColor = System.Drawing.Color.White ' 外来診療計　計
            H11802.ReadOnly = False : H11802.BackColor = System.Drawing.Color.White ' 初診　計
            H11902.ReadOnly = False : H11902.BackColor = System.Drawing.Color.White ' 再診　計
            H12002.ReadOnly = False : H12002.BackColor = System.Drawing.Color.White ' 外来診療計　計
            H08802.ReadOnly = False : H08802.BackColor = System.Drawing.Color.White ' 投薬料　現年度分　計
            H08902.ReadOnly = False : H08902.BackColor = System.Drawing.Color.White ' 処方料　現年度分　計
            H09002.ReadOnly = False : H09002.BackColor = System.Drawing.Color.White ' 薬剤料　現年度分　計
            H09802.ReadOnly = False : H09802.BackColor = System.Drawing.Color.White ' 検査料　現年度分
            H09902.ReadOnly = False : H09902.BackColor = System.Drawing.Color.White ' 検体検査管理加算（Ⅳ）　現年度分
            H10002.ReadOnly = False : H10002.BackColor = System.Drawing.Color.White ' 画像診断　現年度分
            H10802.ReadOnly = False : H10802.BackColor = System.Drawing.Color.White ' 投薬料　現年度分　計
            H10902.ReadOnly = False : H10902.BackColor = System.Drawing.Color.White ' 注射料　現年度分　計
            H11002.ReadOnly = False : H11002.BackColor = System.Drawing.Color.White ' 処置料　現年度分　計
            H07803.ReadOnly = False : H07803.BackColor = System.Drawing.Color.White ' 初診　計
            H07903.ReadOnly = False : H07903.BackColor = System.Drawing.Color.White ' 再診　計
            H08003.ReadOnly = False : H08003.BackColor = System.Drawing.Color.White ' 外来診療計　計
            H11803.ReadOnly = False : H11803.BackColor = System.Drawing.Color.White ' 初診　計
            H11903.ReadOnly = False : H11903.BackColor = System.Drawing.Color.White ' 再診　計
            H12003.ReadOnly = False : H12003.BackColor = System.Drawing.Color.White ' 外来診療計　計
            H08803.ReadOnly = False : H08803.BackColor = System.Drawing.Color.White ' 投薬料　過年度分　計
            H08903.ReadOnly = False : H08903.BackColor = System.Drawing.Color.White ' 処方料　過年度分　計
            H09003.ReadOnly = False : H09003.BackColor = System.Drawing.Color.White ' 薬剤料　過年度分　計
            H09803.ReadOnly = False : H09803.BackColor = System.Drawing.Color.White ' 検査料　過年度分
            H09903.ReadOnly = False : H09903.BackColor = System.Drawing.Color.White ' 検体検査管理加算（Ⅳ）　過年度分
            H10003.ReadOnly = False : H10003.BackColor = System.Drawing.Color.White ' 画像診断　過年度分
            H10803.ReadOnly = False : H10803.BackColor = System.Drawing.Color.White ' 投薬料　過年度分　計
            H10903.ReadOnly = False : H10903.BackColor = System.Drawing.Color.White ' 注射料　過年度分　計
            H11003.ReadOnly = False : H11003.BackColor = System.Drawing.Color.White ' 処置料　過年度分　計
            H07804.ReadOnly = False : H07804.BackColor = System.Drawing.Color.White ' 初診　計
            H07904.ReadOnly = False : H07904.BackColor = System.Drawing.Color.White ' 再診　計
            H08004.ReadOnly = False : H08004.BackColor = System.Drawing.Color.White ' 外来診療計　計
            H11804.ReadOnly = False : H11804.BackColor = System.Drawing.Color.White ' 初診　計
            H11904.ReadOnly = False : H11904.BackColor = System.Drawing.Color.White ' 再診　計
            H12004.ReadOnly = False : H12004.BackColor = System.Drawing.Color.White ' 外来診療計　計
            H08804.ReadOnly = False : H08804.BackColor = System.Drawing.Color.White ' 投薬料　総計　計
            H08904.ReadOnly = False : H08904.BackColor = System.Drawing.Color.White ' 処方料　総計　計
            H09004.ReadOnly = False : H09004.BackColor = System.Drawing.Color.White ' 薬剤料　総計　計
            H09804.ReadOnly = False : H09804.BackColor = System.Drawing.Color.White ' 検査料　総計
            H09904.ReadOnly = False : H09904.BackColor = System.Drawing.Color.White ' 検体検査管理加算（Ⅳ）　総計
            H10004.ReadOnly = False : H10004.BackColor = System.Drawing.Color.White ' 画像診断　総計
            H10804.ReadOnly = False : H10804.BackColor = System.Drawing.Color.White ' 投薬料　総計　計
            H10904.ReadOnly = False : H10904.BackColor = System.Drawing.Color.White ' 注射料　総計　計
            H11004.ReadOnly = False : H11004.BackColor = System.Drawing.Color.White ' 処置料　総計　計
        End If

        ' Slot 0 is always blank here. Slot 1 holds the tb1 marker and slot 2 the tb2 marker, and
        ' whatever reads Session("UpdChk") relies on these positions.
        gupdchk(0) = ""
        ' CType of a DBNull to String throws InvalidCastException. So, unlike the figures above,
        ' tb1_UPDCHK and tb2_UPDCHK must never be null, or this function stops here and the
        ' session is left untouched.
        gupdchk(1) = CType(Rd("tb1_UPDCHK"), String)
        gupdchk(2) = CType(Rd("tb2_UPDCHK"), String)
        ' The array is kept in the session under "UpdChk" so the markers outlast this request.
        ' This is done last, after every field is filled, so a failure above never stores markers
        ' for a half-filled page.
        Session("UpdChk") = gupdchk

        ' This always returns True, and no path returns False. A failure, such as a missing column
        ' or a null marker, surfaces as an exception instead.
        Gamen_Set = True
    End Function

End Class
