Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Partial Public Class 実績削除
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Runs at the end of every Page_Load. On a first load it comes after Gamen_Set has restored
    ''' the saved ticks, and on a postback it comes before the CheckedChanged events. Each branch
    ''' first sets every box from 1 to 様式数 in one pass, all on or all off. It then adds boxes by
    ''' insurer-number range, sets the visibility of the delete and clear buttons from the lock, and
    ''' last sets the delete button from the ticks. Because that first pass runs on every request,
    ''' the enabled state carried over in view state from an earlier request never decides the
    ''' result for those boxes.
    ''' </summary>
    Private Sub Prs_ボタンCtrl()

        ' Only the exact string "1" takes this branch and skips every range test below. Any other
        ' value of gken falls through to the insurer-number ranges.
        If gken = "1" Then
            ' With gken "1", every box from 1 to 様式数 is enabled in black, whatever the insurer
            ' number or gﾈﾝﾄﾞ, and none of the range blocks runs. This is also the only case in
            ' which Page_Load makes the multi-insurer checkbox and button visible, so whenever
            ' those controls can be seen, every form box is open.
            Call Prs_ボタンCtrlOn()
        Else
            ' The blocks below only ever set Enabled to True. Any box named in no matching block
            ' keeps the state Prs_ボタンCtrlOff leaves it in. A box named in two matching ranges is
            ' simply enabled twice.
            Call Prs_ボタンCtrlOff()

            ' Both bounds are inclusive: 1 and 887 enable these boxes, 0 and 888 do not. The three
            ' range tests are independent and may overlap, so one insurer number can enable boxes
            ' from all three blocks.
            If gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= StHcd全 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= EdHcd全 Then
                ' Each enabled box is also set to black. Enabled alone does not change ForeColor,
                ' so a box enabled without this line keeps whatever color it had.
                CHK_Y003.Enabled = True
                CHK_Y003.ForeColor = Drawing.Color.Black
                ' None of the 19 boxes in this block is named in the 市 or 組 blocks, so this range
                ' test alone decides their state. An insurer number outside StHcd全 to EdHcd全
                ' leaves all 19 disabled and gray, even when it passes both other tests.
                CHK_Y004.Enabled = True
                CHK_Y004.ForeColor = Drawing.Color.Black
                CHK_Y005.Enabled = True
                CHK_Y005.ForeColor = Drawing.Color.Black
                CHK_Y006.Enabled = True
                CHK_Y006.ForeColor = Drawing.Color.Black
                CHK_Y007.Enabled = True
                CHK_Y007.ForeColor = Drawing.Color.Black
                CHK_Y015.Enabled = True
                CHK_Y015.ForeColor = Drawing.Color.Black
                CHK_Y016.Enabled = True
                CHK_Y016.ForeColor = Drawing.Color.Black
                CHK_Y035.Enabled = True
                CHK_Y035.ForeColor = Drawing.Color.Black
                CHK_Y036.Enabled = True
                CHK_Y036.ForeColor = Drawing.Color.Black
                CHK_Y037.Enabled = True
                CHK_Y037.ForeColor = Drawing.Color.Black
                ' Worked case: an insurer number that passes only this test ends with just these
                ' 19 boxes enabled. Every other box from 1 to 様式数 stays gray, because the other
                ' two blocks add nothing.
                CHK_Y056.Enabled = True
                CHK_Y056.ForeColor = Drawing.Color.Black
                CHK_Y057.Enabled = True
                CHK_Y057.ForeColor = Drawing.Color.Black
                CHK_Y078.Enabled = True
                CHK_Y078.ForeColor = Drawing.Color.Black
                CHK_Y079.Enabled = True
                CHK_Y079.ForeColor = Drawing.Color.Black
                CHK_Y092.Enabled = True
                CHK_Y092.ForeColor = Drawing.Color.Black
                CHK_Y093.Enabled = True
                CHK_Y093.ForeColor = Drawing.Color.Black
                CHK_Y114.Enabled = True
                CHK_Y114.ForeColor = Drawing.Color.Black
                CHK_Y115.Enabled = True
                CHK_Y115.ForeColor = Drawing.Color.Black
                ' CHK_Y186 closes this block, while its neighbour CHK_Y187 is enabled only by the
                ' 組 block. So one insurer number can leave CHK_Y186 enabled and CHK_Y187 disabled,
                ' or the reverse.
                CHK_Y186.Enabled = True
                CHK_Y186.ForeColor = Drawing.Color.Black
            End If

            ' The upper bound here is EdHcd市 rather than EdHcd全, so this block can end before or
            ' after the other two ranges.
            If gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= StHcd市 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= EdHcd市 Then
                ' Apart from CHK_Y188 to CHK_Y191 inside the date test further down, each box in
                ' this block is named in no other block, so these boxes follow this range test
                ' alone.
                CHK_Y008.Enabled = True
                CHK_Y008.ForeColor = Drawing.Color.Black
                CHK_Y009.Enabled = True
                CHK_Y009.ForeColor = Drawing.Color.Black
                CHK_Y010.Enabled = True
                CHK_Y010.ForeColor = Drawing.Color.Black
                ' CHK_Y192 is placed among the low numbers here, as it is in the Handles clause of
                ' SEL_CheckedChanged. The position has no effect: each pair of lines touches one
                ' named box, and nothing reads the order.
                CHK_Y192.Enabled = True
                CHK_Y192.ForeColor = Drawing.Color.Black
                CHK_Y029.Enabled = True
                CHK_Y029.ForeColor = Drawing.Color.Black
                CHK_Y030.Enabled = True
                CHK_Y030.ForeColor = Drawing.Color.Black
                CHK_Y031.Enabled = True
                CHK_Y031.ForeColor = Drawing.Color.Black
                CHK_Y032.Enabled = True
                CHK_Y032.ForeColor = Drawing.Color.Black
                CHK_Y033.Enabled = True
                CHK_Y033.ForeColor = Drawing.Color.Black
                CHK_Y034.Enabled = True
                CHK_Y034.ForeColor = Drawing.Color.Black
                ' Worked case: an insurer number that passes this test and the StHcd全 test but not
                ' the 組 test ends with CHK_Y070 to CHK_Y079 all enabled, the first eight from here
                ' and the last two from the first block. CHK_Y080 stays disabled.
                CHK_Y070.Enabled = True
                CHK_Y070.ForeColor = Drawing.Color.Black
                CHK_Y071.Enabled = True
                CHK_Y071.ForeColor = Drawing.Color.Black
                CHK_Y072.Enabled = True
                CHK_Y072.ForeColor = Drawing.Color.Black
                CHK_Y073.Enabled = True
                CHK_Y073.ForeColor = Drawing.Color.Black
                CHK_Y074.Enabled = True
                CHK_Y074.ForeColor = Drawing.Color.Black
                CHK_Y075.Enabled = True
                CHK_Y075.ForeColor = Drawing.Color.Black
                CHK_Y076.Enabled = True
                CHK_Y076.ForeColor = Drawing.Color.Black
                CHK_Y077.Enabled = True
                CHK_Y077.ForeColor = Drawing.Color.Black
                CHK_Y106.Enabled = True
                CHK_Y106.ForeColor = Drawing.Color.Black
                CHK_Y107.Enabled = True
                CHK_Y107.ForeColor = Drawing.Color.Black
                CHK_Y108.Enabled = True
                CHK_Y108.ForeColor = Drawing.Color.Black
                CHK_Y109.Enabled = True
                CHK_Y109.ForeColor = Drawing.Color.Black
                CHK_Y110.Enabled = True
                CHK_Y110.ForeColor = Drawing.Color.Black
                CHK_Y111.Enabled = True
                CHK_Y111.ForeColor = Drawing.Color.Black
                CHK_Y112.Enabled = True
                CHK_Y112.ForeColor = Drawing.Color.Black
                CHK_Y113.Enabled = True
                CHK_Y113.ForeColor = Drawing.Color.Black
                CHK_Y128.Enabled = True
                CHK_Y128.ForeColor = Drawing.Color.Black
                CHK_Y129.Enabled = True
                CHK_Y129.ForeColor = Drawing.Color.Black
                CHK_Y130.Enabled = True
                CHK_Y130.ForeColor = Drawing.Color.Black
                CHK_Y131.Enabled = True
                CHK_Y131.ForeColor = Drawing.Color.Black
                CHK_Y132.Enabled = True
                CHK_Y132.ForeColor = Drawing.Color.Black
                CHK_Y133.Enabled = True
                CHK_Y133.ForeColor = Drawing.Color.Black
                CHK_Y147.Enabled = True
                CHK_Y147.ForeColor = Drawing.Color.Black
                CHK_Y148.Enabled = True
                CHK_Y148.ForeColor = Drawing.Color.Black
                CHK_Y149.Enabled = True
                CHK_Y149.ForeColor = Drawing.Color.Black
                CHK_Y150.Enabled = True
                CHK_Y150.ForeColor = Drawing.Color.Black
                CHK_Y151.Enabled = True
                CHK_Y151.ForeColor = Drawing.Color.Black
                CHK_Y152.Enabled = True
                CHK_Y152.ForeColor = Drawing.Color.Black
                CHK_Y153.Enabled = True
                CHK_Y153.ForeColor = Drawing.Color.Black
                CHK_Y154.Enabled = True
                CHK_Y154.ForeColor = Drawing.Color.Black
                CHK_Y171.Enabled = True
                CHK_Y171.ForeColor = Drawing.Color.Black
                CHK_Y172.Enabled = True
                CHK_Y172.ForeColor = Drawing.Color.Black
                CHK_Y173.Enabled = True
                CHK_Y173.ForeColor = Drawing.Color.Black
                CHK_Y174.Enabled = True
                CHK_Y174.ForeColor = Drawing.Color.Black
                CHK_Y175.Enabled = True
                CHK_Y175.ForeColor = Drawing.Color.Black
                CHK_Y176.Enabled = True
                CHK_Y176.ForeColor = Drawing.Color.Black
                ' CHK_Y183 is enabled only here, while CHK_Y184 and CHK_Y185 around it come from
                ' the 組 block. So a number inside this range but outside StHcd組 to EdHcd組 enables
                ' CHK_Y183 alone of the three.
                CHK_Y183.Enabled = True
                CHK_Y183.ForeColor = Drawing.Color.Black

                ' Dates before 2018/01/01 pass this test, and that day itself does not. CHK_Y188
                ' to CHK_Y191 are enabled again with no date test in the StHcd組 to EdHcd組 block. So
                ' this date test only decides their state when the insurer number is from 1 to
                ' EdHcd市 but outside StHcd組 to EdHcd組.
                If gﾈﾝﾄﾞ < CDate("2018/01/01") Then
                    ' Worked case for an insurer number in this range but not in StHcd組 to EdHcd組:
                    ' with gﾈﾝﾄﾞ 2017/04/01 these four boxes are enabled, and Page_Load gives them
                    ' the labels without the -4 and -5 suffixes. With gﾈﾝﾄﾞ 2018/04/01 they stay
                    ' gray under the 4-4 and 4-5 labels. Page_Load switches labels with >= on the
                    ' same day this test checks with <, so the label split and this test fall on
                    ' the same day.
                    CHK_Y188.Enabled = True
                    CHK_Y188.ForeColor = Drawing.Color.Black
                    CHK_Y189.Enabled = True
                    CHK_Y189.ForeColor = Drawing.Color.Black
                    CHK_Y190.Enabled = True
                    CHK_Y190.ForeColor = Drawing.Color.Black
                    CHK_Y191.Enabled = True
                    CHK_Y191.ForeColor = Drawing.Color.Black
                End If

            End If

            ' Both bounds are inclusive. If StHcd組 is greater than EdHcd組, no insurer number passes
            ' and none of these boxes is enabled here.
            If gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= StHcd組 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= EdHcd組 Then
                ' This block alone names CHK_Y001, CHK_Y002, CHK_Y187 and every box from CHK_Y193
                ' to CHK_Y253. Together the three blocks name each box from CHK_Y001 to CHK_Y253
                ' at least once, and only CHK_Y188 to CHK_Y191 appear in two blocks. So, when gken
                ' is not "1", every box in that span needs at least one passing range test to be
                ' enabled.
                CHK_Y001.Enabled = True
                CHK_Y001.ForeColor = Drawing.Color.Black
                CHK_Y002.Enabled = True
                CHK_Y002.ForeColor = Drawing.Color.Black
                CHK_Y011.Enabled = True
                CHK_Y011.ForeColor = Drawing.Color.Black
                CHK_Y012.Enabled = True
                CHK_Y012.ForeColor = Drawing.Color.Black
                CHK_Y013.Enabled = True
                CHK_Y013.ForeColor = Drawing.Color.Black
                CHK_Y014.Enabled = True
                CHK_Y014.ForeColor = Drawing.Color.Black
                CHK_Y017.Enabled = True
                CHK_Y017.ForeColor = Drawing.Color.Black
                CHK_Y018.Enabled = True
                CHK_Y018.ForeColor = Drawing.Color.Black
                CHK_Y019.Enabled = True
                CHK_Y019.ForeColor = Drawing.Color.Black
                CHK_Y020.Enabled = True
                CHK_Y020.ForeColor = Drawing.Color.Black
                CHK_Y021.Enabled = True
                CHK_Y021.ForeColor = Drawing.Color.Black
                CHK_Y022.Enabled = True
                CHK_Y022.ForeColor = Drawing.Color.Black
                CHK_Y023.Enabled = True
                CHK_Y023.ForeColor = Drawing.Color.Black
                CHK_Y024.Enabled = True
                CHK_Y024.ForeColor = Drawing.Color.Black
                CHK_Y025.Enabled = True
                CHK_Y025.ForeColor = Drawing.Color.Black
                CHK_Y026.Enabled = True
                CHK_Y026.ForeColor = Drawing.Color.Black
                CHK_Y027.Enabled = True
                CHK_Y027.ForeColor = Drawing.Color.Black
                CHK_Y028.Enabled = True
                CHK_Y028.ForeColor = Drawing.Color.Black
                ' The boxes in this block follow the same order as the Handles clause of
                ' SEL_CheckedChanged, with the boxes that belong to the other two blocks left out.
                ' For example, CHK_Y183 and CHK_Y186 are missing between CHK_Y182 and CHK_Y187
                ' near the end. A new box can be placed by that order without changing the result.
                CHK_Y193.Enabled = True
                CHK_Y193.ForeColor = Drawing.Color.Black
                CHK_Y194.Enabled = True
                CHK_Y194.ForeColor = Drawing.Color.Black
                CHK_Y195.Enabled = True
                CHK_Y195.ForeColor = Drawing.Color.Black
                CHK_Y196.Enabled = True
                CHK_Y196.ForeColor = Drawing.Color.Black
                CHK_Y197.Enabled = True
                CHK_Y197.ForeColor = Drawing.Color.Black
                CHK_Y198.Enabled = True
                CHK_Y198.ForeColor = Drawing.Color.Black
                CHK_Y238.Enabled = True
                CHK_Y238.ForeColor = Drawing.Color.Black
                CHK_Y239.Enabled = True
                CHK_Y239.ForeColor = Drawing.Color.Black
                CHK_Y038.Enabled = True
                CHK_Y038.ForeColor = Drawing.Color.Black
                CHK_Y039.Enabled = True
                CHK_Y039.ForeColor = Drawing.Color.Black
                CHK_Y040.Enabled = True
                CHK_Y040.ForeColor = Drawing.Color.Black
                CHK_Y041.Enabled = True
                CHK_Y041.ForeColor = Drawing.Color.Black
                CHK_Y042.Enabled = True
                CHK_Y042.ForeColor = Drawing.Color.Black
                CHK_Y043.Enabled = True
                CHK_Y043.ForeColor = Drawing.Color.Black
                CHK_Y044.Enabled = True
                CHK_Y044.ForeColor = Drawing.Color.Black
                CHK_Y045.Enabled = True
                CHK_Y045.ForeColor = Drawing.Color.Black
                CHK_Y046.Enabled = True
                CHK_Y046.ForeColor = Drawing.Color.Black
                CHK_Y047.Enabled = True
                CHK_Y047.ForeColor = Drawing.Color.Black
                CHK_Y048.Enabled = True
                CHK_Y048.ForeColor = Drawing.Color.Black
                CHK_Y049.Enabled = True
                CHK_Y049.ForeColor = Drawing.Color.Black
                CHK_Y050.Enabled = True
                CHK_Y050.ForeColor = Drawing.Color.Black
                CHK_Y051.Enabled = True
                CHK_Y051.ForeColor = Drawing.Color.Black
                CHK_Y052.Enabled = True
                CHK_Y052.ForeColor = Drawing.Color.Black
                CHK_Y053.Enabled = True
                CHK_Y053.ForeColor = Drawing.Color.Black
                CHK_Y054.Enabled = True
                CHK_Y054.ForeColor = Drawing.Color.Black
                CHK_Y055.Enabled = True
                CHK_Y055.ForeColor = Drawing.Color.Black
                CHK_Y199.Enabled = True
                CHK_Y199.ForeColor = Drawing.Color.Black
                CHK_Y200.Enabled = True
                CHK_Y200.ForeColor = Drawing.Color.Black
                CHK_Y201.Enabled = True
                CHK_Y201.ForeColor = Drawing.Color.Black
                CHK_Y202.Enabled = True
                CHK_Y202.ForeColor = Drawing.Color.Black
                CHK_Y203.Enabled = True
                CHK_Y203.ForeColor = Drawing.Color.Black
                CHK_Y204.Enabled = True
                CHK_Y204.ForeColor = Drawing.Color.Black
                CHK_Y205.Enabled = True
                CHK_Y205.ForeColor = Drawing.Color.Black
                CHK_Y206.Enabled = True
                CHK_Y206.ForeColor = Drawing.Color.Black
                CHK_Y207.Enabled = True
                CHK_Y207.ForeColor = Drawing.Color.Black
                CHK_Y240.Enabled = True
                CHK_Y240.ForeColor = Drawing.Color.Black
                CHK_Y241.Enabled = True
                CHK_Y241.ForeColor = Drawing.Color.Black
                CHK_Y242.Enabled = True
                CHK_Y242.ForeColor = Drawing.Color.Black
                ' Like every run in this block, CHK_Y058 to CHK_Y069 is enabled as a whole or not
                ' at all, since the block has a single range test and no inner conditions.
                CHK_Y058.Enabled = True
                CHK_Y058.ForeColor = Drawing.Color.Black
                CHK_Y059.Enabled = True
                CHK_Y059.ForeColor = Drawing.Color.Black
                CHK_Y060.Enabled = True
                CHK_Y060.ForeColor = Drawing.Color.Black
                CHK_Y061.Enabled = True
                CHK_Y061.ForeColor = Drawing.Color.Black
                CHK_Y062.Enabled = True
                CHK_Y062.ForeColor = Drawing.Color.Black
                CHK_Y063.Enabled = True
                CHK_Y063.ForeColor = Drawing.Color.Black
                CHK_Y064.Enabled = True
                CHK_Y064.ForeColor = Drawing.Color.Black
                CHK_Y065.Enabled = True
                CHK_Y065.ForeColor = Drawing.Color.Black
                CHK_Y066.Enabled = True
                CHK_Y066.ForeColor = Drawing.Color.Black
                CHK_Y067.Enabled = True
                CHK_Y067.ForeColor = Drawing.Color.Black
                CHK_Y068.Enabled = True
                CHK_Y068.ForeColor = Drawing.Color.Black
                CHK_Y069.Enabled = True
                CHK_Y069.ForeColor = Drawing.Color.Black
                CHK_Y208.Enabled = True
                CHK_Y208.ForeColor = Drawing.Color.Black
                CHK_Y209.Enabled = True
                CHK_Y209.ForeColor = Drawing.Color.Black
                CHK_Y210.Enabled = True
                CHK_Y210.ForeColor = Drawing.Color.Black
                CHK_Y211.Enabled = True
                CHK_Y211.ForeColor = Drawing.Color.Black
                CHK_Y212.Enabled = True
                CHK_Y212.ForeColor = Drawing.Color.Black
                CHK_Y213.Enabled = True
                CHK_Y213.ForeColor = Drawing.Color.Black
                CHK_Y243.Enabled = True
                CHK_Y243.ForeColor = Drawing.Color.Black
                CHK_Y244.Enabled = True
                CHK_Y244.ForeColor = Drawing.Color.Black
                CHK_Y080.Enabled = True
                CHK_Y080.ForeColor = Drawing.Color.Black
                CHK_Y081.Enabled = True
                CHK_Y081.ForeColor = Drawing.Color.Black
                CHK_Y082.Enabled = True
                CHK_Y082.ForeColor = Drawing.Color.Black
                CHK_Y083.Enabled = True
                CHK_Y083.ForeColor = Drawing.Color.Black
                CHK_Y084.Enabled = True
                CHK_Y084.ForeColor = Drawing.Color.Black
                CHK_Y085.Enabled = True
                CHK_Y085.ForeColor = Drawing.Color.Black
                CHK_Y086.Enabled = True
                CHK_Y086.ForeColor = Drawing.Color.Black
                CHK_Y087.Enabled = True
                CHK_Y087.ForeColor = Drawing.Color.Black
                CHK_Y088.Enabled = True
                CHK_Y088.ForeColor = Drawing.Color.Black
                CHK_Y089.Enabled = True
                CHK_Y089.ForeColor = Drawing.Color.Black
                CHK_Y090.Enabled = True
                CHK_Y090.ForeColor = Drawing.Color.Black
                CHK_Y091.Enabled = True
                CHK_Y091.ForeColor = Drawing.Color.Black
                CHK_Y214.Enabled = True
                CHK_Y214.ForeColor = Drawing.Color.Black
                CHK_Y215.Enabled = True
                CHK_Y215.ForeColor = Drawing.Color.Black
                CHK_Y216.Enabled = True
                CHK_Y216.ForeColor = Drawing.Color.Black
                CHK_Y217.Enabled = True
                CHK_Y217.ForeColor = Drawing.Color.Black
                CHK_Y218.Enabled = True
                CHK_Y218.ForeColor = Drawing.Color.Black
                CHK_Y219.Enabled = True
                CHK_Y219.ForeColor = Drawing.Color.Black
                CHK_Y245.Enabled = True
                CHK_Y245.ForeColor = Drawing.Color.Black
                CHK_Y246.Enabled = True
                CHK_Y246.ForeColor = Drawing.Color.Black
                CHK_Y094.Enabled = True
                CHK_Y094.ForeColor = Drawing.Color.Black
                CHK_Y095.Enabled = True
                CHK_Y095.ForeColor = Drawing.Color.Black
                CHK_Y096.Enabled = True
                CHK_Y096.ForeColor = Drawing.Color.Black
                CHK_Y097.Enabled = True
                CHK_Y097.ForeColor = Drawing.Color.Black
                CHK_Y098.Enabled = True
                CHK_Y098.ForeColor = Drawing.Color.Black
                CHK_Y099.Enabled = True
                CHK_Y099.ForeColor = Drawing.Color.Black
                CHK_Y100.Enabled = True
                CHK_Y100.ForeColor = Drawing.Color.Black
                CHK_Y101.Enabled = True
                CHK_Y101.ForeColor = Drawing.Color.Black
                CHK_Y102.Enabled = True
                CHK_Y102.ForeColor = Drawing.Color.Black
                CHK_Y103.Enabled = True
                CHK_Y103.ForeColor = Drawing.Color.Black
                CHK_Y104.Enabled = True
                CHK_Y104.ForeColor = Drawing.Color.Black
                CHK_Y105.Enabled = True
                CHK_Y105.ForeColor = Drawing.Color.Black
                CHK_Y220.Enabled = True
                CHK_Y220.ForeColor = Drawing.Color.Black
                CHK_Y221.Enabled = True
                CHK_Y221.ForeColor = Drawing.Color.Black
                CHK_Y222.Enabled = True
                CHK_Y222.ForeColor = Drawing.Color.Black
                CHK_Y223.Enabled = True
                CHK_Y223.ForeColor = Drawing.Color.Black
                CHK_Y224.Enabled = True
                CHK_Y224.ForeColor = Drawing.Color.Black
                CHK_Y225.Enabled = True
                CHK_Y225.ForeColor = Drawing.Color.Black
                CHK_Y247.Enabled = True
                CHK_Y247.ForeColor = Drawing.Color.Black
                CHK_Y248.Enabled = True
                CHK_Y248.ForeColor = Drawing.Color.Black
                CHK_Y116.Enabled = True
                CHK_Y116.ForeColor = Drawing.Color.Black
                CHK_Y117.Enabled = True
                CHK_Y117.ForeColor = Drawing.Color.Black
                CHK_Y118.Enabled = True
                CHK_Y118.ForeColor = Drawing.Color.Black
                CHK_Y119.Enabled = True
                CHK_Y119.ForeColor = Drawing.Color.Black
                CHK_Y120.Enabled = True
                CHK_Y120.ForeColor = Drawing.Color.Black
                CHK_Y121.Enabled = True
                CHK_Y121.ForeColor = Drawing.Color.Black
                CHK_Y122.Enabled = True
                CHK_Y122.ForeColor = Drawing.Color.Black
                CHK_Y123.Enabled = True
                CHK_Y123.ForeColor = Drawing.Color.Black
                CHK_Y124.Enabled = True
                CHK_Y124.ForeColor = Drawing.Color.Black
                CHK_Y125.Enabled = True
                CHK_Y125.ForeColor = Drawing.Color.Black
                CHK_Y126.Enabled = True
                CHK_Y126.ForeColor = Drawing.Color.Black
                CHK_Y127.Enabled = True
                CHK_Y127.ForeColor = Drawing.Color.Black
                CHK_Y226.Enabled = True
                CHK_Y226.ForeColor = Drawing.Color.Black
                CHK_Y227.Enabled = True
                CHK_Y227.ForeColor = Drawing.Color.Black
                CHK_Y228.Enabled = True
                CHK_Y228.ForeColor = Drawing.Color.Black
                CHK_Y229.Enabled = True
                CHK_Y229.ForeColor = Drawing.Color.Black
                CHK_Y230.Enabled = True
                CHK_Y230.ForeColor = Drawing.Color.Black
                CHK_Y231.Enabled = True
                CHK_Y231.ForeColor = Drawing.Color.Black
                CHK_Y249.Enabled = True
                CHK_Y249.ForeColor = Drawing.Color.Black
                CHK_Y250.Enabled = True
                CHK_Y250.ForeColor = Drawing.Color.Black
                CHK_Y134.Enabled = True
                CHK_Y134.ForeColor = Drawing.Color.Black
                CHK_Y135.Enabled = True
                CHK_Y135.ForeColor = Drawing.Color.Black
                CHK_Y136.Enabled = True
                CHK_Y136.ForeColor = Drawing.Color.Black
                CHK_Y137.Enabled = True
                CHK_Y137.ForeColor = Drawing.Color.Black
                CHK_Y138.Enabled = True
                CHK_Y138.ForeColor = Drawing.Color.Black
                CHK_Y139.Enabled = True
                CHK_Y139.ForeColor = Drawing.Color.Black
                CHK_Y140.Enabled = True
                CHK_Y140.ForeColor = Drawing.Color.Black
                CHK_Y141.Enabled = True
                CHK_Y141.ForeColor = Drawing.Color.Black
                CHK_Y142.Enabled = True
                CHK_Y142.ForeColor = Drawing.Color.Black
                CHK_Y143.Enabled = True
                CHK_Y143.ForeColor = Drawing.Color.Black
                CHK_Y144.Enabled = True
                CHK_Y144.ForeColor = Drawing.Color.Black
                CHK_Y145.Enabled = True
                CHK_Y145.ForeColor = Drawing.Color.Black
                CHK_Y146.Enabled = True
                CHK_Y146.ForeColor = Drawing.Color.Black
                CHK_Y155.Enabled = True
                CHK_Y155.ForeColor = Drawing.Color.Black
                CHK_Y156.Enabled = True
                CHK_Y156.ForeColor = Drawing.Color.Black
                CHK_Y157.Enabled = True
                CHK_Y157.ForeColor = Drawing.Color.Black
                CHK_Y158.Enabled = True
                CHK_Y158.ForeColor = Drawing.Color.Black
                CHK_Y159.Enabled = True
                CHK_Y159.ForeColor = Drawing.Color.Black
                CHK_Y160.Enabled = True
                CHK_Y160.ForeColor = Drawing.Color.Black
                CHK_Y232.Enabled = True
                CHK_Y232.ForeColor = Drawing.Color.Black
                CHK_Y233.Enabled = True
                CHK_Y233.ForeColor = Drawing.Color.Black
                CHK_Y251.Enabled = True
                CHK_Y251.ForeColor = Drawing.Color.Black
                CHK_Y252.Enabled = True
                CHK_Y252.ForeColor = Drawing.Color.Black
                CHK_Y161.Enabled = True
                CHK_Y161.ForeColor = Drawing.Color.Black
                CHK_Y162.Enabled = True
                CHK_Y162.ForeColor = Drawing.Color.Black
                CHK_Y163.Enabled = True
                CHK_Y163.ForeColor = Drawing.Color.Black
                CHK_Y234.Enabled = True
                CHK_Y234.ForeColor = Drawing.Color.Black
                ' CHK_Y253 is the highest number named in this method. Prs_ボタンCtrlOff and
                ' Prs_ボタンCtrlOn reach boxes only by number from 1 to 様式数, so the reset at the
                ' start of each request reaches a box named here only when 様式数 is at least its
                ' number.
                CHK_Y253.Enabled = True
                CHK_Y253.ForeColor = Drawing.Color.Black
                CHK_Y164.Enabled = True
                CHK_Y164.ForeColor = Drawing.Color.Black
                CHK_Y165.Enabled = True
                CHK_Y165.ForeColor = Drawing.Color.Black
                CHK_Y166.Enabled = True
                CHK_Y166.ForeColor = Drawing.Color.Black
                CHK_Y167.Enabled = True
                CHK_Y167.ForeColor = Drawing.Color.Black
                CHK_Y168.Enabled = True
                CHK_Y168.ForeColor = Drawing.Color.Black
                CHK_Y169.Enabled = True
                CHK_Y169.ForeColor = Drawing.Color.Black
                CHK_Y170.Enabled = True
                CHK_Y170.ForeColor = Drawing.Color.Black
                CHK_Y177.Enabled = True
                CHK_Y177.ForeColor = Drawing.Color.Black
                CHK_Y178.Enabled = True
                CHK_Y178.ForeColor = Drawing.Color.Black
                CHK_Y235.Enabled = True
                CHK_Y235.ForeColor = Drawing.Color.Black
                CHK_Y179.Enabled = True
                CHK_Y179.ForeColor = Drawing.Color.Black
                CHK_Y180.Enabled = True
                CHK_Y180.ForeColor = Drawing.Color.Black
                CHK_Y236.Enabled = True
                CHK_Y236.ForeColor = Drawing.Color.Black
                CHK_Y181.Enabled = True
                CHK_Y181.ForeColor = Drawing.Color.Black
                CHK_Y182.Enabled = True
                CHK_Y182.ForeColor = Drawing.Color.Black
                CHK_Y184.Enabled = True
                CHK_Y184.ForeColor = Drawing.Color.Black
                CHK_Y237.Enabled = True
                CHK_Y237.ForeColor = Drawing.Color.Black
                CHK_Y185.Enabled = True
                CHK_Y185.ForeColor = Drawing.Color.Black
                ' CHK_Y187 is enabled only by this block, even though CHK_Y186 before it belongs
                ' to the StHcd全 block. So an insurer number outside StHcd組 to EdHcd組 leaves
                ' CHK_Y187 disabled.
                CHK_Y187.Enabled = True
                CHK_Y187.ForeColor = Drawing.Color.Black
                ' These four boxes are enabled here whatever gﾈﾝﾄﾞ holds. The date test above
                ' cannot turn them back off, because no block in this method ever sets Enabled to
                ' False.
                CHK_Y188.Enabled = True
                ' Like the Enabled lines, these ForeColor lines run for any gﾈﾝﾄﾞ. From 2018/01/01
                ' on, when the 市 block skips these four boxes, this block is what turns them black
                ' instead of the gray set by Prs_ボタンCtrlOff.
                CHK_Y188.ForeColor = Drawing.Color.Black
                CHK_Y189.Enabled = True
                CHK_Y189.ForeColor = Drawing.Color.Black
                CHK_Y190.Enabled = True
                CHK_Y190.ForeColor = Drawing.Color.Black
                CHK_Y191.Enabled = True
                CHK_Y191.ForeColor = Drawing.Color.Black
            End If

        End If

        削除実行.Visible = True
        状況有無.Visible = True

        ' Both controls were made visible just above because Visible is kept in view state across
        ' postbacks, and an earlier hide would otherwise carry over after the lock is gone.
        ' AndAlso means SysLock_Get is called only when gopt3 is "1" or "2". With any other gopt3
        ' the lock is not consulted and both controls stay visible.
        If (gopt3 = "1" Or gopt3 = "2") AndAlso SysLock_Get() = 1 Then
            削除実行.Visible = False
            状況有無.Visible = False
        End If

        'チェックスイッチの状況に応じて削除実行ボタンの状態を設定する
        SetDelButtonStatus()

    End Sub

    ''' <summary>
    ''' One handler serves every form checkbox. It recounts all boxes instead of tracking the one
    ''' that changed, so the result is the same however many boxes changed in one postback and in
    ''' whatever order their events are raised. A box left out of this list changes the button only
    ''' at the next recount.
    ''' </summary>
    Private Sub SEL_CheckedChanged(sender As Object, e As EventArgs) Handles _
CHK_Y001.CheckedChanged, CHK_Y002.CheckedChanged, CHK_Y003.CheckedChanged, CHK_Y004.CheckedChanged, CHK_Y005.CheckedChanged, CHK_Y006.CheckedChanged, CHK_Y007.CheckedChanged, CHK_Y008.CheckedChanged, CHK_Y009.CheckedChanged, CHK_Y010.CheckedChanged, CHK_Y011.CheckedChanged, CHK_Y012.CheckedChanged, CHK_Y013.CheckedChanged, CHK_Y014.CheckedChanged, CHK_Y015.CheckedChanged, CHK_Y192.CheckedChanged, CHK_Y016.CheckedChanged, CHK_Y017.CheckedChanged, CHK_Y018.CheckedChanged, CHK_Y019.CheckedChanged, CHK_Y020.CheckedChanged, CHK_Y021.CheckedChanged, CHK_Y022.CheckedChanged, CHK_Y023.CheckedChanged, CHK_Y024.CheckedChanged, CHK_Y025.CheckedChanged, CHK_Y026.CheckedChanged, CHK_Y027.CheckedChanged, CHK_Y028.CheckedChanged, CHK_Y193.CheckedChanged, CHK_Y194.CheckedChanged, CHK_Y195.CheckedChanged, CHK_Y196.CheckedChanged, CHK_Y197.CheckedChanged, CHK_Y198.CheckedChanged, CHK_Y238.CheckedChanged, CHK_Y239.CheckedChanged, CHK_Y029.CheckedChanged, CHK_Y030.CheckedChanged, CHK_Y031.CheckedChanged, CHK_Y032.CheckedChanged, CHK_Y033.CheckedChanged, CHK_Y034.CheckedChanged, CHK_Y035.CheckedChanged, CHK_Y036.CheckedChanged, CHK_Y037.CheckedChanged, CHK_Y038.CheckedChanged, CHK_Y039.CheckedChanged, CHK_Y040.CheckedChanged, CHK_Y041.CheckedChanged, CHK_Y042.CheckedChanged, CHK_Y043.CheckedChanged, CHK_Y044.CheckedChanged, CHK_Y045.CheckedChanged, CHK_Y046.CheckedChanged, CHK_Y047.CheckedChanged, CHK_Y048.CheckedChanged, CHK_Y049.CheckedChanged, CHK_Y050.CheckedChanged, CHK_Y051.CheckedChanged, CHK_Y052.CheckedChanged, CHK_Y053.CheckedChanged, CHK_Y054.CheckedChanged, CHK_Y055.CheckedChanged, CHK_Y199.CheckedChanged, CHK_Y200.CheckedChanged, CHK_Y201.CheckedChanged, CHK_Y202.CheckedChanged, CHK_Y203.CheckedChanged, CHK_Y204.CheckedChanged, CHK_Y205.CheckedChanged, CHK_Y206.CheckedChanged, CHK_Y207.CheckedChanged, CHK_Y240.CheckedChanged, CHK_Y241.CheckedChanged, CHK_Y242.CheckedChanged, CHK_Y056.CheckedChanged, CHK_Y057.CheckedChanged, CHK_Y058.CheckedChanged, CHK_Y059.CheckedChanged, CHK_Y060.CheckedChanged, CHK_Y061.CheckedChanged, CHK_Y062.CheckedChanged, CHK_Y063.CheckedChanged, CHK_Y064.CheckedChanged, CHK_Y065.CheckedChanged, CHK_Y066.CheckedChanged, CHK_Y067.CheckedChanged, CHK_Y068.CheckedChanged, CHK_Y069.CheckedChanged, CHK_Y208.CheckedChanged, CHK_Y209.CheckedChanged, CHK_Y210.CheckedChanged, CHK_Y211.CheckedChanged, CHK_Y212.CheckedChanged, CHK_Y213.CheckedChanged, CHK_Y243.CheckedChanged, CHK_Y244.CheckedChanged, CHK_Y070.CheckedChanged, CHK_Y071.CheckedChanged, CHK_Y072.CheckedChanged, CHK_Y073.CheckedChanged, CHK_Y074.CheckedChanged, CHK_Y075.CheckedChanged, CHK_Y076.CheckedChanged, CHK_Y077.CheckedChanged, CHK_Y078.CheckedChanged, CHK_Y079.CheckedChanged, CHK_Y080.CheckedChanged, CHK_Y081.CheckedChanged, CHK_Y082.CheckedChanged, CHK_Y083.CheckedChanged, CHK_Y084.CheckedChanged, CHK_Y085.CheckedChanged, CHK_Y086.CheckedChanged, CHK_Y087.CheckedChanged, CHK_Y088.CheckedChanged, CHK_Y089.CheckedChanged, CHK_Y090.CheckedChanged, CHK_Y091.CheckedChanged, CHK_Y214.CheckedChanged, CHK_Y215.CheckedChanged, CHK_Y216.CheckedChanged, CHK_Y217.CheckedChanged, CHK_Y218.CheckedChanged, CHK_Y219.CheckedChanged, CHK_Y245.CheckedChanged, CHK_Y246.CheckedChanged, CHK_Y092.CheckedChanged, CHK_Y093.CheckedChanged, CHK_Y094.CheckedChanged, CHK_Y095.CheckedChanged, CHK_Y096.CheckedChanged, CHK_Y097.CheckedChanged, CHK_Y098.CheckedChanged, CHK_Y099.CheckedChanged, CHK_Y100.CheckedChanged, CHK_Y101.CheckedChanged, CHK_Y102.CheckedChanged, CHK_Y103.CheckedChanged, CHK_Y104.CheckedChanged, CHK_Y105.CheckedChanged, CHK_Y220.CheckedChanged, CHK_Y221.CheckedChanged, CHK_Y222.CheckedChanged, CHK_Y223.CheckedChanged, CHK_Y224.CheckedChanged, CHK_Y225.CheckedChanged, CHK_Y247.CheckedChanged, CHK_Y248.CheckedChanged, CHK_Y106.CheckedChanged, CHK_Y107.CheckedChanged, CHK_Y108.CheckedChanged, CHK_Y109.CheckedChanged, CHK_Y110.CheckedChanged, CHK_Y111.CheckedChanged, CHK_Y112.CheckedChanged, CHK_Y113.CheckedChanged, CHK_Y114.CheckedChanged, CHK_Y115.CheckedChanged, CHK_Y116.CheckedChanged, CHK_Y117.CheckedChanged, CHK_Y118.CheckedChanged, CHK_Y119.CheckedChanged, CHK_Y120.CheckedChanged, CHK_Y121.CheckedChanged, CHK_Y122.CheckedChanged, CHK_Y123.CheckedChanged, CHK_Y124.CheckedChanged, CHK_Y125.CheckedChanged, CHK_Y126.CheckedChanged, CHK_Y127.CheckedChanged, CHK_Y226.CheckedChanged, CHK_Y227.CheckedChanged, CHK_Y228.CheckedChanged, CHK_Y229.CheckedChanged, CHK_Y230.CheckedChanged, CHK_Y231.CheckedChanged, CHK_Y249.CheckedChanged, CHK_Y250.CheckedChanged, CHK_Y128.CheckedChanged, CHK_Y129.CheckedChanged, CHK_Y130.CheckedChanged, CHK_Y131.CheckedChanged, CHK_Y132.CheckedChanged, CHK_Y133.CheckedChanged, CHK_Y134.CheckedChanged, CHK_Y135.CheckedChanged, CHK_Y136.CheckedChanged, CHK_Y137.CheckedChanged, CHK_Y138.CheckedChanged, CHK_Y139.CheckedChanged, CHK_Y140.CheckedChanged, CHK_Y141.CheckedChanged, CHK_Y142.CheckedChanged, CHK_Y143.CheckedChanged, CHK_Y144.CheckedChanged, CHK_Y145.CheckedChanged, CHK_Y146.CheckedChanged, CHK_Y147.CheckedChanged, CHK_Y148.CheckedChanged, CHK_Y149.CheckedChanged, CHK_Y150.CheckedChanged, CHK_Y151.CheckedChanged, CHK_Y152.CheckedChanged, CHK_Y153.CheckedChanged, CHK_Y154.CheckedChanged, CHK_Y155.CheckedChanged, CHK_Y156.CheckedChanged, CHK_Y157.CheckedChanged, CHK_Y158.CheckedChanged, CHK_Y159.CheckedChanged, CHK_Y160.CheckedChanged, CHK_Y232.CheckedChanged, CHK_Y233.CheckedChanged, CHK_Y251.CheckedChanged, CHK_Y252.CheckedChanged, CHK_Y161.CheckedChanged, CHK_Y162.CheckedChanged, CHK_Y163.CheckedChanged, CHK_Y234.CheckedChanged, CHK_Y253.CheckedChanged, CHK_Y164.CheckedChanged, CHK_Y165.CheckedChanged, CHK_Y166.CheckedChanged, CHK_Y167.CheckedChanged, CHK_Y168.CheckedChanged, CHK_Y169.CheckedChanged, CHK_Y170.CheckedChanged, CHK_Y171.CheckedChanged, CHK_Y172.CheckedChanged, CHK_Y173.CheckedChanged, CHK_Y174.CheckedChanged, CHK_Y175.CheckedChanged, CHK_Y176.CheckedChanged, CHK_Y177.CheckedChanged, CHK_Y178.CheckedChanged, CHK_Y235.CheckedChanged, CHK_Y179.CheckedChanged, CHK_Y180.CheckedChanged, CHK_Y236.CheckedChanged, CHK_Y181.CheckedChanged, CHK_Y182.CheckedChanged, CHK_Y183.CheckedChanged, CHK_Y184.CheckedChanged, CHK_Y237.CheckedChanged, CHK_Y185.CheckedChanged, CHK_Y186.CheckedChanged, CHK_Y187.CheckedChanged, CHK_Y188.CheckedChanged, CHK_Y189.CheckedChanged, CHK_Y190.CheckedChanged, CHK_Y191.CheckedChanged
        ' In the page lifecycle these change events are raised after Page_Load, which has already
        ' set the button once through Prs_ボタンCtrl. Repeating the count here makes the rendered
        ' button state the one computed after the change events.
        SetDelButtonStatus()
    End Sub

    ''' <summary>
    ''' The delete button is enabled and red while at least one box from 1 to 様式数 is ticked,
    ''' otherwise disabled and gray. Only Enabled and ForeColor change here, so a button hidden by
    ''' the lock check keeps its Visible state whatever is ticked.
    ''' </summary>
    Private Sub SetDelButtonStatus()
        ' Starts False, so when 様式数 is zero or less the loop body never runs and the button ends
        ' disabled and gray.
        Dim chekedExists As Boolean = False
        ' Boxes numbered above 様式数 are never looked at, so ticking one of them does not enable the
        ' button. A new form needs its checkbox numbered within this range and also listed in the
        ' Handles clause of SEL_CheckedChanged.
        For nI As Integer = 1 To 様式数
            ' Every number from 1 to 様式数 must name a checkbox that Page.FindControl can reach by
            ' its three-digit ID, e.g. 7 gives "CHK_Y007" and 186 gives "CHK_Y186". If one is
            ' missing, FindControl returns Nothing and reading Checked throws a
            ' NullReferenceException. Only Checked is tested, so a ticked box that is disabled
            ' still enables the delete button.
            If CType(Page.FindControl("CHK_Y" & nI.ToString("000")), CheckBox).Checked Then
                ' Example: with only CHK_Y150 ticked, the loop reads CHK_Y001 to CHK_Y150, sets
                ' this flag on the last of them and stops. The button turns red, and clearing that
                ' tick on the next postback turns it gray again.
                chekedExists = True
                ' The first ticked box settles the answer, so the rest are not read.
                Exit For
            End If
        Next
        ' A button with Enabled set to False is rendered with the disabled attribute. So the
        ' confirm dialog that Page_Load attaches through OnClientClick cannot be reached until at
        ' least one box is ticked.
        If chekedExists Then
            削除実行.Enabled = True
            削除実行.ForeColor = Drawing.Color.Red
        Else
            削除実行.Enabled = False
            削除実行.ForeColor = Drawing.Color.Gray
        End If
    End Sub

End Class
