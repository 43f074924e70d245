Imports System.Data.OleDb

Public Partial Class ClsCommon
    '-------------------------------------------------------------------------------
    '   メニューF 構造体定義
    '-------------------------------------------------------------------------------
    Structure MenuF
        Dim 処理F As Integer
        Dim 県計F As Integer
        Dim 複保F As Integer
        Dim 継続F As String
        Dim 再設F As Integer
    End Structure

    '-------------------------------------------------------------------------------
    '   パラメータ Structure
    '-------------------------------------------------------------------------------
    Structure Param_Struct
        Dim guserid As String             'ユーザID

        Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer        '都道府県
        Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer            '保険者

        Dim gﾈﾝｹﾞﾂ As Date                '年月
        Dim gﾈﾝﾄﾞ As Date                 '年度

        Dim gdiv As Integer               '暫定データor確定データ( 1:暫定 2:確定)

        Dim gklpara As String             'クリアランス

        Dim gmenu As String               'メニュータイトル① without 出力区分
        Dim gmenu1 As String              'メニュータイトル① include 出力区分
        Dim gmenu2 As String              'メニュータイトル② 
        Dim gmenu3 As String              'メニュータイトル③ 

        Dim gken As String                '■県名                      ←newで追加
        Dim ggap As String                'データ提出日. Update時点   ←newでDBから取得

        Dim gopt1 As String               'クリア区分03      (JB000共通)
        Dim gopt2 As String               'クリア処理年度    (JB000共通)
        Dim gopt3 As String               'クリア後処理区分  (JB000共通)

        Dim gLock As Integer              '他者編集Lock存在時 (ｸﾘｱﾗﾝｽ、確報データｸﾘｱ、...)
        Dim gkis As String                '.Cellから転記した文字列
        Dim gikbn1 As Integer             '.IDKBN1 (1:保険者 3:後期広域 2:国保)
        Dim gikbn2 As Integer             '.IDKBN2 保険者旧コード
        Dim gikbn3 As Integer             '.IDKBN3 帳票出力用コード
        Dim gskbn1 As String              '.文字列1 
        Dim gskbn2 As String              '.文字列2 
        Dim gskbn3 As String              '.文字列3 

        Dim gCd1 As Integer               '区分コード 1
        Dim gCd2 As Integer               '区分コード 2
        Dim gCd3 As Integer               '区分コード 3
        Dim gCd4 As Integer               '区分コード 4
        Dim gCd5 As Integer               '区分コード 5

        Dim gTitanNo As String

    End Structure


End Class
