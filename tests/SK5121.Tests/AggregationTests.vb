Option Strict Off
Imports Mono.Data.Sqlite

''' <summary>F12 実行: the range dialog, the aggregation dialog and the host on the test's own rows; the date manager.</summary>
Public Class AggregationTests

    ' Products in stores 1–3: JAN, department, season, buyer, store-in date. Buyer 13 sells nothing.
    Private Shared ReadOnly Prod(,) As Long = {{1, 1, 1, 11, 20260901}, {2, 1, 2, 12, 20261001}, {3, 2, 1, 11, 20261001}, {4, 1, 1, 13, 20261001}}

    ''' <summary>A movement row: table, store, date, JAN, KBN, quantity; amounts follow from them.</summary>
    Private Class Mv
        Public T As String, S, D, J, K, Q As Long
        Public ReadOnly Property DKEI As Decimal
            Get
                Return Q * 600 * J
            End Get
        End Property
        Public ReadOnly Property UKEI As Decimal
            Get
                Return Q * 1000 * J
            End Get
        End Property
        Public ReadOnly Property NEBIK As Decimal
            Get
                Return Q * 50 * S
            End Get
        End Property
    End Class

    Private Shared ReadOnly Rows As List(Of Mv) = MakeRows()

    Private Shared Function MakeRows() As List(Of Mv)
        Dim lst As New List(Of Mv)
        Dim add = Sub(t As String, s As Long, d As Long, j As Long, k As Long, q As Long) lst.Add(New Mv With {.T = t, .S = s, .D = d, .J = j, .K = k, .Q = q})
        For s As Long = 1 To 3
            For j As Long = 1 To 4
                add("ZAITZ", s, 20261031, j, 0, 20 + s + j)
                add("SITZM", s, 20261105, j, 0, 5 + j)
                add("SITZM", s, 20261125, j, 0, 3)
                add("IDOTZ", s, 20261110, j, {7, 8, 9, 10, 12}((s + j) Mod 5), If(j = 2, -1, 2) * s)
                If j = 4 Then Continue For
                add("URTZM", s, 20261118, j, 0, s + j)    '日次
                If s = 1 And j = 1 Then add("URTZM", s, 20261118, j, 0, 5)
                add("URTZM", s, 20261116, j, 0, j)        '週 (11/15–11/21)
                add("URTZM", s, 20261102, j, 0, 2)        '月次 (締日 20: 10/21–11/20)
                add("URTZM", s, 20261019, j, 0, 1)        '前の締め月
                add("URTZM", s, 20261122, j, 0, 1)        '基準日より後
            Next
        Next
        Return lst
    End Function

    Private Shared Function Db() As String
        Dim sb As New Text.StringBuilder(
            "INSERT INTO SYSTM VALUES (1, 4, 20);" &
            "INSERT INTO TENPO VALUES (1, 1, '本店', 1); INSERT INTO TENPO VALUES (1, 2, '二号店', 1); INSERT INTO TENPO VALUES (1, 3, '三号店', 2);" &
            "INSERT INTO TANTO VALUES (1, 1, '管理者'); INSERT INTO TANTO VALUES (1, 11, '佐藤'); INSERT INTO TANTO VALUES (1, 12, '鈴木'); INSERT INTO TANTO VALUES (1, 13, '高橋');" &
            "INSERT INTO BUMON VALUES (1, 1, 'トップス'); INSERT INTO BUMON VALUES (1, 2, 'ボトムス');" &
            "INSERT INTO SNAME VALUES (1, 1, 1, '春夏'); INSERT INTO SNAME VALUES (1, 1, 2, '秋冬');")
        For s As Integer = 1 To 3
            For p As Integer = 0 To 3
                sb.AppendFormat("INSERT INTO SYOHN VALUES ({0}, {1}, '品{1}', {2}, 1, 1, {3}, {4}, {5});", s, Prod(p, 0), Prod(p, 1), Prod(p, 2), Prod(p, 3), Prod(p, 4))
            Next
        Next
        For Each r As Mv In Rows
            Select Case r.T
                Case "URTZM" : sb.AppendFormat("INSERT INTO URTZM VALUES ({0}, {1}, {2}, {3}, {4}, {5}, {6}, {7});", r.S, r.D, r.J, r.Q, r.DKEI, r.UKEI, r.UKEI - r.NEBIK, r.NEBIK)
                Case "IDOTZ" : sb.AppendFormat("INSERT INTO IDOTZ VALUES ({0}, {1}, {2}, {3}, {4}, {5}, {6});", r.S, r.D, r.J, r.K, r.Q, r.DKEI, r.UKEI)
                Case Else : sb.AppendFormat("INSERT INTO {0} VALUES ({1}, {2}, {3}, {4}, {5}, {6});", r.T, r.S, r.D, r.J, r.Q, r.DKEI, r.UKEI)
            End Select
        Next
        Return TestHost.MakeDatabase(sb.ToString())
    End Function

    ''' <summary>
    ''' What a buyer's row must hold, from the rows: sales within [dS, dE], purchases and stock up to
    ''' dE, and the rates by the program's rules (intDays: days of the period for the turnover).
    ''' </summary>
    Private Shared Function Expect(ByVal lngBuyers() As Long, ByVal dS As Long, ByVal dE As Long, ByVal intDays As Integer,
                                   Optional ByVal ok As Func(Of Integer, Boolean) = Nothing) As Dictionary(Of String, Decimal)
        ' stores 1 and 2, department 1
        Dim rs = Rows.Where(Function(r) r.S <= 2 AndAlso r.D <= dE AndAlso Enumerable.Range(0, 4).Any(
            Function(p) Prod(p, 0) = r.J AndAlso Prod(p, 1) = 1 AndAlso lngBuyers.Contains(Prod(p, 3)) AndAlso (ok Is Nothing OrElse ok(p)))).ToList()
        Dim u = rs.Where(Function(r) r.T = "URTZM" AndAlso r.D >= dS).ToList()
        Dim si = rs.Where(Function(r) r.T = "SITZM").ToList()
        Dim z = rs.Where(Function(r) r.T <> "URTZM").Concat(rs.Where(Function(r) r.T = "URTZM").Select(Function(r) New Mv With {.S = r.S, .J = r.J, .Q = -r.Q})).ToList()
        Dim e As New Dictionary(Of String, Decimal) From {
            {"U_KOSU", u.Sum(Function(r) r.Q)}, {"U_DKEI", u.Sum(Function(r) r.DKEI)}, {"U_UKEI", u.Sum(Function(r) r.UKEI)},
            {"U_NEBIK", u.Sum(Function(r) r.NEBIK)}, {"U_URKEI", u.Sum(Function(r) r.UKEI - r.NEBIK)},
            {"S_KOSU", si.Sum(Function(r) r.Q)}, {"S_DKEI", si.Sum(Function(r) r.DKEI)}, {"S_UKEI", si.Sum(Function(r) r.UKEI)},
            {"Z_KOSU", z.Sum(Function(r) r.Q)}, {"Z_DKEI", z.Sum(Function(r) r.DKEI)}, {"Z_UKEI", z.Sum(Function(r) r.UKEI)}}
        e("U_SORI") = e("U_URKEI") - e("U_DKEI")
        e("U_SORIR") = If(e("U_URKEI") > 0 And e("U_SORI") > 0, e("U_SORI") / e("U_URKEI") * 100, 0)
        e("SYOUKA") = If(e("S_KOSU") > 0 And e("Z_KOSU") > 0, (e("S_KOSU") - e("Z_KOSU")) / e("S_KOSU") * 100, 0)
        e("U_OFF") = e("U_UKEI") - e("U_URKEI")
        e("U_OFFR") = If(e("U_UKEI") > 0 And e("U_OFF") > 0, e("U_OFF") / e("U_UKEI") * 100, 0)
        e("KAITEN") = If(e("U_KOSU") > 0 And e("Z_KOSU") > 0, e("Z_KOSU") / e("U_KOSU") * intDays, 0)
        e("GEDAIR") = If(e("S_UKEI") > 0 And e("S_DKEI") > 0, e("S_DKEI") / e("S_UKEI") * 100, 0)
        Return e
    End Function

    Private Shared Sub AssertRow(ByVal e As Dictionary(Of String, Decimal), ByVal row As DataRow)
        For Each kv In e
            Assert.True(Math.Abs(kv.Value - CDec(row(kv.Key))) < 0.0001D, String.Format("{0} {1}: {2} <> {3}", row("TANTO"), kv.Key, kv.Value, row(kv.Key)))
        Next
    End Sub

