''' <summary>
''' The rows the tests read, put into the program's database once per run: customers 9001 (closing
''' day 20), 9002 (掛 stopped), 9003 (under parent 9001), 9004 (closing days 10 and 25), and
''' 9001's slips: opening balance 30,000 − 10,000 = 20,000 before October 2026, then in October a
''' sale of 5,000, a return of −1,200 and a register payment of 8,000 (closing balance 15,800).
''' </summary>
Friend Module TestData

    Private mblnLoaded As Boolean

    Public Sub Load()
        If mblnLoaded Then Return
        Session.Sql("DELETE FROM kmf WHERE kaisya = 1 AND cd >= 9000; DELETE FROM urtzm WHERE kaisya = 1 AND kyaku >= 9000; DELETE FROM urdenm WHERE kaisya = 1 AND denp >= 500;" &
            "UPDATE sname SET value1 = 0 WHERE kaisya = 1 AND main = 999 AND sub = 234;" &
            "INSERT INTO kmf (kaisya, cd, ccd, name, zipcd, addr1, addr2, sime1, sime2, kakflg, uoyacd) VALUES " &
            "(1, 9001, 9001, 'テスト一商店', '100-9001', '東京都港区9-1', '九ビル', 20, 0, 0, 0), (1, 9002, 9002, '停止商会', '', '', '', 20, 0, 1, 0)," &
            "(1, 9003, 9003, '子口座商店', '', '', '', 20, 0, 0, 9001), (1, 9004, 9004, '二回締商事', '', '', '', 10, 25, 0, 0);" &
            "INSERT INTO urtzm (kaisya, kyaku, sdate, tenpo, regno, denp, kubn, dkubn, uri, henpin, nyukin, biko) VALUES " &
            "(1, 9001, 20260915, 1, 1, 501, 1, 1, 30000, 0, 0, ''), (1, 9001, 20260920, 1, 1, 502, 30, 30, 0, 0, 10000, '')," &
            "(1, 9001, 20261005, 1, 1, 511, 1, 1, 5000, 0, 0, ''), (1, 9001, 20261012, 2, 3, 512, 2, 2, 0, -1200, 0, '返品')," &
            "(1, 9001, 20261020, 1, 2, 513, 30, 31, 0, 0, 8000, '');" &
            "INSERT INTO urdenm (kaisya, sdate, tenpo, regno, denp, kubn, gyo, stime, tanto, syocd, siire, bumon, name, suryo, tanka, nebiki, kingaku) VALUES " &
            "(1, 20261005, 1, 1, 511, 1, 1, 93000, 2, 4900000000011, 100, 10, '醤油 1L', 6, 500, 0, 3000)," &
            "(1, 20261005, 1, 1, 511, 1, 2, 93000, 2, 4900000000028, 200, 20, '洗剤', 2, 1000, 0, 2000);")
        mblnLoaded = True
    End Sub

End Module
