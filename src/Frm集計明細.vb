Option Strict Off
Option Explicit On
Imports System.Data.OracleClient
Imports System.Threading

''' <summary>
''' 集計明細: on each showing builds one query from the parameters, runs it on gcnnMate while it
''' shows what it does (中止 stops it), puts one row per group key combination in a new
''' gudtOutTable_1 and closes itself.
''' </summary>
Partial Public Class Frm集計明細

    Public Structure udtParaヒント
        Public strHinto As String
    End Structure
    Public Structure udtPara基本
        Public blnWhereFlag As Boolean
        Public lngFrom As Long
        Public lngTo As Long
        Public intGroup As Integer
    End Structure
    Public Structure udtPara取得
        Public blnGetFlag As Boolean
        Public intTotal41 As Integer
    End Structure
    Public Structure udtPara明細
        Public blnGetFlag As Boolean
    End Structure

    ''' <summary>
    ''' Each array is indexed directly by item number. For example, gPara取得(68) drives TENPOJAN and
    ''' gPara取得(41) drives the TOT1 columns.
    ''' </summary>
    Public gParaヒント(20) As udtParaヒント
    Public gPara基本(40) As udtPara基本
    Public gPara取得(70) As udtPara取得
    Public gPara明細(20) As udtPara明細

    Public gintDataTableNo As Integer
    Public gintBaraType As Integer
    Public gblnFrmDisp As Boolean
    Public gintTanaDate As Integer
    Public gblnTanaJanFlag As Boolean

    ''' <summary>
    ''' These hold the codes for an IN condition. Only the first mint*_Free_MAX entries are used,
    ''' and only while the matching mbln*Free flag is True.
    ''' </summary>
    Public mudtTENPO_SET() As Long
    Public mintTENPO_Free_MAX As Integer
    Public mblnTenpoFree As Boolean
    Public mudtBUMON_SET() As Long
    Public mintBUMON_Free_MAX As Integer
    Public mblnBumonFree As Boolean
    Public mudtSIIRE_SET() As Long
    Public mintSIIRE_Free_MAX As Integer
    Public mblnSiireFree As Boolean
    Public mudtMAKER_SET() As Long
    Public mintMAKER_Free_MAX As Integer
    Public mblnMakerFree As Boolean
    Public mudtKISETU_SET() As Long
    Public mintKISETU_Free_MAX As Integer
    Public mblnKisetuFree As Boolean

    Public gcnnMate As System.Data.OracleClient.OracleConnection
    ''' <summary>
    ''' A new table replaces this at every showing, and it gets the query's rows only on success.
    ''' </summary>
    Public gudtOutTable_1 As New DataTable
    ''' <summary>
    ''' This is set on 中止 or on a query error, and cleared at the start of each showing.
    ''' </summary>
    Public gblnCancel As Boolean
    ''' <summary>
    ''' The SYOHN conditions as " AND ..." fragments, kept after each build.
    ''' </summary>
    Public mstrSQL_Where As String = ""

