Partial Public Class 基022F4続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Plain Dim at class level makes these private instance fields of the page. ASP.NET builds a
    ''' new page object for every request, including each postback from the buttons below, so every
    ''' field here starts again at its default each time: Nothing for String and array fields, 0 for
    ''' Integer, and Date.MinValue for Date. A value set while handling one click is gone by the
    ''' next click unless it is written somewhere that outlives the request and read back before
    ''' use.
    ''' </summary>
    Dim guserid As String               'ログインーディー
    ''' <summary>
    ''' Held as Integer, so leading zeros in a number read from text are dropped: "01" becomes 1.
    ''' Showing it again as a fixed-width code, or matching it against string keys, needs the zeros
    ''' padded back. For example, 1.ToString("00") gives "01".
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer '都道府県番号（リスト）
    ''' <summary>
    ''' Uses the same Integer storage as the prefecture number. Values above 2,147,483,647 do not
    ''' fit and fail conversion with an OverflowException.
    ''' </summary>
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer    '保険者番号（リスト）
    ''' <summary>
    ''' The review month is held as a full Date, so it also carries a day and a time of day. Two
    ''' values in the same month compare unequal when their days differ, for example the 1st and the
    ''' 15th. Any comparison or lookup by month needs both sides set to the same day and time, or
    ''' needs Year and Month compared separately.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As Date              '審査年月
    ''' <summary>
    ''' The year is held as a Date too, with the same caveat: the day, month and time inside it take
    ''' part in equality and ordering even where only its Year is read.
    ''' </summary>
    Dim gﾈﾝﾄﾞ As Date                    '年度
    ''' <summary>
    ''' Converting a fractional value into this Integer field, with CInt or implicitly, rounds half
    ''' to even: 2.5 becomes 2 and 3.5 becomes 4. Math.Floor or the \ operator truncate instead.
    ''' </summary>
    Dim gdiv As Integer                     '計算用
    Dim gmenu As String                 '機能名（タイトル）
    ''' <summary>
    ''' Integer fields start at 0, so a value that was never set in this request cannot be told
    ''' apart from an explicit 0.
    ''' </summary>
    Dim gikbn1 As Integer               '機能区分１
    Dim gikbn2 As Integer               '機能区分２
    Dim gikbn3 As Integer               '機能区分３
    ''' <summary>
    ''' These start as Nothing on each request. In VB the = operator treats Nothing and "" as equal,
    ''' so gskbn1 = "" is True in both cases. Calling a member such as Trim or Length on a field
    ''' that is still Nothing throws, though. String.IsNullOrEmpty covers both cases.
    ''' </summary>
    Dim gskbn1 As String                '送付区分１
    Dim gskbn2 As String                '送付区分２
    Dim gskbn3 As String                '送付区分３
    ''' <summary>
    ''' Like the other String fields, this key is Nothing until it is assigned in the current
    ''' request. Building a lookup from it before then yields Nothing or an exception, depending on
    ''' the call.
    ''' </summary>
    Dim gchkkey As String               '更新・削除用キー

End Class
