''' <summary>
''' 振替リスト(MT0409)のメインモジュール。設定とマスタを読み込み、プリント範囲画面を開き、
''' その印刷ボタンから帳票を印刷する。
''' </summary>
Public Module ModMT0409_Main

#Region "構造体"
    'ラジオボックス項目
    Public Structure ラジオボックス項目Data
        Public mintFlag As Integer
        Public mstrGbxNm As String
        Public mstrchkNm1 As String
        Public mstrchkNm2 As String
        Public mstrchkNm3 As String
        Public mstrchkNm4 As String
        Public mstrchkNm5 As String
        Public mstrchkNm6 As String
        Public mstrchkNm7 As String
        Public mstrchkNm8 As String
    End Structure

    '帳票ヘッダー項目
    Public Structure 帳票ヘッダー項目Data
        Public mstrHeaderNm1 As String
        Public mstrHeaderNm2 As String
        Public mstrHeaderNm3 As String
        Public mstrHeaderNm4 As String
        Public mstrHeaderNm5 As String
        Public mstrHeaderNm6 As String
        Public mstrHeaderNm7 As String
        Public mstrHeaderNm8 As String
        Public mstrHeaderNm9 As String
        Public mstrHeaderNm10 As String
        Public mstrHeaderNm11 As String
        Public mstrHeaderNm12 As String
        Public mstrHeaderNm13 As String
        Public mstrHeaderNm14 As String
    End Structure
#End Region

