Imports System.IO
Imports System.Text.RegularExpressions
Imports MT0409

''' <summary>
''' Each test starts the program as Sub Main does (settings and data from the data file), shows the
''' print-range form, presses its print button and reads the printed pages.
''' </summary>
Public Class RptMT0409_OutTests

    ''' <summary>Runs the print with the form shown; subSet may change settings or type into the form first.</summary>
    Private Function FncPrint(Optional ByVal subSet As Action = Nothing) As String()
        ' Reruns the whole start-up, rereading the data file and rebuilding globals and forms, so
        ' settings and flags one test changes do not carry into the next.
        sub初期処理()
        ' PerformClick raises Click only on a button that can be selected, which needs its form
        ' shown.
        gFrmプリント範囲.Show()
        ' Runs after start-up and form construction, so its changes override what the data file
        ' set.
        If subSet IsNot Nothing Then subSet()
        Dim swOut As New StringWriter
        Dim twConsole As TextWriter = Console.Out
        ' Document.Print writes its pages to the console, so the console is swapped for a
        ' StringWriter around the click.
        Console.SetOut(swOut)
        Try
            gFrmプリント範囲.btn印刷.PerformClick()
        Finally
            ' Restored and closed even when the print throws, so a failure leaves no redirected
            ' console for later tests.
            Console.SetOut(twConsole)
            gFrmプリント範囲.Close()
        End Try
        ' Empty lines are dropped, so offsets such as intTop + 1 count printed lines only.
        Return swOut.ToString.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Private Shared Function FncFind(ByVal strLines() As String, ByVal strPattern As String) As Integer
        Dim intIndex As Integer = Array.FindIndex(strLines, Function(strLine) Regex.IsMatch(strLine, strPattern))
        ' On a miss, the message carries every printed line.
        Assert.True(intIndex >= 0, "no line matches " & strPattern & vbLf & String.Join(vbLf, strLines))
        Return intIndex
    End Function

    <Fact>
    Public Sub List_PrintsDetailLinesSlipAndStoreTotalsAndPages()
        Dim strLines() As String = FncPrint()

        FncFind(strLines, "^PGMID MT0409\s+Ver \d+\.\d+\.\d+\.\d+ SEQ 42\s+振替リスト\s+1\s+/\s+2\s+頁$")
        FncFind(strLines, "振替リスト\s+2\s+/\s+2\s+頁$")
        FncFind(strLines, "^\s+印字日時 : \d{4}年\d\d月\d\d日 \d\d:\d\d:\d\d$")
        FncFind(strLines, "^店舗\s+202\s+新宿店$")
        ' The slip number shows on the slip's first line only; the rows come sorted by line.
        Assert.Single(strLines, Function(strLine) strLine.Contains("5201"))
        FncFind(strLines, "^2026/12/04 11 東倉庫\s+5201 \* 1\s+20 4903333333335 345678 バスタオル\s+321\s+-4\s+300\s+-1,200\s+450\s+-1,800$")
        FncFind(strLines, "^\s+伝票計\s+-1,680\s+-2,520$")
        Dim intTotal As Integer = FncFind(strLines, "^\s+店舗小計\s+-10\s+-1,680\s+-2,520$")
        Assert.Matches("^\s+8\s+2,400\s+3,600$", strLines(intTotal + 1))
    End Sub

    <Fact>
    Public Sub PrintRange_BlockShowsItemsInUseInPosYOrderWithTo()
        Dim strLines() As String = FncPrint(
            Sub()
                With gFrmプリント範囲
                    .txt店舗From.Text = "101"
                    .txt店舗To.Text = "202"
                    .txt年月From.Text = "202612"
                    .txt日付From.Text = "20261201"
                    .txt日付To.Text = "20261205"
                    .txt部門From.Text = "10"
                    .txt部門To.Text = "20"
                    .txt商品From.Text = "4901234567894"
                End With
            End Sub)

        ' The range block follows the first store's header line: store and department with From
        ' and To, then year-month, then date, then the column headings.
        Dim intTop As Integer = FncFind(strLines, "^店舗\s+101\s+渋谷店$")
        Assert.Matches("^\s+店舗\s+101\s+から\s+202\s+店舗区分  全店$", strLines(intTop + 1))
        Assert.Matches("^\s+部門\s+10\s+から\s+20\s+日付区分  指定日$", strLines(intTop + 2))
        Assert.Matches("^\s+年月\s+202612$", strLines(intTop + 3))
        Assert.Matches("^\s+日付\s+20261201\s+から\s+20261205$", strLines(intTop + 4))
        Assert.Matches("^振替日\s+区分\s+移動元/先\s+伝票番号\s+行\s+部門\s+JANコード\s+商品名\s+メーカー\s+数量\s+原単価\s+原価金額\s+売単価\s+売価金額$", strLines(intTop + 5))

        ' Flag 11 (free selection) puts 自由選択 in the store's place.
        strLines = FncPrint(Sub() gFrmプリント範囲.gudt項目Data(1).mintFlag = 11)
        intTop = FncFind(strLines, "^店舗\s+101\s+渋谷店$")
        Assert.Matches("^\s+店舗\s+自由選択\s+店舗区分  全店$", strLines(intTop + 1))
    End Sub

    <Fact>
    Public Sub Options_EosColumnOffCostHiddenPageNumberOnly()
        Dim strLines() As String = FncPrint(
            Sub()
                ' These values turn off the EOS column, hide the cost columns and drop the page
                ' total, as the expected lines show.
                gintEOSCD = 0
                gintIni下代表示 = 0
                gintIniTotalPage = 1
            End Sub)

        FncFind(strLines, "振替リスト\s+1\s+頁$")
        FncFind(strLines, "振替リスト\s+2\s+頁$")
        Assert.DoesNotContain(strLines, Function(strLine) strLine.Contains("/ 2"))
        FncFind(strLines, "^振替日\s+区分\s+移動元/先\s+伝票番号\s+行\s+部門\s+JANコード\s+商品名\s+メーカー\s+数量\s+売単価\s+売価金額$")
        FncFind(strLines, "^2026/12/04 11 東倉庫\s+5201 \* 1\s+20 4903333333335 バスタオル\s+321\s+-4\s+450\s+-1,800$")
        FncFind(strLines, "^\s+伝票計\s+-2,520$")
    End Sub

    <Fact>
    Public Sub Progress_BarReachesRowCount()
        FncPrint()

        ' Value equal to Maximum means the bar ends full after the last row.
        Assert.Equal(9, gcntFP.pbrFP.Maximum)
        Assert.Equal(9, gcntFP.pbrFP.Value)
        ' The label text comes from the message master through cntsubFP_Disp.
        Assert.Equal("印刷データ作成中", gcntFP.lblMsg.Text)
    End Sub

    <Fact>
    Public Sub FromTo_NameOnLineOneArrowsOnLaterLines()
        Dim strLines() As String = FncPrint()

        ' The first line of a slip names the other place; its later lines show arrows instead,
        ' downwards for 11 and upwards for 12.
        Dim intMinus As Integer = FncFind(strLines, "^2026/12/01 11 本部倉庫\s+5101 \* 1 ")
        Assert.Matches("^2026/12/01 11 ↓↓↓↓\s+2 ", strLines(intMinus + 1))
        Assert.Matches("^2026/12/01 11 ↓↓↓↓\s+3 ", strLines(intMinus + 2))
        Dim intPlus As Integer = FncFind(strLines, "^2026/12/02 12 物流センター\s+5102 \* 1 ")
        Assert.Matches("^2026/12/02 12 ↑↑↑↑\s+2 ", strLines(intPlus + 1))
    End Sub

    <Fact>
    Public Sub ProductName_DepartmentForJanZeroMessageWhenMissingBlankEosCode()
        Dim strLines() As String = FncPrint()

        ' A JAN of 0 prints the department name where the product name goes.
        FncFind(strLines, "\s3\s+20 0\s+日用品\s+0\s+-1\s")
        ' A product missing from the master prints a marker message in its place.
        FncFind(strLines, "\s4909999999990\s+＊＊商品マスタ未登録＊＊\s+789\s")
        FncFind(strLines, "\s4902222222228\s+石けん\s+456\s")
    End Sub

    <Fact>
    Public Sub StoreTotals_LeaveOutKubnOtherThan11And12()
        Dim strLines() As String = FncPrint()

        ' Rows whose 区分 is neither 11 nor 12 must not count towards these store totals.
        Dim intTotal As Integer = FncFind(strLines, "^\s+店舗小計\s+-16\s+-2,550\s+-3,700$")
        Assert.Matches("^\s+5\s+1,240\s+1,760$", strLines(intTotal + 1))
    End Sub
End Class