#Region " 番号の定義 "
    ' 基本: 番号, SYOHN の列, グループ列名 (G + 名前)
    Private Shared ReadOnly mint基本No() As Integer = {3, 6, 7, 8, 10, 29, 34, 35}
    Private Shared ReadOnly mstr基本Col() As String = {"TENPO", "BUMON", "SIIRE", "MAKER", "JAN", "KISETU", "TANTO", "TOUNYU"}
    Private Shared ReadOnly mstr基本Nm() As String = {"TENPO", "BUMON", "SIIRE", "MAKER", "JAN", "KISETU", "BUYER", "TOUNYU"}
    ' 取得: 番号, 名前, 表 (IDOTZ は KBN = 番号), 表示名
    Private Shared ReadOnly mint取得No() As Integer = {51, 53, 1, 3, 7, 8, 9, 10, 11, 12, 68}
    ''' <summary>
    ''' These are parallel arrays. For IDOTZ items the number is also the KBN value.
    ''' </summary>
    Private Shared ReadOnly mstr取得Nm() As String = {"URIALL", "SIRALL", "ZAIKO", "SIIRE", "IDO7", "IDO8", "IDO9", "IDO10", "URIAGE", "IDO12", "TENPOJAN"}
    Private Shared ReadOnly mstr取得Tbl() As String = {"URTZM", "SITZM", "ZAITZ", "SITZM", "IDOTZ", "IDOTZ", "IDOTZ", "IDOTZ", "URTZM", "IDOTZ", "SYOHN"}
    Private Shared ReadOnly mstr取得Jp() As String = {"売上", "仕入", "在庫", "仕入", "移動", "移動", "移動", "移動", "売上", "移動", "商品"}
    ' 明細: 番号, 名前, 列
    Private Shared ReadOnly mint明細No() As Integer = {1, 2, 3, 4, 11, 13}
    ''' <summary>
    ''' These are parallel arrays, and FncExp takes KOSU_S (TANTO) only from SYOHN.
    ''' </summary>
    Private Shared ReadOnly mstr明細Nm() As String = {"KOSU", "DKEI", "UKEI", "URKEI", "UNEBIK", "KOSU_S"}
    Private Shared ReadOnly mstr明細Col() As String = {"KOSU", "DKEI", "UKEI", "URKEI", "NEBIK", "TANTO"}
#End Region

    Private mintRun As Integer                  '表示の番号 (中止した実行の結果は捨てる)
    Private mobj結果 As Object()                '別スレッドの結果 {番号, 表, 例外}
    Private mcmd As OracleCommand
    Private mlstPrm As List(Of String)

    ''' <summary>Clears every parameter: no condition, no group, nothing fetched.</summary>
    Public Sub subPara_new()
        ReDim gParaヒント(20)
        ReDim gPara基本(40)
        ReDim gPara取得(70)
        ReDim gPara明細(20)
        For intI As Integer = 0 To 40
            ' -1 means "not grouped". Leaving the default 0 would make every item the first group
            ' key.
            gPara基本(intI).intGroup = -1
        Next
        ' With the free flags off, every condition uses its From and To values.
        mblnTenpoFree = False : mblnBumonFree = False : mblnSiireFree = False
        mblnMakerFree = False : mblnKisetuFree = False
    End Sub

#Region " 実行 "
    ''' <summary>Each showing: a new table, the SQL, the query on a thread of its own; the timer waits for it.</summary>
    Private Sub Frm集計明細_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' VisibleChanged also fires on hiding, and only a showing starts a run.
        If Not Visible Then Return
        gblnCancel = False
        gudtOutTable_1 = New DataTable
        ' A new run number makes any earlier run's result be ignored.
        mintRun += 1
        mobj結果 = Nothing
        Dim intRun As Integer = mintRun
        Dim dtb As New DataTable
        Try
            subSQL作成(dtb)
            ' The thread captures this local, so it runs the command built for this showing even
            ' if mcmd is replaced.
            Dim cmd As OracleCommand = mcmd
            Dim thr As New Thread(Sub()
                                      Dim ex As Exception = Nothing
                                      Try
                                          ' dtb already has its columns from subSQL作成, and any
                                          ' exception is caught on the thread, not raised there.
                                          Call New OracleDataAdapter(cmd).Fill(dtb)
                                      Catch exQuery As Exception
                                          ex = exQuery
                                      End Try
                                      ' The result is published only if this run is still current,
                                      ' so a stopped or superseded run's table is dropped.
                                      If intRun = mintRun Then mobj結果 = New Object() {intRun, dtb, ex}
                                  End Sub)
            thr.IsBackground = True
            thr.Start()
        Catch ex As Exception
            ' An error while building the SQL takes the same path, so the timer shows the message
            ' and closes the form.
            mobj結果 = New Object() {intRun, dtb, ex}
        End Try
        tmr集計.Start()
    End Sub

    ''' <summary>When the query of this showing is done: its table (or gblnCancel on an error), then close.</summary>
    Private Sub tmr集計_Tick(sender As Object, e As EventArgs) Handles tmr集計.Tick
        Dim obj() As Object = mobj結果
        ' The timer keeps waiting until there is a result for the current run.
        If obj Is Nothing OrElse obj(0) <> mintRun Then Return
        tmr集計.Stop()
        If obj(2) Is Nothing Then
            gudtOutTable_1 = obj(1)
        Else
            gblnCancel = True
            MsgBox(obj(2).Message)
        End If
        Close()
    End Sub

    ''' <summary>中止: the running query's result is dropped.</summary>
    Private Sub btn中止_Click(sender As Object, e As EventArgs) Handles btn中止.Click
        tmr集計.Stop()
        ' Raising mintRun makes the thread's result be ignored when it arrives, though the query
        ' still runs to the end on its thread.
        mintRun += 1
        gblnCancel = True
        Close()
    End Sub