Shared DebugTimer As Threading.Timer
#Region " steps "
    ''' <summary>Starts on a new database: stores 1 and 2 in the picker that opens, the base date, department 1.</summary>
    Private Shared Function Begin(ByVal strDate As String) As TestHost
        TestHost.WriteSettings(Db())
        Dim host As New TestHost
        DebugTimer = New Threading.Timer(Sub(o) Console.Error.WriteLine("DBG " & String.Join(" | ", Application.OpenForms.Cast(Of Form)().Select(Function(f) f.GetType().Name & ":" & f.Visible))), Nothing, 1000, 2000)
        host.Step_(Function() TestHost.Shown(Of Frm店舗選択)() IsNot Nothing, Sub() Pick(TestHost.Shown(Of Frm店舗選択)(), 0, 1))
        host.Step_(AddressOf Ready, Sub()
                                        gFrmプリント範囲.txt日付From.Text = strDate
                                        gFrmプリント範囲.Controls.OfType(Of Button)().First(Function(b) CInt(b.Tag) = 102).PerformClick()
                                    End Sub)
        host.Step_(Function() TestHost.Shown(Of Frm部門選択)() IsNot Nothing, Sub() Pick(TestHost.Shown(Of Frm部門選択)(), 0))
        Return host
    End Function

    Private Shared Sub Pick(ByVal frm As Form, ByVal ParamArray intIdx() As Integer)
        For Each intI As Integer In intIdx
            frm.Controls.OfType(Of CheckedListBox)().First().SetItemChecked(intI, True)
        Next
        frm.Controls.OfType(Of Button)().First(Function(b) b.Text = "ＯＫ").PerformClick()
    End Sub

    ''' <summary>The range dialog is the top visible form.</summary>
    Private Shared Function Ready() As Boolean
        Return Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible) Is gFrmプリント範囲
    End Function

    ''' <summary>F12 after setup; check runs in the result view, which F1 then closes.</summary>
    Private Shared Sub F12(ByVal host As TestHost, ByVal setup As Action, ByVal check As Action)
        host.Step_(AddressOf Ready, Sub()
                                        setup()
                                        TestHost.PressKey(gFrmプリント範囲, Keys.F12)
                                    End Sub)
        host.Step_(Function() TestHost.Shown(Of Frmﾊﾞｲﾔｰ別SKU分析)() IsNot Nothing, Sub()
                                                                                    check()
                                                                                    TestHost.PressKey(TestHost.Shown(Of Frmﾊﾞｲﾔｰ別SKU分析)(), Keys.F1)
                                                                                End Sub)
    End Sub

    Private Shared Sub Finish(ByVal host As TestHost)
        host.Step_(AddressOf Ready, Sub() TestHost.PressKey(gFrmプリント範囲, Keys.F1))
        host.Run(40)
    End Sub

    Private Shared Function Buyers() As Long()
        Return gdtbMain.Rows.Cast(Of DataRow)().Select(Function(r) CLng(r("TANTO"))).ToArray()
    End Function
#End Region

    <Fact>
    Public Sub F12_DailyRowsAndRatesMatchTheTablesAndASecondRunShowsOnlyItsOwnResult()
        Dim host As TestHost = Begin("2026/11/18")
        F12(host, Sub()
                  End Sub,
            Sub()
                Assert.Equal({12L, 11L}, Buyers())
                For Each r As DataRow In gdtbMain.Rows
                    AssertRow(Expect({CLng(r("TANTO"))}, 20261118, 20261118, 1), r)
                Next
                AssertRow(Expect({11L, 12L}, 20261118, 20261118, 1), gdtbTotal.Rows.Find(9999999999999))
                Assert.Equal("合計", gdtbTotal.Rows(0)("TNM"))
            End Sub)
        ' buyer 11 only
        F12(host, Sub()
                      gFrmプリント範囲.txt担当者From.Text = "11"
                      gFrmプリント範囲.txt担当者To.Text = "11"
                  End Sub,
            Sub()
                Assert.Equal({11L}, Buyers())
                AssertRow(Expect({11L}, 20261118, 20261118, 1), gdtbMain.Rows(0))
                AssertRow(Expect({11L}, 20261118, 20261118, 1), gdtbTotal.Rows(0))
            End Sub)
        Finish(host)
    End Sub

    <Fact>
    Public Sub DateManager_WeekAndClosingMonthAcrossMonthAndYear()
        Dim dm As New cls日付管理
        For Each c As Integer() In {({20261118, 1, 20261115, 20261121}), ({20261115, 1, 20261115, 20261121}),
                                    ({20261201, 2, 20261130, 20261206}), ({20270101, 1, 20261227, 20270102})}
            dm.mintStartDate = c(0) : dm.mint週開始 = c(1)
            dm.Fnc日付範囲取得()
            Assert.Equal({c(2), c(3)}, {dm.mintStart週日付, dm.mintEnd週日付})
        Next
        For Each c As Integer() In {({20261118, 0, 20261101, 20261130}), ({20280215, 31, 20280201, 20280229}),
                                    ({20261118, 20, 20261021, 20261120}), ({20261121, 20, 20261121, 20261220}),
                                    ({20261225, 20, 20261221, 20270120}), ({20270105, 20, 20261221, 20270120}),
                                    ({20270301, 30, 20270301, 20270330}), ({20270215, 30, 20270131, 20270228})}
            dm.mintStartDate = c(0) : dm.mint締日 = c(1)
            dm.Fnc年月範囲取得()
            Assert.Equal({c(2), c(3)}, {dm.mintStart月日付, dm.mintEnd月日付})
        Next
    End Sub

End Class