#Region "グローバル変数"
    '印刷する振替データ（店舗・SEQ・行の順）
    Public gDBTableM As DataTable
    'INI設定
    Public gintIniTotalPage As Integer
    Public gintEOSCD As Integer
    Public gintIni下代表示 As Integer
    Public gintIni会社 As Integer
    Public gintIni処理店舗 As Integer
    'ラジオボックスの選択
    Public gintRbn1_Type As Integer
    Public gintRbn2_Type As Integer
    Public gintRbn3_Type As Integer
    Public gHeaderTitle As String
    ''' <summary>
    ''' Also the progress form's title, read when CntFP is built.
    ''' </summary>
    Public gstrPGMID As String = "MT0409"
    ''' <summary>
    ''' The four dotted parts of the executing assembly's version.
    ''' </summary>
    Public gstrVER As String = Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
    ''' <summary>
    ''' Elements 0 to 3; each RADIO row's NO picks one, so a NO outside that range throws in
    ''' sub初期処理.
    ''' </summary>
    Public gudtラジオボックス項目Data(3) As ラジオボックス項目Data
    ''' <summary>
    ''' Only element 1 is filled, from the first HEADER row; element 0 stays empty.
    ''' </summary>
    Public gudt帳票ヘッダー項目Data(1) As 帳票ヘッダー項目Data
    Public gobjCommDB As ClsCommDB
    Public gobjSyohn As ClsSyohn
    Public gcntFP As CntFP
    Public gFrmプリント範囲 As Frmプリント範囲
#End Region

    ''' <summary>
    ''' sub初期処理 must run first, because the form's constructor already reads gobjCommDB's tables.
    ''' </summary>
    Public Sub Main()
        sub初期処理()
        Application.Run(gFrmプリント範囲)
    End Sub

    ''' <summary>
    ''' 設定とマスタを読み込み、グローバル変数と共通オブジェクト、プリント範囲画面を作る。
    ''' </summary>
    Public Sub sub初期処理()
        ' gobjCommDB must come first: its constructor reads the data file, and every read below,
        ' the CntFP messages and the form constructor all go through it.
        gobjCommDB = New ClsCommDB
        gobjSyohn = New ClsSyohn

        With gobjCommDB.mdsDB
            ' Only the first SETTING row counts; each value converts implicitly, so a missing or
            ' non-numeric entry throws InvalidCastException here.
            Dim drwSet As DataRow = .Tables("SETTING").Rows(0)
            gintIniTotalPage = drwSet("TOTALPAGE")
            gintIni下代表示 = drwSet("GEDAI")
            gintIni会社 = drwSet("KAISYA")
            gintIni処理店舗 = drwSet("TENPO")
            gintEOSCD = drwSet("EOSCD")
            gHeaderTitle = drwSet("TITLE")
            gintRbn1_Type = drwSet("RBN1")
            gintRbn2_Type = drwSet("RBN2")
            gintRbn3_Type = drwSet("RBN3")

            For Each drwRadio As DataRow In .Tables("RADIO").Rows
                ' A repeated NO overwrites the earlier row; ToString turns a DBNull column into an
                ' empty name.
                With gudtラジオボックス項目Data(drwRadio("NO"))
                    .mintFlag = drwRadio("FLAG")
                    .mstrGbxNm = drwRadio("GBXNM").ToString
                    .mstrchkNm1 = drwRadio("CHKNM1").ToString
                    .mstrchkNm2 = drwRadio("CHKNM2").ToString
                    .mstrchkNm3 = drwRadio("CHKNM3").ToString
                    .mstrchkNm4 = drwRadio("CHKNM4").ToString
                    .mstrchkNm5 = drwRadio("CHKNM5").ToString
                    .mstrchkNm6 = drwRadio("CHKNM6").ToString
                    .mstrchkNm7 = drwRadio("CHKNM7").ToString
                    .mstrchkNm8 = drwRadio("CHKNM8").ToString
                End With
            Next

            Dim drwHeader As DataRow = .Tables("HEADER").Rows(0)
            With gudt帳票ヘッダー項目Data(1)
                .mstrHeaderNm1 = drwHeader("NM1").ToString
                .mstrHeaderNm2 = drwHeader("NM2").ToString
                .mstrHeaderNm3 = drwHeader("NM3").ToString
                .mstrHeaderNm4 = drwHeader("NM4").ToString
                .mstrHeaderNm5 = drwHeader("NM5").ToString
                .mstrHeaderNm6 = drwHeader("NM6").ToString
                .mstrHeaderNm7 = drwHeader("NM7").ToString
                .mstrHeaderNm8 = drwHeader("NM8").ToString
                .mstrHeaderNm9 = drwHeader("NM9").ToString
                .mstrHeaderNm10 = drwHeader("NM10").ToString
                .mstrHeaderNm11 = drwHeader("NM11").ToString
                .mstrHeaderNm12 = drwHeader("NM12").ToString
                .mstrHeaderNm13 = drwHeader("NM13").ToString
                .mstrHeaderNm14 = drwHeader("NM14").ToString
            End With
        End With

        ' Built once and only shown and hidden on each print, so it keeps its last bar and message
        ' between prints.
        gcntFP = New CntFP
        gFrmプリント範囲 = New Frmプリント範囲
    End Sub

    ''' <summary>
    ''' 印刷処理。RptMT0409_Out は New で件数を取るので、その前に gDBTableM を店舗・SEQ・行の
    ''' 順で用意する。進捗画面を出して帳票を実行し、そのドキュメントを印刷する。
    ''' </summary>
    Public Sub sub印刷処理()
        ' Rebuilt on each print from the TRAN table's current rows, with an empty filter and an
        ' ascending sort; ToTable copies them in that order, so later edits to TRAN reach only the
        ' next print.
        gDBTableM = New DataView(gobjCommDB.mdsDB.Tables("TRAN"), "", "TENPO, SEQ, GYO", DataViewRowState.CurrentRows).ToTable
        ' Shown before Run so that progress appears while the report is built.
        gcntFP.Show()
        Dim rptOut As New RptMT0409_Out
        rptOut.Run()
        gcntFP.Hide()
        ' Printing starts only after Run has laid out every page; False and True go to
        ' showPrintDialog and showPrintProgressDialog.
        rptOut.Document.Print(False, True)
    End Sub

#Region "マスタ取得"
    '店舗名（マスタにない時は ""）
    Public Function FncTenpo_Nm_Get(ByVal intTenpo As Integer) As String
        ' The store number is compared with CDec against the TENPO table's first column; a DBNull
        ' name also gives an empty string.
        Return Convert.ToString(gobjCommDB.FncValue_Get("TENPO", "NM", intTenpo))
    End Function

    '部門名（マスタにない時は ""）
    Public Function fncBUMON_Nm_Get(ByVal intBumon As Integer) As String
        Return Convert.ToString(gobjCommDB.FncValue_Get("BUMON", "NM", intBumon))
    End Function

    '名称マスタの名称（マスタにない時は ""）
    Public Function FncSNAME_Get(ByVal intKind As Integer, ByVal lngCD As Long) As String
        ' Kind and code match the first and second columns of SNAME, in that order.
        Return Convert.ToString(gobjCommDB.FncValue_Get("SNAME", "NM", intKind, lngCD))
    End Function

    'EOSコード（ない時は 0）
    Public Function FncEOSCD_Get(ByVal intTenpo As Integer, ByVal lngJAN As Long) As Long
        ' Convert.ToInt64 throws on an EOSCD that is DBNull or not a number.
        Return Convert.ToInt64(gobjCommDB.FncValue_Get("EOS", "EOSCD", intTenpo, lngJAN))
    End Function
#End Region

End Module