#End Region

#Region " SQL作成 "
    ''' <summary>
    ''' One SELECT per fetched item, joined with SYOHN on (TENPO, JAN), each giving the group keys and
    ''' every output column (0 for the other items'), added up per group. Makes mcmd, the columns
    ''' of dtb (G keys Int64, amounts Decimal) and mstrSQL_Where.
    ''' </summary>
    Private Sub subSQL作成(ByVal dtb As DataTable)
        ' A fresh command and name list are made each build, so parameters never carry over from
        ' an earlier showing.
        mcmd = New OracleCommand("", gcnnMate)
        mlstPrm = New List(Of String)

        'グループ (intGroup の順)
        Dim lstG As New List(Of Integer)
        For intI As Integer = 0 To mint基本No.Length - 1
            ' Items with intGroup 0 or more become group keys, sorted by intGroup. For example,
            ' BUMON at 0 and TENPO at 1 give GBUMON, GTENPO.
            If gPara基本(mint基本No(intI)).intGroup >= 0 Then lstG.Add(intI)
        Next
        lstG.Sort(Function(a, b) gPara基本(mint基本No(a)).intGroup.CompareTo(gPara基本(mint基本No(b)).intGroup))
        Dim strGSel As String = "", strGOut As String = ""
        For Each intI As Integer In lstG
            ' Each branch selects the keys from SYOHN under the same alias, so the UNION ALL
            ' columns line up.
            strGSel &= "SYOHN." & mstr基本Col(intI) & " AS G" & mstr基本Nm(intI) & ", "
            strGOut &= ", G" & mstr基本Nm(intI)
            ' The key columns are added first, so dtb's column order matches the outer SELECT.
            dtb.Columns.Add("G" & mstr基本Nm(intI), GetType(Long))
        Next

        '条件 (SYOHN の列)
        Dim strWhere As String = ""
        For intI As Integer = 0 To mint基本No.Length - 1
            Dim intNo As Integer = mint基本No(intI)
            If Not gPara基本(intNo).blnWhereFlag Then Continue For
            Dim intMax As Integer = 0
            ' FncFree returns Nothing when the condition is a From to To range.
            Dim lngSet() As Long = FncFree(intNo, intMax)
            If lngSet IsNot Nothing And intMax = 0 Then Continue For '何も選ばれていない一覧は条件なし
            If lngSet IsNot Nothing Then
                Dim strIn As String = ""
                For intJ As Integer = 0 To intMax - 1
                    ' Parameters are named by number and position. For example, three department
                    ' codes give :p6_0, :p6_1 and :p6_2.
                    strIn &= If(intJ = 0, "", ", ") & FncPrm(":p" & intNo & "_" & intJ, lngSet(intJ))
                Next
                strWhere &= " AND SYOHN." & mstr基本Col(intI) & " IN (" & strIn & ")"
            Else
                ' BETWEEN includes both ends.
                strWhere &= " AND SYOHN." & mstr基本Col(intI) & " BETWEEN " & _
                    FncPrm(":f" & intNo, gPara基本(intNo).lngFrom) & " AND " & FncPrm(":t" & intNo, gPara基本(intNo).lngTo)
            End If
        Next
        mstrSQL_Where = strWhere

        '出力列 (取得 × 明細, 41 = TOT1)
        Dim lstCol As New List(Of String)
        Dim lstItem As New List(Of Integer)
        For intI As Integer = 0 To mint取得No.Length - 1
            If gPara取得(mint取得No(intI)).blnGetFlag Then lstItem.Add(intI)
        Next
        For Each intI As Integer In lstItem
            For intM As Integer = 0 To mint明細No.Length - 1
                ' Columns are named item_detail, item by item. For example, URIALL and ZAIKO with
                ' KOSU and DKEI give URIALL_KOSU, URIALL_DKEI, ZAIKO_KOSU, ZAIKO_DKEI.
                If gPara明細(mint明細No(intM)).blnGetFlag Then lstCol.Add(mstr取得Nm(intI) & "_" & mstr明細Nm(intM))
            Next
        Next
        ' The TOT1 columns exist only when item 41 is fetched. Each branch fills them with its own
        ' weighted amounts.
        If gPara取得(41).blnGetFlag Then
            For intM As Integer = 0 To mint明細No.Length - 1
                If gPara明細(mint明細No(intM)).blnGetFlag Then lstCol.Add("TOT1_" & mstr明細Nm(intM))
            Next
        End If

        Dim lstSel As New List(Of String)
        Dim strJp As String = ""
        For Each intI As Integer In lstItem
            Dim strTbl As String = mstr取得Tbl(intI)
            Dim intNo As Integer = mint取得No(intI)
            ' The hint comes from gParaヒント by table, and SYOHN uses entry 0.
            Dim strSel As String = "SELECT " & gParaヒント(FncHintNo(strTbl)).strHinto & strGSel
            For Each strCol As String In lstCol
                ' The detail is the text after the first "_". For example, "TOT1_KOSU_S" gives
                ' "KOSU_S".
                Dim intM As Integer = Array.IndexOf(mstr明細Nm, strCol.Substring(strCol.IndexOf("_") + 1))
                ' Every branch lists every column and puts 0 in the other items' columns, so UNION
                ' ALL has matching columns.
                Dim strExp As String = "0"
                If strCol.StartsWith(mstr取得Nm(intI) & "_") Then
                    strExp = FncExp(strTbl, intM)
                ElseIf strCol.StartsWith("TOT1_") AndAlso FncExp(strTbl, intM) <> "0" Then
                    ' TOT1 adds weight times amount over the branches. For example, weights 1 for
                    ' URIALL and -1 for SIRALL make TOT1_KOSU the sales quantity minus the
                    ' purchase quantity.
                    strExp = FncPrm(":w" & intNo, gPara取得(intNo).intTotal41) & " * " & FncExp(strTbl, intM)
                End If
                strSel &= strExp & " AS " & strCol & ", "
            Next
            ' This removes the last ", ".
            strSel = strSel.Substring(0, strSel.Length - 2) & " FROM " & strTbl
            If strTbl = "SYOHN" Then
                ' "1 = 1" lets strWhere's " AND ..." follow.
                strSel &= " WHERE 1 = 1"
            Else
                strSel &= ", SYOHN WHERE SYOHN.TENPO = " & strTbl & ".TENPO AND SYOHN.JAN = " & strTbl & ".JAN"
                ' The KBN parameter value is the item number. For example, IDO9 reads rows with
                ' KBN = 9.
                If strTbl = "IDOTZ" Then strSel &= " AND IDOTZ.KBN = " & FncPrm(":k" & intNo, intNo)
                If intNo = 51 Or intNo = 53 Then
                    '売上・仕入は日付の範囲で
                    If gPara基本(1).blnWhereFlag Then strSel &= " AND " & strTbl & ".HIZUKE BETWEEN " & _
                        FncPrm(":f1", gPara基本(1).lngFrom) & " AND " & FncPrm(":t1", gPara基本(1).lngTo)
                Else
                    '在庫はその日まで
                    strSel &= " AND " & strTbl & ".HIZUKE <= " & FncPrm(":t1", gPara基本(1).lngTo)
                End If
            End If
            ' The same SYOHN conditions are added to every branch.
            lstSel.Add(strSel & strWhere)
            ' Each name appears once, joined with "・". For example, 仕入 from both SIRALL and SIIRE
            ' shows once.
            If Not strJp.Contains(mstr取得Jp(intI)) Then strJp &= If(strJp = "", "", "・") & mstr取得Jp(intI)
        Next

        Dim strSQL As String = "SELECT " & If(strGOut = "", "", strGOut.Substring(2) & ", ")
        For Each strCol As String In lstCol
            dtb.Columns.Add(strCol, GetType(Decimal))
            ' KOSU_S columns take MAX and all others SUM, and COALESCE turns a null total into 0.
            strSQL &= "COALESCE(" & If(strCol.EndsWith("_KOSU_S"), "MAX", "SUM") & "(" & strCol & "), 0) AS " & strCol & ", "
        Next
        strSQL = strSQL.Substring(0, strSQL.Length - 2) & " FROM (" & String.Join(" UNION ALL ", lstSel) & ") X"
        ' Without group keys the query returns one row of totals.
        If strGOut <> "" Then strSQL &= " GROUP BY " & strGOut.Substring(2) & " ORDER BY " & strGOut.Substring(2)
        mcmd.CommandText = strSQL
        lblMsg.Text = strJp & "を集計しています。"
    End Sub

    ''' <summary>The column of the table for a 明細, or "0" where the table has none.</summary>
    Private Shared Function FncExp(ByVal strTbl As String, ByVal intM As Integer) As String
        ' 明細 13 comes only from SYOHN, and all other 明細 only from the other tables. For example,
        ' SYOHN with KOSU gives "0".
        If (strTbl = "SYOHN") <> (mint明細No(intM) = 13) Then Return "0"
        ' URKEI and UNEBIK come only from URTZM.
        If (mint明細No(intM) = 4 Or mint明細No(intM) = 11) And strTbl <> "URTZM" Then Return "0"
        Return strTbl & "." & mstr明細Col(intM)
    End Function

    Private Shared Function FncHintNo(ByVal strTbl As String) As Integer
        Select Case strTbl
            Case "URTZM" : Return 4
            Case "SITZM" : Return 6
            Case "IDOTZ" : Return 8
            Case "ZAITZ" : Return 10
        End Select
        ' Any other table, such as SYOHN, uses hint entry 0.
        Return 0
    End Function

    ''' <summary>The free list of a condition when it is chosen from a list (intMax codes), else Nothing.</summary>
    Private Function FncFree(ByVal intNo As Integer, ByRef intMax As Integer) As Long()
        Select Case intNo
            ' intMax is set only when the list is used. Otherwise it keeps the caller's 0.
            Case 3 : If mblnTenpoFree Then intMax = mintTENPO_Free_MAX : Return mudtTENPO_SET
            Case 6 : If mblnBumonFree Then intMax = mintBUMON_Free_MAX : Return mudtBUMON_SET
            Case 7 : If mblnSiireFree Then intMax = mintSIIRE_Free_MAX : Return mudtSIIRE_SET
            Case 8 : If mblnMakerFree Then intMax = mintMAKER_Free_MAX : Return mudtMAKER_SET
            Case 29 : If mblnKisetuFree Then intMax = mintKISETU_Free_MAX : Return mudtKISETU_SET
        End Select
        Return Nothing
    End Function

    ''' <summary>Adds a parameter once; returns its name.</summary>
    Private Function FncPrm(ByVal strName As String, ByVal objValue As Object) As String
        ' A repeated name keeps its first value. For example, :t1 is shared by the date range and
        ' every stock branch.
        If Not mlstPrm.Contains(strName) Then
            mlstPrm.Add(strName)
            mcmd.Parameters.AddWithValue(strName, objValue)
        End If
        Return strName
    End Function
#End Region

End Class
