Option Strict Off
Imports Mono.Data.Sqlite

''' <summary>F12 実行 (range dialog, aggregation dialog, host) on the test's own rows; the date manager.</summary>
Public Class AggregationTests

    ' Products in stores 1–3: JAN, department, season, buyer, store-in date. Buyer 13 sells nothing;
    ' buyer 12 has no stock left in stores 1, 2 (sell-through 100).
    Private Shared ReadOnly Prod(,) As Long = {{1, 1, 1, 11, 20260901}, {2, 1, 2, 12, 20261001}, {3, 2, 1, 11, 20261001}, {4, 1, 1, 13, 20261001}}

    ''' <summary>A movement: table, store, date, JAN, KBN, quantity; cost, price, discount.</summary>
    Private Class Mv
        Public T As String, S, D, J, K, Q As Long, DK, UK, NB As Decimal
    End Class

    ''' <summary>
    ''' Built once and shared by Db and Expect, so the inserted rows and the expected sums come from
    ''' one list.
    ''' </summary>
    Private Shared ReadOnly Rows As List(Of Mv) = MakeRows()

    Private Shared Function MakeRows() As List(Of Mv)
        Dim lst As New List(Of Mv)
        ' Amounts scale with quantity and JAN: cost is 600 × JAN per unit, price is 1000 × JAN per
        ' unit, and sales alone carry a discount of 50 × store per unit. For example, store 2, JAN
        ' 3, quantity 5 gives cost 9000, price 15000 and discount 500.
        Dim add = Sub(t As String, s As Long, d As Long, j As Long, k As Long, q As Long) lst.Add(
            New Mv With {.T = t, .S = s, .D = d, .J = j, .K = k, .Q = q, .DK = q * 600 * j, .UK = q * 1000 * j, .NB = If(t = "URTZM", q * 50 * s, 0)})
        For s As Long = 1 To 3
            For j As Long = 1 To 4
                ' Opening stock on 10/31 is 3 for JAN 2 and otherwise 20 + store + JAN, for
                ' example 22 for store 1, JAN 1.
                add("ZAITZ", s, 20261031, j, 0, If(j = 2, 3, 20 + s + j))
                add("SITZM", s, 20261105, j, 0, 5 + j)
                add("SITZM", s, 20261125, j, 0, 3)
                ' KBN is picked by (store + JAN) Mod 5; for example, store 1, JAN 1 gives index 2,
                ' which is KBN 9. The quantity is −store for JAN 2 and 2 × store for the others.
                add("IDOTZ", s, 20261110, j, {7, 8, 9, 10, 12}((s + j) Mod 5), If(j = 2, -1, 2) * s)
                ' JAN 4, the only product of buyer 13, gets stock, purchases and moves but never a
                ' sale.
                If j = 4 Then Continue For
                add("URTZM", s, 20261118, j, 0, s + j) '日次
                ' Store 1, JAN 1 sells 5 more on the base date, so in stores 1 and 2 buyer 11
                ' sells 2 + 5 + 3 = 10 on 11/18, against 3 + 4 = 7 for buyer 12.
                If s = 1 And j = 1 Then add("URTZM", s, 20261118, j, 0, 5)
                add("URTZM", s, 20261116, j, 0, j) '週 (11/15–11/21)
                add("URTZM", s, 20261102, j, 0, 2) '月次 (締日 20: 10/21–11/20)
                add("URTZM", s, 20261019, j, 0, 1) '前の締め月
                add("URTZM", s, 20261122, j, 0, 1) '基準日より後
            Next
        Next
        Return lst
    End Function

    Private Shared Function Db() As String
        Dim sb As New Text.StringBuilder("INSERT INTO SYSTM VALUES (1, 4, 20);" &
            "INSERT INTO TENPO VALUES (1, 1, '本店', 1), (1, 2, '二号店', 1), (1, 3, '三号店', 2);" &
            "INSERT INTO TANTO VALUES (1, 11, '佐藤'), (1, 12, '鈴木'), (1, 13, '高橋'); INSERT INTO BUMON VALUES (1, 1, 'A'), (1, 2, 'B');")
        For s As Integer = 1 To 3
            For p As Integer = 0 To 3
                sb.AppendFormat("INSERT INTO SYOHN VALUES ({0}, {1}, 'x', {2}, 1, 1, {3}, {4}, {5});", s, Prod(p, 0), Prod(p, 1), Prod(p, 2), Prod(p, 3), Prod(p, 4))
            Next
        Next
        For Each r As Mv In Rows
            ' After the table name the values are store, date, JAN, KBN (IDOTZ only), quantity,
            ' cost and price; URTZM rows also get the price less the discount, then the discount.
            sb.AppendFormat("INSERT INTO {0} VALUES ({1}, {2}, {3}, " & If(r.T = "IDOTZ", r.K & ", ", "") & "{4}, {5}, {6}" &
                            If(r.T = "URTZM", ", {7}, {8});", ");"), r.T, r.S, r.D, r.J, r.Q, r.DK, r.UK, r.UK - r.NB, r.NB)
        Next
        Return TestHost.MakeDatabase(sb.ToString())
    End Function

    ''' <summary>Row of these buyers (stores 1, 2, department 1): sales dS–dE, purchases, stock to dE, rates.</summary>
    Private Shared Function Expect(ByVal lngBuyers() As Long, ByVal dS As Long, ByVal dE As Long, ByVal intDays As Integer) As Dictionary(Of String, Decimal)
        ' Keeps rows of stores 1 and 2 up to dE whose product is in department 1 and belongs to
        ' one of the buyers. dS is applied to sales alone in the next line, so purchases and stock
        ' take every row up to dE.
        Dim rs = Rows.Where(Function(r) r.S <= 2 AndAlso r.D <= dE AndAlso Enumerable.Range(0, 4).Any(
            Function(p) Prod(p, 0) = r.J AndAlso Prod(p, 1) = 1 AndAlso lngBuyers.Contains(Prod(p, 3)))).ToList()
        Dim u = rs.Where(Function(r) r.T = "URTZM" AndAlso r.D >= dS).ToList()
        Dim si = rs.Where(Function(r) r.T = "SITZM").ToList()
        ' Stock counts each row up to dE, with sales negated. For example, buyer 12 on 11/18 gives
        ' 3 + 7 − 1 − 8 = 0 in store 1 and 3 + 7 − 2 − 9 = 0 in store 2, hence Z_KOSU 0.
        Dim z = rs.Select(Function(r) If(r.T = "URTZM", New Mv With {.Q = -r.Q, .DK = -r.DK, .UK = -r.UK}, r)).ToList()
        Dim e As New Dictionary(Of String, Decimal) From {
            {"U_KOSU", u.Sum(Function(r) r.Q)}, {"U_DKEI", u.Sum(Function(r) r.DK)}, {"U_UKEI", u.Sum(Function(r) r.UK)},
            {"U_NEBIK", u.Sum(Function(r) r.NB)}, {"U_URKEI", u.Sum(Function(r) r.UK - r.NB)},
            {"S_KOSU", si.Sum(Function(r) r.Q)}, {"S_DKEI", si.Sum(Function(r) r.DK)}, {"S_UKEI", si.Sum(Function(r) r.UK)},
            {"Z_KOSU", z.Sum(Function(r) r.Q)}, {"Z_DKEI", z.Sum(Function(r) r.DK)}, {"Z_UKEI", z.Sum(Function(r) r.UK)}}
        e("U_SORI") = e("U_URKEI") - e("U_DKEI")
        ' Each rate falls back to 0 unless its terms are positive; SYOUKA only needs stock of at
        ' least 0. Buyer 12 gets (14 − 0) / 14 × 100 = 100.
        e("U_SORIR") = If(e("U_URKEI") > 0 And e("U_SORI") > 0, e("U_SORI") / e("U_URKEI") * 100, 0)
        e("SYOUKA") = If(e("S_KOSU") > 0 And e("Z_KOSU") >= 0, (e("S_KOSU") - e("Z_KOSU")) / e("S_KOSU") * 100, 0)
        e("U_OFF") = e("U_UKEI") - e("U_URKEI")
        e("U_OFFR") = If(e("U_UKEI") > 0 And e("U_OFF") > 0, e("U_OFF") / e("U_UKEI") * 100, 0)
        ' intDays is used only here: stock divided by sales, times the days of the period.
        e("KAITEN") = If(e("U_KOSU") > 0 And e("Z_KOSU") > 0, e("Z_KOSU") / e("U_KOSU") * intDays, 0)
        e("GEDAIR") = If(e("S_UKEI") > 0 And e("S_DKEI") > 0, e("S_DKEI") / e("S_UKEI") * 100, 0)
        Return e
    End Function

    Private Shared Sub AssertRow(ByVal e As Dictionary(Of String, Decimal), ByVal row As DataRow)
        For Each kv In e
            ' Compared with a tolerance of 0.0001, so decimal rates from the program and from this
            ' code may differ in their last digits. The message names the buyer, the column and
            ' the expected value.
            Assert.True(Math.Abs(kv.Value - CDec(row(kv.Key))) < 0.0001D, row("TANTO") & kv.Key & kv.Value)
        Next
    End Sub

    Private Shared Sub AssertRows(ByVal dS As Long, ByVal dE As Long, ByVal intDays As Integer)
        ' Each result row is checked against the expectation for its own buyer alone.
        For Each r As DataRow In gdtbMain.Rows
            AssertRow(Expect({CLng(r("TANTO"))}, dS, dE, intDays), r)
        Next
    End Sub

#Region " steps "
    Private Shared mstrDb As String

    ''' <summary>New database; stores 1, 2 in the picker that opens, date 2026/11/18, department 1.</summary>
    Private Shared Function Begin() As TestHost
        ' mstrDb is kept for the locking test, which opens its own connection to the same file.
        mstrDb = Db()
        TestHost.WriteSettings(mstrDb)
        Dim host As New TestHost
        Pick(Of Frm店舗選択)(host, 0, 1)
        host.Step_(AddressOf Ready,
                   Sub()
                       gFrmプリント範囲.txt日付From.Text = "2026/11/18"
                       ' The click is queued with Later because it opens the department picker,
                       ' which the next step answers.
                       Later(AddressOf gFrmプリント範囲.Controls.OfType(Of Button)().First(Function(b) CInt(b.Tag) = 102).PerformClick)
                   End Sub)
        Pick(Of Frm部門選択)(host, 0)
        Return host
    End Function

    ''' <summary>In picker T: checks these rows, then ＯＫ.</summary>
    Private Shared Sub Pick(Of T As Form)(ByVal host As TestHost, ByVal ParamArray intIdx() As Integer)
        host.Step_(Function() TestHost.Shown(Of T)() IsNot Nothing,
                   Sub()
                       For Each intI As Integer In intIdx
                           ' Indices are positions in the picker's first CheckedListBox.
                           TestHost.Shown(Of T)().Controls.OfType(Of CheckedListBox)().First().SetItemChecked(intI, True)
                       Next
                       CType(TestHost.Shown(Of T)().AcceptButton, Button).PerformClick()
                   End Sub)
    End Sub

    ''' <summary>act after the step (a modal form opened in a step stops the timer under Mono).</summary>
    Private Shared Sub Later(ByVal act As Action)
        gFrmプリント範囲.BeginInvoke(act)
    End Sub

    ''' <summary>The range dialog is the top visible form (no picker, result view or message).</summary>
    Private Shared Function Ready() As Boolean
        ' Application.OpenForms lists forms in the order they were opened, so the last visible one
        ' is the most recently opened form still shown.
        Return Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible) Is gFrmプリント範囲
    End Function

    ''' <summary>setup, F12; check in the result view, then its F1.</summary>
    Private Shared Sub F12(ByVal host As TestHost, ByVal setup As Action, ByVal check As Action)
        host.Step_(AddressOf Ready,
                   Sub()
                       If setup IsNot Nothing Then setup()
                       Later(AddressOf PressF12)
                   End Sub)
        host.Step_(Function() TestHost.Shown(Of Frmﾊﾞｲﾔｰ別SKU分析)() IsNot Nothing,
                   Sub()
                       check()
                       ' After F1 the next step waits on Ready again, so each call of F12 starts
                       ' from the range dialog.
                       TestHost.PressKey(TestHost.Shown(Of Frmﾊﾞｲﾔｰ別SKU分析)(), Keys.F1)
                   End Sub)
    End Sub

    Private Shared Sub Finish(ByVal host As TestHost)
        host.Step_(AddressOf Ready, Sub() TestHost.PressKey(gFrmプリント範囲, Keys.F1))
        host.Run(60)
    End Sub

    Private Shared Sub PressF12()
        TestHost.PressKey(gFrmプリント範囲, Keys.F12)
    End Sub

    Private Shared Function Buyers() As Long()
        ' Row order is the ranking order the program chose, which the tests compare against.
        Return gdtbMain.Rows.Cast(Of DataRow)().Select(Function(r) CLng(r("TANTO"))).ToArray()
    End Function
#End Region

    <Fact>
    Public Sub F12_DailyRowsAndRatesMatchTheTables_ASecondRunShowsOnlyItsOwnResult()
        Dim host As TestHost = Begin()
        F12(host, Nothing,
            Sub()
                ' The default ranking is by quantity: buyer 11 sold 10 and buyer 12 sold 7. Buyer
                ' 13 has no sales, JAN 3 is in department 2, and store 3 was not picked.
                Assert.Equal({11L, 12L}, Buyers()) 'ベスト・売上数 (10, 7); department 2 and store 3 left out
                AssertRows(20261118, 20261118, 1)
                ' gdtbTotal is searched by the key 9999999999999 and must equal both buyers taken
                ' together.
                AssertRow(Expect({11L, 12L}, 20261118, 20261118, 1), gdtbTotal.Rows.Find(9999999999999))
            End Sub)
        F12(host, Sub()
                      gFrmプリント範囲.txt担当者From.Text = "12"
                      gFrmプリント範囲.txt担当者To.Text = "12"
                  End Sub,
            Sub()
                Assert.Equal({12L}, Buyers())
                Assert.Equal({0D, 100D}, {CDec(gdtbMain.Rows(0)("Z_KOSU")), CDec(gdtbMain.Rows(0)("SYOUKA"))})
                AssertRows(20261118, 20261118, 1)
                ' With one buyer, the total is read as the first row instead of by key.
                AssertRow(Expect({12L}, 20261118, 20261118, 1), gdtbTotal.Rows(0))
            End Sub)
        Finish(host)
    End Sub

    <Fact>
    Public Sub Ranking_BestWorstAndWorstWithZeroListsTheBuyerWithoutSales()
        Dim host As TestHost = Begin()
        ' Buyer 12 takes in 3 × 2000 − 150 + 4 × 2000 − 400 = 13450 and buyer 11 takes in 7000 −
        ' 350 + 3000 − 300 = 9350, so ranking by amount swaps their order.
        F12(host, Sub() gFrmプリント範囲.rbn3_1.Checked = True, Sub() Assert.Equal({12L, 11L}, Buyers())) 'ベスト・売上額 (13450, 9350)
        F12(host, Sub() gFrmプリント範囲.rbn1_2.Checked = True, Sub() Assert.Equal({11L, 12L}, Buyers())) 'ワースト・売上額
        F12(host, Sub()
                      gFrmプリント範囲.rbn1_3.Checked = True
                      gFrmプリント範囲.rbn3_2.Checked = True
                  End Sub,
            Sub()
                ' Only the worst-with-zero choice brings in buyer 13, whose sales are 0, ahead of
                ' buyers 12 and 11.
                Assert.Equal({13L, 12L, 11L}, Buyers()) 'ﾜｰｽﾄ(0含)・売上数 (0, 7, 10)
                AssertRows(20261118, 20261118, 1)
            End Sub)
        Finish(host)
    End Sub

    <Fact>
    Public Sub F12_NothingMatchingShowsMessage15AndNoResultView()
        Dim host As TestHost = Begin()
        host.Step_(AddressOf Ready,
                   Sub()
                       ' season 2 is product 2 only, store-in in September product 1 only
                       gFrmプリント範囲.txt季節From.Text = "2"
                       gFrmプリント範囲.txt季節To.Text = "2"
                       ' Each condition alone matches a product; together they match none.
                       gFrmプリント範囲.txt年月日From.Text = "2026/09/01"
                       gFrmプリント範囲.txt年月日To.Text = "2026/09/30"
                       Later(AddressOf PressF12)
                   End Sub)
        host.Step_(Function() TestHost.MessageBoxShown() IsNot Nothing,
                   Sub()
                       Assert.Equal("該当するデータがありません。", TestHost.MessageText(TestHost.MessageBoxShown()))
                       TestHost.MessageBoxShown().Close()
                   End Sub)
        Finish(host) ' (Ready: no result view opened)
    End Sub

    <Fact>
    Public Sub Cancel_InTheAggregationDialogEndsTheRunWithoutResult_TheNextRunWorks()
        Dim host As TestHost = Begin()
        Dim cnnLock As New SqliteConnection("Data Source=" & mstrDb)
        host.Step_(AddressOf Ready,
                   Sub()
                       ' another user holds the database: the query waits
                       cnnLock.Open()
                       Call New SqliteCommand("BEGIN EXCLUSIVE", cnnLock).ExecuteNonQuery()
                       Later(AddressOf PressF12)
                   End Sub)
        host.Step_(Function() TestHost.Shown(Of Frm集計明細)() IsNot Nothing,
                   Sub()
                       ' While the lock holds, the aggregation dialog is on screen showing the
                       ' sales message.
                       Assert.Equal("売上を集計しています。", gFrm集計明細.lblMsg.Text)
                       gFrm集計明細.btn中止.PerformClick()
                   End Sub)
        host.Step_(AddressOf Ready,
                   Sub()
                       Assert.True(gFrm集計明細.gblnCancel)
                       Assert.Equal(0, gdtbMain.Rows.Count)
                       ' The lock is released only after the cancelled run has been checked, so
                       ' the next F12 reads the database normally.
                       cnnLock.Close()
                   End Sub)
        F12(host, Nothing, Sub() Assert.Equal({11L, 12L}, Buyers()))
        Finish(host)
    End Sub

    <Fact>
    Public Sub Periods_WeekAndClosingMonthWidenTheSales_DateManagerAcrossMonthAndYear()
        Dim host As TestHost = Begin()
        ' The week runs from Sunday 11/15 to Saturday 11/21, so sales on 11/16 and 11/18 count and
        ' those on 11/02 and 11/22 do not.
        F12(host, Sub() gFrmプリント範囲.rbn2_2.Checked = True, Sub() AssertRows(20261115, 20261121, 7)) '週 (日曜から)
        F12(host, Sub() gFrmプリント範囲.rbn2_3.Checked = True, Sub() AssertRows(20261021, 20261120, 20)) '月次 (締日 20)
        Finish(host)

        Dim dm As New cls日付管理
        For Each c As Integer() In {({20261118, 1, 20261115, 20261121}), ({20261115, 1, 20261115, 20261121}),
                                    ({20261201, 2, 20261130, 20261206}), ({20270101, 1, 20261227, 20270102})}
            ' Each case is a date, a week start, and the expected first and last day. Start 1
            ' begins on Sunday and start 2 on Monday: 2026/12/01 with 2 gives Monday 11/30 to
            ' 12/06, and 2027/01/01 gives 12/27 to 01/02 across the year.
            dm.mintStartDate = c(0) : dm.mint週開始 = c(1)
            dm.Fnc日付範囲取得()
            Assert.Equal({c(2), c(3)}, {dm.mintStart週日付, dm.mintEnd週日付})
        Next
        ' date, closing day (0, 31 or more, or beyond the month = month end), range
        For Each c As Integer() In {({20261118, 0, 20261101, 20261130}), ({20280215, 31, 20280201, 20280229}),
                                    ({20261118, 20, 20261021, 20261120}), ({20261121, 20, 20261121, 20261220}),
                                    ({20261225, 20, 20261221, 20270120}), ({20270105, 20, 20261221, 20270120}),
                                    ({20270301, 30, 20270301, 20270330}), ({20270215, 30, 20270131, 20270228})}
            ' A closing day the month lacks ends the range at month end; with 30, 2027/02/15 falls
            ' in 01/31 to 02/28. A date after the closing day starts the next range; for example,
            ' 11/21 with 20 gives 11/21 to 12/20.
            dm.mintStartDate = c(0) : dm.mint締日 = c(1)
            dm.Fnc年月範囲取得()
            Assert.Equal({c(2), c(3)}, {dm.mintStart月日付, dm.mintEnd月日付})
        Next
    End Sub

End Class
