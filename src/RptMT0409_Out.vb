Imports System.Drawing.Printing
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
''' <summary>
''' Prints the rows of ModMT0409_Main.gDBTableM as an ActiveReports listing, with a store-level and
''' a slip-level group section, and puts the print-range criteria taken from gFrmプリント範囲 into the
''' store group header. InitializeReport loads the embedded rpx layout and binds each section by
''' name and each control by its index within that section. DataInitialize then runs once: it
''' adjusts the layout for a one-page run, for EOS codes and for 下代 display, builds the criteria
''' block, registers the unbound Fields and sets the header values. FetchData runs once per record,
''' copies row mintI into those Fields and advances mintI and the shared progress bar until it
''' reports EOF. Detail_Format and GrpFDENP_Format share mintLineCount to alternate line colours
''' within a slip, and FetchData and GrpFDENP_Format share the visibility of the slip and line
''' labels.
''' </summary>
Public Class RptMT0409_Out
    Inherits DataDynamics.ActiveReports.ActiveReport

#Region "グローバル変数"
    ''' <summary>
    ''' Index of the next gDBTableM row for FetchData. It starts at 0, rises by one per fetched row,
    ''' and ends the data once it passes mintDetailMax - 1.
    ''' </summary>
    Private mintI As Integer = 0
    ''' <summary>
    ''' Line counter within a slip, used only to alternate detail colours. FetchData sets it to 0
    ''' when the slip changes and GrpFDENP_Format sets it to 1.
    ''' </summary>
    Private mintLineCount As Integer = 1
    Private mintGyo As Integer
    Private mintDataMax As Integer
    ''' <summary>
    ''' Captured when the report object is created, so gDBTableM must be fully loaded before New is
    ''' called. Rows added to it later are never fetched, and this count is also the progress bar
    ''' maximum.
    ''' </summary>
    Private mintDetailMax As Integer = ModMT0409_Main.gDBTableM.Rows.Count
    Private mintMaxPage As Integer
    Private mintPage As Integer
    Private mbln1LinePrint As Boolean
    ''' <summary>
    ''' 0 until the first row has been fetched; afterwards always 1.
    ''' </summary>
    Private mintInitFlag As Integer
    ''' <summary>
    ''' SEQ of the last fetched row. A different SEQ on the next row marks the start of a new slip.
    ''' </summary>
    Private mintSeq As Integer
#End Region

    ''' <summary>
    ''' InitializeReport assigns all seven section fields by name. Detail and GrpFDENP are
    ''' WithEvents, so the Handles clauses on Detail_Format and GrpFDENP_Format attach when those
    ''' fields are assigned; the other WithEvents sections have no handlers in this class.
    ''' </summary>
    Public WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents GrpHTENPO As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents GrpHDENP As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents GrpFDENP As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents GrpFTENPO As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    ''' <summary>
    ''' InitializeReport binds every control field below by its index within a section, so the order
    ''' of these declarations has no effect; only the index used there has to match the layout.
    ''' </summary>
    Private txtSEQ As DataDynamics.ActiveReports.TextBox
    Private txtVer As DataDynamics.ActiveReports.TextBox
    Private txtPGMID As DataDynamics.ActiveReports.TextBox
    Private Label4 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label1 As DataDynamics.ActiveReports.Label
    Private txtHead As DataDynamics.ActiveReports.TextBox
    Private lblDATE As DataDynamics.ActiveReports.Label
    Private txtPage As DataDynamics.ActiveReports.TextBox
    Private txtTotalPage As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private Line1 As DataDynamics.ActiveReports.Line
    Private Label19 As DataDynamics.ActiveReports.Label
    Private lblTENPOCD As DataDynamics.ActiveReports.Label
    Private lblTENPONM As DataDynamics.ActiveReports.Label
    Private lblH1 As DataDynamics.ActiveReports.Label
    Private lblH2 As DataDynamics.ActiveReports.Label
    Private lblH3 As DataDynamics.ActiveReports.Label
    Private lblH4 As DataDynamics.ActiveReports.Label
    Private lblH5 As DataDynamics.ActiveReports.Label
    Private lblH6 As DataDynamics.ActiveReports.Label
    Private lblH7 As DataDynamics.ActiveReports.Label
    Private lblH9 As DataDynamics.ActiveReports.Label
    Private lblH8 As DataDynamics.ActiveReports.Label
    Private lblH10 As DataDynamics.ActiveReports.Label
    Private lblH11 As DataDynamics.ActiveReports.Label
    Private lblH12 As DataDynamics.ActiveReports.Label
    Private lblH13 As DataDynamics.ActiveReports.Label
    Private lblH14 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Sub検索条件設定 fills the name slots lbl1 to lbl10 in POSY order, and sub検索条件設定処理 writes the
    ''' radio-option subtitles into lbl11 to lbl13.
    ''' </summary>
    Private lbl1 As DataDynamics.ActiveReports.Label
    Private lbl2 As DataDynamics.ActiveReports.Label
    Private lbl3 As DataDynamics.ActiveReports.Label
    Private lbl4 As DataDynamics.ActiveReports.Label
    Private lbl5 As DataDynamics.ActiveReports.Label
    Private lbl6 As DataDynamics.ActiveReports.Label
    Private lbl1Kara As DataDynamics.ActiveReports.Label
    Private lbl2Kara As DataDynamics.ActiveReports.Label
    Private lbl4Kara As DataDynamics.ActiveReports.Label
    Private lbl3Kara As DataDynamics.ActiveReports.Label
    Private lbl1From As DataDynamics.ActiveReports.Label
    Private lbl1To As DataDynamics.ActiveReports.Label
    Private lbl2From As DataDynamics.ActiveReports.Label
    Private lbl2To As DataDynamics.ActiveReports.Label
    Private lbl3From As DataDynamics.ActiveReports.Label
    Private lbl4From As DataDynamics.ActiveReports.Label
    Private lbl3To As DataDynamics.ActiveReports.Label
    Private lbl4To As DataDynamics.ActiveReports.Label
    Private lbl5Kara As DataDynamics.ActiveReports.Label
    Private lbl6Kara As DataDynamics.ActiveReports.Label
    Private lbl5From As DataDynamics.ActiveReports.Label
    Private lbl6From As DataDynamics.ActiveReports.Label
    Private lbl5To As DataDynamics.ActiveReports.Label
    Private lbl6To As DataDynamics.ActiveReports.Label
    Private lbl7 As DataDynamics.ActiveReports.Label
    Private lbl8 As DataDynamics.ActiveReports.Label
    Private lbl7Kara As DataDynamics.ActiveReports.Label
    Private lbl8Kara As DataDynamics.ActiveReports.Label
    Private lbl7From As DataDynamics.ActiveReports.Label
    Private lbl8From As DataDynamics.ActiveReports.Label
    Private lbl7To As DataDynamics.ActiveReports.Label
    Private lbl8To As DataDynamics.ActiveReports.Label
    Private lbl9 As DataDynamics.ActiveReports.Label
    Private lbl10 As DataDynamics.ActiveReports.Label
    Private lbl9Kara As DataDynamics.ActiveReports.Label
    Private lbl9From As DataDynamics.ActiveReports.Label
    Private lbl10From As DataDynamics.ActiveReports.Label
    Private lbl9To As DataDynamics.ActiveReports.Label
    Private lbl10To As DataDynamics.ActiveReports.Label
    Private lbl10Kara As DataDynamics.ActiveReports.Label
    Private LineHead As DataDynamics.ActiveReports.Line
    Private lbl11 As DataDynamics.ActiveReports.Label
    Private lbl12 As DataDynamics.ActiveReports.Label
    Private lbl13 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' These are the Detail controls. FetchData switches lblDENP and lblLINE on and off per row,
    ''' DataInitialize moves and resizes lblSYOHNNM for the EOS mode, and DataInitialize hides
    ''' lblDKIN and lblDKEI when 下代 display is off.
    ''' </summary>
    Private lblKOSU As DataDynamics.ActiveReports.Label
    Private lblUKIN As DataDynamics.ActiveReports.Label
    Private lblUKEI As DataDynamics.ActiveReports.Label
    Private lblDKIN As DataDynamics.ActiveReports.Label
    Private lblDKEI As DataDynamics.ActiveReports.Label
    Private lblMT0408_SEQ As DataDynamics.ActiveReports.Label
    Private lblS_DATE As DataDynamics.ActiveReports.Label
    Private lblKUBN As DataDynamics.ActiveReports.Label
    Private lblFRKIND As DataDynamics.ActiveReports.Label
    Private lblDENP As DataDynamics.ActiveReports.Label
    Private lblGYO As DataDynamics.ActiveReports.Label
    Private lblBUMON As DataDynamics.ActiveReports.Label
    Private lblJAN As DataDynamics.ActiveReports.Label
    Private lblSYOHNNM As DataDynamics.ActiveReports.Label
    Private lblLINE As DataDynamics.ActiveReports.Label
    Private lblBUMONNM As DataDynamics.ActiveReports.Label
    Private lblMaker As DataDynamics.ActiveReports.Label
    Private lblSUM_MINUS_KOSU As DataDynamics.ActiveReports.Label
    Private lblSUM_MINUS_UKEI As DataDynamics.ActiveReports.Label
    Private lblSUM_MINUS_DKEI As DataDynamics.ActiveReports.Label
    Private lblSUM_PLUS_KOSU As DataDynamics.ActiveReports.Label
    Private lblSUM_PLUS_UKEI As DataDynamics.ActiveReports.Label
    Private lblSUM_PLUS_DKEI As DataDynamics.ActiveReports.Label
    Private lblTENPO As DataDynamics.ActiveReports.Label
    Private lblEOSCD As DataDynamics.ActiveReports.Label
    Private Label33 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' These two are TextBoxes despite the lbl prefix, which matches their casts in
    ''' InitializeReport. DataInitialize hides lblSUM_DDKEI together with the 下代 columns.
    ''' </summary>
    Private lblSUM_DDKEI As DataDynamics.ActiveReports.TextBox
    Private lblSUM_UUKEI As DataDynamics.ActiveReports.TextBox
    Private Line As DataDynamics.ActiveReports.Line

#Region " ActiveReports Designer で生成されたコード "

    ''' <summary>
    ''' Field initializers, including mintDetailMax, run after MyBase.New and before
    ''' InitializeReport. The row count is therefore read before the layout loads, so gDBTableM must
    ''' already exist and be filled when the report is constructed.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' Every handler below uses the fields assigned here, so the layout must be loaded before
        ' the report runs.
        InitializeReport()

    End Sub
#End Region

    ''' <summary>
    ''' A cast to the wrong control type throws InvalidCastException while the report is being
    ''' constructed. That happens if a layout change swaps a Label for a TextBox or moves a Line
    ''' into another position, and it surfaces here before any data is fetched.
    ''' </summary>
    Public Sub InitializeReport()
        ' Control lookups below go by position in each section of the layout resource, not by
        ' name. Reordering controls in the rpx shifts every index after the moved one. That breaks
        ' a cast or wires a field to the wrong control, as with lblH9 at 11 and lblH8 at 12, which
        ' follow layout order rather than name order.
        Me.LoadLayout(Me.GetType, "MT0409.RptMT0409_Out.rpx")
        ' Sections are looked up by name, so each name here must match its section name in the rpx
        ' exactly.
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.GrpHTENPO = CType(Me.Sections("GrpHTENPO"), DataDynamics.ActiveReports.GroupHeader)
        Me.GrpHDENP = CType(Me.Sections("GrpHDENP"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.GrpFDENP = CType(Me.Sections("GrpFDENP"), DataDynamics.ActiveReports.GroupFooter)
        Me.GrpFTENPO = CType(Me.Sections("GrpFTENPO"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        ' PageHeader uses indices 0 to 11. txtPage, txtTotalPage, Label5 and Label6 are the four
        ' that DataInitialize changes for a one-page run.
        Me.txtSEQ = CType(Me.PageHeader.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtVer = CType(Me.PageHeader.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtPGMID = CType(Me.PageHeader.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.Label4 = CType(Me.PageHeader.Controls(3), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.PageHeader.Controls(4), DataDynamics.ActiveReports.Label)
        Me.Label1 = CType(Me.PageHeader.Controls(5), DataDynamics.ActiveReports.Label)
        Me.txtHead = CType(Me.PageHeader.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.lblDATE = CType(Me.PageHeader.Controls(7), DataDynamics.ActiveReports.Label)
        Me.txtPage = CType(Me.PageHeader.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtTotalPage = CType(Me.PageHeader.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.Label5 = CType(Me.PageHeader.Controls(10), DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(Me.PageHeader.Controls(11), DataDynamics.ActiveReports.Label)
        ' GrpHTENPO uses indices 0 to 61: the caption and store labels first, the fourteen column
        ' headings at 4 to 17, the ten criteria slots at 18 to 57, LineHead at 58 and the three
        ' subtitles at 59 to 61.
        Me.Line1 = CType(Me.GrpHTENPO.Controls(0), DataDynamics.ActiveReports.Line)
        Me.Label19 = CType(Me.GrpHTENPO.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblTENPOCD = CType(Me.GrpHTENPO.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblTENPONM = CType(Me.GrpHTENPO.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblH1 = CType(Me.GrpHTENPO.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblH2 = CType(Me.GrpHTENPO.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblH3 = CType(Me.GrpHTENPO.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblH4 = CType(Me.GrpHTENPO.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lblH5 = CType(Me.GrpHTENPO.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lblH6 = CType(Me.GrpHTENPO.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lblH7 = CType(Me.GrpHTENPO.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lblH9 = CType(Me.GrpHTENPO.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lblH8 = CType(Me.GrpHTENPO.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lblH10 = CType(Me.GrpHTENPO.Controls(13), DataDynamics.ActiveReports.Label)
        Me.lblH11 = CType(Me.GrpHTENPO.Controls(14), DataDynamics.ActiveReports.Label)
        Me.lblH12 = CType(Me.GrpHTENPO.Controls(15), DataDynamics.ActiveReports.Label)
        Me.lblH13 = CType(Me.GrpHTENPO.Controls(16), DataDynamics.ActiveReports.Label)
        Me.lblH14 = CType(Me.GrpHTENPO.Controls(17), DataDynamics.ActiveReports.Label)
        ' The criteria slot controls follow layout order, not slot order: lbl4Kara comes before
        ' lbl3Kara and lbl3From before lbl4From. When the layout changes, each control must be
        ' matched by name and not by an assumed pattern.
        Me.lbl1 = CType(Me.GrpHTENPO.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lbl2 = CType(Me.GrpHTENPO.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lbl3 = CType(Me.GrpHTENPO.Controls(20), DataDynamics.ActiveReports.Label)
        Me.lbl4 = CType(Me.GrpHTENPO.Controls(21), DataDynamics.ActiveReports.Label)
        Me.lbl5 = CType(Me.GrpHTENPO.Controls(22), DataDynamics.ActiveReports.Label)
        Me.lbl6 = CType(Me.GrpHTENPO.Controls(23), DataDynamics.ActiveReports.Label)
        Me.lbl1Kara = CType(Me.GrpHTENPO.Controls(24), DataDynamics.ActiveReports.Label)
        Me.lbl2Kara = CType(Me.GrpHTENPO.Controls(25), DataDynamics.ActiveReports.Label)
        Me.lbl4Kara = CType(Me.GrpHTENPO.Controls(26), DataDynamics.ActiveReports.Label)
        Me.lbl3Kara = CType(Me.GrpHTENPO.Controls(27), DataDynamics.ActiveReports.Label)
        Me.lbl1From = CType(Me.GrpHTENPO.Controls(28), DataDynamics.ActiveReports.Label)
        Me.lbl1To = CType(Me.GrpHTENPO.Controls(29), DataDynamics.ActiveReports.Label)
        Me.lbl2From = CType(Me.GrpHTENPO.Controls(30), DataDynamics.ActiveReports.Label)
        Me.lbl2To = CType(Me.GrpHTENPO.Controls(31), DataDynamics.ActiveReports.Label)
        Me.lbl3From = CType(Me.GrpHTENPO.Controls(32), DataDynamics.ActiveReports.Label)
        Me.lbl4From = CType(Me.GrpHTENPO.Controls(33), DataDynamics.ActiveReports.Label)
        Me.lbl3To = CType(Me.GrpHTENPO.Controls(34), DataDynamics.ActiveReports.Label)
        Me.lbl4To = CType(Me.GrpHTENPO.Controls(35), DataDynamics.ActiveReports.Label)
        Me.lbl5Kara = CType(Me.GrpHTENPO.Controls(36), DataDynamics.ActiveReports.Label)
        Me.lbl6Kara = CType(Me.GrpHTENPO.Controls(37), DataDynamics.ActiveReports.Label)
        Me.lbl5From = CType(Me.GrpHTENPO.Controls(38), DataDynamics.ActiveReports.Label)
        Me.lbl6From = CType(Me.GrpHTENPO.Controls(39), DataDynamics.ActiveReports.Label)
        Me.lbl5To = CType(Me.GrpHTENPO.Controls(40), DataDynamics.ActiveReports.Label)
        Me.lbl6To = CType(Me.GrpHTENPO.Controls(41), DataDynamics.ActiveReports.Label)
        Me.lbl7 = CType(Me.GrpHTENPO.Controls(42), DataDynamics.ActiveReports.Label)
        Me.lbl8 = CType(Me.GrpHTENPO.Controls(43), DataDynamics.ActiveReports.Label)
        Me.lbl7Kara = CType(Me.GrpHTENPO.Controls(44), DataDynamics.ActiveReports.Label)
        Me.lbl8Kara = CType(Me.GrpHTENPO.Controls(45), DataDynamics.ActiveReports.Label)
        Me.lbl7From = CType(Me.GrpHTENPO.Controls(46), DataDynamics.ActiveReports.Label)
        Me.lbl8From = CType(Me.GrpHTENPO.Controls(47), DataDynamics.ActiveReports.Label)
        Me.lbl7To = CType(Me.GrpHTENPO.Controls(48), DataDynamics.ActiveReports.Label)
        Me.lbl8To = CType(Me.GrpHTENPO.Controls(49), DataDynamics.ActiveReports.Label)
        Me.lbl9 = CType(Me.GrpHTENPO.Controls(50), DataDynamics.ActiveReports.Label)
        Me.lbl10 = CType(Me.GrpHTENPO.Controls(51), DataDynamics.ActiveReports.Label)
        Me.lbl9Kara = CType(Me.GrpHTENPO.Controls(52), DataDynamics.ActiveReports.Label)
        Me.lbl9From = CType(Me.GrpHTENPO.Controls(53), DataDynamics.ActiveReports.Label)
        Me.lbl10From = CType(Me.GrpHTENPO.Controls(54), DataDynamics.ActiveReports.Label)
        Me.lbl9To = CType(Me.GrpHTENPO.Controls(55), DataDynamics.ActiveReports.Label)
        Me.lbl10To = CType(Me.GrpHTENPO.Controls(56), DataDynamics.ActiveReports.Label)
        Me.lbl10Kara = CType(Me.GrpHTENPO.Controls(57), DataDynamics.ActiveReports.Label)
        Me.LineHead = CType(Me.GrpHTENPO.Controls(58), DataDynamics.ActiveReports.Line)
        Me.lbl11 = CType(Me.GrpHTENPO.Controls(59), DataDynamics.ActiveReports.Label)
        Me.lbl12 = CType(Me.GrpHTENPO.Controls(60), DataDynamics.ActiveReports.Label)
        Me.lbl13 = CType(Me.GrpHTENPO.Controls(61), DataDynamics.ActiveReports.Label)
        ' Detail uses indices 0 to 24 for every per-row value, including the six SUM_MINUS and
        ' SUM_PLUS labels, with lblEOSCD last.
        Me.lblKOSU = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblUKIN = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblUKEI = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblDKIN = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblDKEI = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblMT0408_SEQ = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblS_DATE = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblKUBN = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lblFRKIND = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lblDENP = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lblGYO = CType(Me.Detail.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lblBUMON = CType(Me.Detail.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lblJAN = CType(Me.Detail.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lblSYOHNNM = CType(Me.Detail.Controls(13), DataDynamics.ActiveReports.Label)
        Me.lblLINE = CType(Me.Detail.Controls(14), DataDynamics.ActiveReports.Label)
        Me.lblBUMONNM = CType(Me.Detail.Controls(15), DataDynamics.ActiveReports.Label)
        Me.lblMaker = CType(Me.Detail.Controls(16), DataDynamics.ActiveReports.Label)
        Me.lblSUM_MINUS_KOSU = CType(Me.Detail.Controls(17), DataDynamics.ActiveReports.Label)
        Me.lblSUM_MINUS_UKEI = CType(Me.Detail.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lblSUM_MINUS_DKEI = CType(Me.Detail.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lblSUM_PLUS_KOSU = CType(Me.Detail.Controls(20), DataDynamics.ActiveReports.Label)
        Me.lblSUM_PLUS_UKEI = CType(Me.Detail.Controls(21), DataDynamics.ActiveReports.Label)
        Me.lblSUM_PLUS_DKEI = CType(Me.Detail.Controls(22), DataDynamics.ActiveReports.Label)
        Me.lblTENPO = CType(Me.Detail.Controls(23), DataDynamics.ActiveReports.Label)
        Me.lblEOSCD = CType(Me.Detail.Controls(24), DataDynamics.ActiveReports.Label)
        ' GrpFDENP uses indices 0 to 3, with the two subtotal TextBoxes at 1 and 2.
        Me.Label33 = CType(Me.GrpFDENP.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblSUM_DDKEI = CType(Me.GrpFDENP.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.lblSUM_UUKEI = CType(Me.GrpFDENP.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.Line = CType(Me.GrpFDENP.Controls(3), DataDynamics.ActiveReports.Line)
    End Sub

    ''' <summary>
    ''' Runs once, before the first FetchData. Besides the layout changes, it must add every Field
    ''' before FetchData writes to any of them, and it fixes the header fields and the progress
    ''' maximum for the whole run.
    ''' </summary>
    Private Sub RptMT0409_Out_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize

    '*** 機能説明 *****************************************************************
    '   １．処理概要：各セクションの初期化処理を行う
    '
    '*** 備考 *********************************************************************
    '   1.特記事項
    '*** 変更履歴 *****************************************************************
    '
    '*** 機能説明終わり ***********************************************************

        'ページ数が1の場合
        If ModMT0409_Main.gintIniTotalPage = 1 Then
            'ページ数
            Label6.Left = 9.66F
            'ページ数設定
            txtTotalPage.SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.All
            '"Page"
            txtPage.Visible = False
            '"/"
            Label5.Visible = False
        End If

        'EOSコード印字
        If gintEOSCD = 1 Then
            '商品名
            lblH7.Left = 4.961
            ' lblEOSCD's visibility is set only here and holds for the whole run; FetchData never
            ' changes it.
            lblEOSCD.Visible = True
            '明細の商品名
            lblSYOHNNM.Left = 4.961
            ' Both modes keep the right edge of the product name at 7.048: 4.961 + 2.087 with EOS
            ' codes and 4.213 + 2.835 without. The EOS column takes the 0.748 that the name gives
            ' up.
            lblSYOHNNM.Width = 2.087
        Else
            '商品名
            lblH7.Left = 4.213
            lblEOSCD.Visible = False
            '明細の商品名
            lblSYOHNNM.Left = 4.213
            ' The width 2.835 is 2.087 plus the 0.748 freed by hiding lblEOSCD.
            lblSYOHNNM.Width = 2.835
        End If


        '検索条件設定処理(プリント範囲Form)
        sub検索条件設定処理()

        '伝票小計
        GrpFDENP.Visible = True
        '店舗小計
        GrpFTENPO.Visible = True

        '下代表示
        If gintIni下代表示 = 0 Then
            '区分
            lblH11.Visible = False
            ' The 区分 headings, the detail amounts and the slip subtotal are hidden together, so
            ' headings, rows and subtotals stay aligned. When gintIni下代表示 is not 0 this block is
            ' skipped and they keep the visibility set in the layout.
            lblH12.Visible = False
            '区分金額の項目名と値
            lblDKIN.Visible = False
            lblDKEI.Visible = False
            '伝票小計の区分金額
            lblSUM_DDKEI.Visible = False
        End If

        ' These names must match the DataField names in the layout and the names FetchData writes
        ' to. Reading Fields("X") for a name not added here fails.
        MyBase.Fields.Add("PGMID")
        MyBase.Fields.Add("VER")
        MyBase.Fields.Add("SEQ")
        MyBase.Fields.Add("DATE")
        MyBase.Fields.Add("TITLE")
        ' MT0408_SEQ carries each row's own SEQ, while SEQ holds the single print sequence number
        ' set below; these are separate fields.
        MyBase.Fields.Add("MT0408_SEQ")
        MyBase.Fields.Add("TENPO")
        ' FetchData fills TENPO and TENPOCD from the same TENPO column with the same format.
        MyBase.Fields.Add("TENPOCD")
        MyBase.Fields.Add("TENPONM")
        MyBase.Fields.Add("S_DATE")
        MyBase.Fields.Add("KUBN")
        MyBase.Fields.Add("FRKIND")
        MyBase.Fields.Add("DENP")
        MyBase.Fields.Add("GYO")
        MyBase.Fields.Add("BUMON")
        MyBase.Fields.Add("JAN")

        MyBase.Fields.Add("BUMONNM")
        MyBase.Fields.Add("SYOHNNM")
        MyBase.Fields.Add("MAKER")
        MyBase.Fields.Add("KOSU")
        MyBase.Fields.Add("UKIN")
        MyBase.Fields.Add("UKEI")
        MyBase.Fields.Add("DKIN")
        MyBase.Fields.Add("DKEI")
        ' These six are the only fields that FetchData resets to Nothing before filling them.
        MyBase.Fields.Add("SUM_MINUS_KOSU")
        MyBase.Fields.Add("SUM_MINUS_UKEI")
        MyBase.Fields.Add("SUM_MINUS_DKEI")
        MyBase.Fields.Add("SUM_PLUS_KOSU")
        MyBase.Fields.Add("SUM_PLUS_UKEI")
        MyBase.Fields.Add("SUM_PLUS_DKEI")
        ' FetchData writes EOSCD only for rows that have a JAN while gintEOSCD is 1, and clears it
        ' for rows whose JAN is 0.
        MyBase.Fields.Add("EOSCD")

        mintPage = 0
        '２００８／７－ＳＴＡＲＴ
        mintGyo = 0
        '２００８／７－ＥＮＤ
        mbln1LinePrint = True

        ' Header values are set once here and are not changed per row.
        Fields("TITLE").Value = gHeaderTitle
        Fields("PGMID").Value = gstrPGMID
        Fields("VER").Value = gstrVER
        ' "#######0" formats with no grouping and at least one digit, so 0 prints as "0" and
        ' 1234567 as "1234567".
        Fields("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")
        ' Taken once at initialization, so every page shows the same print time.
        Fields("DATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")

        ' Progress bar maximum. FetchData raises mcntFPintPbar(1) toward it one row at a time.
        gcntFP.mcntFPintPbar(0) = mintDetailMax
    End Sub

    ''' <summary>
    ''' Called once per record. Each call copies one gDBTableM row into the Fields added in
    ''' DataInitialize and sets EOF to False. The call after the last row sets EOF to True, which
    ''' ends the report.
    ''' </summary>
    Private Sub RptMT0409_Out_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData
        '明細件数の数を越える時
        If mintI > (mintDetailMax - 1) Then
            ' After the last row, mintI equals mintDetailMax, so the next call lands here. With an
            ' empty gDBTableM, mintDetailMax is 0 and the very first call ends the report with no
            ' detail lines.
            eArgs.EOF = True
            Exit Sub
        End If

        '現在行をＯｂｊに落とす
        Dim objDataRow As DataRow = gDBTableM.Rows(mintI)

        '伝票番号が前の行のと違う時　or　一枚目の時
        If mintInitFlag = 0 Then
            ' The first row only records its SEQ and shows the slip labels. mintLineCount keeps
            ' its initial value of 1, so the first line of the first slip is White.
            mintSeq = objDataRow("SEQ")

            ' This flag is set once here and never cleared, so every later call goes to the SEQ
            ' comparison.
            mintInitFlag = 1
            '伝票番号
            Me.lblDENP.Visible = True
            '行
            Me.lblLINE.Visible = True
        Else
            ' Slip number and line number print only on the first row of each SEQ run, so rows
            ' must arrive sorted by SEQ. If two runs of the same SEQ are separated, each run gets
            ' its own heading.
            If mintSeq <> CInt(objDataRow("SEQ")) Then

                ' Example: rows with SEQ 5, 5, 7 show the slip and line labels on the first and
                ' third rows and hide them on the second.
                mintSeq = objDataRow("SEQ")
                '伝票番号
                Me.lblDENP.Visible = True
                '行
                Me.lblLINE.Visible = True
                ' GrpFDENP_Format sets mintLineCount to 1. Whichever of the two assignments runs
                ' last before the next Detail_Format decides the first line's colour: 0 gives
                ' WhiteSmoke, 1 gives White.
                mintLineCount = 0
            Else
                '伝票番号
                Me.lblDENP.Visible = False
                '行
                Me.lblLINE.Visible = False
            End If
        End If

        ' The raw SEQ value is stored without formatting, unlike the numeric fields below.
        Fields("MT0408_SEQ").Value = objDataRow("SEQ")
        '店舗
        Me.Fields("TENPO").Value = Format(objDataRow("TENPO"), "####0")
        ' "####0" prints store 12 as "12" and 0 as "0", and TENPO and TENPOCD get identical text.
        Me.Fields("TENPOCD").Value = Format(objDataRow("TENPO"), "####0")
        ' The store name is looked up for every row, even when consecutive rows share the same
        ' store.
        Me.Fields("TENPONM").Value = FncTenpo_Nm_Get(CInt(objDataRow("TENPO")))
        '訂正実施日付
        Me.Fields("S_DATE").Value = Format(objDataRow("S_DATE"), "0000/00/00")
        'KUBN
        Me.Fields("KUBN").Value = Format(objDataRow("KUBN"), "#0")

        '移動元　/　移動先
        If CInt(objDataRow("GYO")) = 1 Then
            ' FncSNAME_Get receives KUBN minus 2, so KUBN 11 passes 9 and KUBN 12 passes 10,
            ' together with the row's FRKUBN as a Long. Only rows with GYO 1 call it.
            Me.Fields("FRKIND").Value = FncSNAME_Get(CInt(objDataRow("KUBN")) - 2, CLng(objDataRow("FRKUBN")))
        Else
            ' For a KUBN other than 11 or 12, FRKIND is not assigned here and keeps the value from
            ' the previous row.
            Select Case CInt(objDataRow("KUBN"))
                ' Lines after the first show arrows instead of the name: down arrows for KUBN 11
                ' and up arrows for KUBN 12.
                Case 11
                    Me.Fields("FRKIND").Value = "↓↓↓↓"
                Case 12
                    Me.Fields("FRKIND").Value = "↑↑↑↑"
            End Select
        End If

        ' DENP and GYO print without grouping, and the trailing 0 in the format makes a zero value
        ' print "0" rather than nothing.
        Me.Fields("DENP").Value = Format(objDataRow("DENP"), "#######0")
        Me.Fields("GYO").Value = Format(objDataRow("GYO"), "##0")
        ' Up to 13 digits, with no grouping commas.
        Me.Fields("JAN").Value = Format(objDataRow("JAN"), "############0")
        '商品名
        If CLng(objDataRow("JAN")) = 0 Then
            ' A JAN of 0 takes its name from fncBUMON_Nm_Get using the row's BUMON, with no
            ' product lookup, and blanks EOSCD.
            Me.Fields("EOSCD").Value = ""
            Me.Fields("SYOHNNM").Value = fncBUMON_Nm_Get(CInt(objDataRow("BUMON")))
        Else
            ' When gintEOSCD is not 1, EOSCD is not assigned here, but lblEOSCD is hidden in that
            ' mode anyway.
            If (gintEOSCD = 1) Then
                ' The "#" format prints nothing for a zero code, so a missing EOS code leaves the
                ' column blank rather than showing 0.
                Me.Fields("EOSCD").Value = Format(FncEOSCD_Get(CInt(objDataRow("TENPO")), CLng(objDataRow("JAN"))), "#")
            End If
            '商品名取得処理
            Dim blnRtn As Boolean

            ' gobjSyohn is shared, so its one-element array is rebuilt before every lookup.
            ' Company, store and code must all be set before fnc商品_get runs.
            ReDim gobjSyohn.mudtSYOHN(0)
            ' Inside this With block a leading dot refers to gobjSyohn; inside the nested With
            ' below it refers to gobjCommDB instead.
            With gobjSyohn
                .mudtSYOHN(0).mintKAISYA = gintIni会社
                .mudtSYOHN(0).mintTENPO = CInt(objDataRow("TENPO"))
                .mudtSYOHN(0).mlngCD = CLng(objDataRow("JAN"))
                ' fnc商品_get reads the company, store and code from element 0. When it returns
                ' True, the name is read back from mstrNM of that same element.
                blnRtn = gobjSyohn.fnc商品_get()
                If blnRtn = True Then
                    Me.Fields("SYOHNNM").Value = .mudtSYOHN(0).mstrNM
                Else
                    With gobjCommDB
                        ' When the product lookup fails, the name column shows the first text of
                        ' message 87 from FncGET_MSG. If that call also returns False, SYOHNNM is
                        ' not written and keeps the previous row's value.
                        If .FncGET_MSG(87, 87) = True Then
                            Me.Fields("SYOHNNM").Value = .mstrMsg_1
                        End If
                    End With
                End If
            End With
        End If

        ' BUMON and MAKER use the ungrouped formats "###0" and "#####0", so department 12 prints
        ' as "12".
        Me.Fields("BUMON").Value = Format(objDataRow("BUMON"), "###0")

        Me.Fields("MAKER").Value = Format(objDataRow("MAKER"), "#####0")
        ' "###,##0" gives 1234567 as "1,234,567" and 0 as "0". Negative amounts keep their minus
        ' sign.
        Me.Fields("KOSU").Value = Format(objDataRow("KOSU"), "###,##0")

        ' DKIN and DKEI are formatted even when 下代 display is off; DataInitialize only hides their
        ' labels.
        Me.Fields("DKIN").Value = Format(objDataRow("DKIN"), "###,##0")
        Me.Fields("DKEI").Value = Format(objDataRow("DKEI"), "###,##0")
        ' Example: UKIN 1500 prints as "1,500" and UKEI -25000 as "-25,000".
        Me.Fields("UKIN").Value = Format(objDataRow("UKIN"), "###,##0")
        Me.Fields("UKEI").Value = Format(objDataRow("UKEI"), "###,##0")

        ' Both sides are cleared on every row, so only the side matching this row's KUBN carries a
        ' value. 11 goes to the MINUS fields and 12 to the PLUS fields. Any other KUBN leaves both
        ' empty, which keeps that row out of both totals.
        Me.Fields("SUM_MINUS_KOSU").Value = Nothing
        Me.Fields("SUM_MINUS_UKEI").Value = Nothing
        Me.Fields("SUM_MINUS_DKEI").Value = Nothing

        Me.Fields("SUM_PLUS_KOSU").Value = Nothing
        Me.Fields("SUM_PLUS_UKEI").Value = Nothing
        Me.Fields("SUM_PLUS_DKEI").Value = Nothing

        ' KUBN 11 is counted on the MINUS side.
        If CInt(objDataRow("KUBN")) = 11 Then
            ' Example: a KUBN 11 row with KOSU 3, DKEI 1200 and UKEI 1800 sets the MINUS fields to
            ' "3", "1,200" and "1,800" and leaves the PLUS fields as Nothing.
            Me.Fields("SUM_MINUS_KOSU").Value = Format(objDataRow("KOSU"), "###,##0")
            Me.Fields("SUM_MINUS_DKEI").Value = Format(objDataRow("DKEI"), "###,##0")
            Me.Fields("SUM_MINUS_UKEI").Value = Format(objDataRow("UKEI"), "###,##0")

        ElseIf CInt(objDataRow("KUBN")) = 12 Then
            ' KUBN 12 fills the PLUS side from the same three columns with the same formats.
            Me.Fields("SUM_PLUS_KOSU").Value = Format(objDataRow("KOSU"), "###,##0")
            Me.Fields("SUM_PLUS_DKEI").Value = Format(objDataRow("DKEI"), "###,##0")
            Me.Fields("SUM_PLUS_UKEI").Value = Format(objDataRow("UKEI"), "###,##0")
        End If

        ' Advance only after all Fields are set, so the progress bar counts rows already handed to
        ' the report.
        mintI = mintI + 1
        ' mcntFPintPbar(1) climbs from 1 up to mintDetailMax, the maximum set in DataInitialize,
        ' so the bar is full on the last row.
        gcntFP.mcntFPintPbar(1) = mintI
        ' The display refresh runs once per fetched row, mintDetailMax times in all.
        gcntFP.cntsubFP_Disp(6)

        ' EOF must be set to False explicitly for this row to be printed.
        eArgs.EOF = False
    End Sub

    '伝票ごとに行の色を交互に変える（奇数行：白、偶数行：WhiteSmoke）
    Private Sub Detail_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail.Format
        'ブックマーク追加
        Detail.AddBookmark("(店舗：" & lblTENPO.Text & ")" & lblTENPONM.Text & "\(振替日：" & lblS_DATE.Text & ")\(区分：" & lblKUBN.Text & ")\(伝票番号：" & lblDENP.Text & ")")
        ' Within a slip the lines alternate, starting from the value of mintLineCount. Starting at
        ' 1 gives White, WhiteSmoke, White, and so on.
        If mintLineCount Mod 2 = 0 Then
            ' BackColor is set on the Detail section itself, so the whole line band takes the
            ' colour, not individual controls.
            Detail.BackColor = Color.WhiteSmoke
        Else
            Detail.BackColor = Color.White
        End If
        ' The counter rises after the colour is chosen, so the next line takes the other colour; a
        ' three-line slip ends with the counter at 4.
        mintLineCount = mintLineCount + 1
    End Sub

    ''' <summary>
    ''' Runs at the end of each slip. It restores the slip and line labels that FetchData hid for
    ''' follow-on rows, and restarts the colour sequence at White for the next slip.
    ''' </summary>
    Private Sub GrpFDENP_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpFDENP.Format
        ' FetchData hides these two labels on rows that repeat the SEQ. Without this reset, that
        ' hidden state would carry into the first line of the next slip.
        Me.lblDENP.Visible = True
        Me.lblLINE.Visible = True
        ' The counter goes back to 1 so the next slip starts on White, whatever count the previous
        ' slip reached.
        Me.mintLineCount = 1
    End Sub

#Region "Privateサブ"

    ''' <summary>
    ''' Builds the print-range block of the group header. Each chosen criterion becomes one row, the
    ''' rows are ordered by their POSY position, the first ten are shown in slots lbl1 to lbl10, and
    ''' the radio-option subtitles and column headings are filled in.
    ''' </summary>
    Private Sub sub検索条件設定処理()

        Dim dtbTitle As DataTable = New DataTable 'Titleテーブル
        Dim intTmp As Integer
        ' The sort is ascending by POSY. Rows with equal POSY, such as a range row and its 自由選択
        ' row, are given no order relative to each other by this sort.
        Dim strSort As String = " POSY "
        Dim i As Integer

        ' The columns must exist before Sub検索条件格納 adds rows, because each row is built with
        ' dtbTitle.NewRow.
        subdtbTitle_New_Set(dtbTitle)

        ' Starts at -1 and rises by one per row added, so afterward it holds the last row index.
        ' With no criteria it stays -1 and no slot is filled.
        intTmp = -1
        ' intJ is passed ByRef, so intTmp ends as the row count minus 1; three criteria leave it
        ' at 2.
        Sub検索条件格納(dtbTitle, intTmp)


        '--------------------------------------'
        Dim dvSort As DataView = dtbTitle.DefaultView
        ' Clone copies only the columns. ImportRow then copies the rows in POSY order, so Rows(0)
        ' is always the criterion with the smallest POSY.
        Dim dtbTitleSort As DataTable = dtbTitle.Clone
        ' Sorting the DefaultView does not reorder dtbTitle.Rows; only enumerating the view gives
        ' POSY order, which is why the rows are copied out.
        dvSort.Sort = strSort
        Dim dvrow As DataRowView

        For Each dvrow In dvSort
            dtbTitleSort.ImportRow(dvrow.Row)
        Next

        ' The sorted copy replaces the original table.
        dtbTitle.Clear()

        ' dtbTitle now refers to the sorted copy. intTmp still equals its row count minus 1
        ' because every row was imported.
        dtbTitle = dtbTitleSort

        'Sort後の項目を表示
        Sub検索条件設定(dtbTitle, intTmp)
        dtbTitle = Nothing

        'ラジオボックスのサブタイトル　店舗　配列メンバー２
        For i = 2 To 2
            ' The loop runs once with i fixed at 2, and element 2's subtitle goes to lbl11.
            If gudtラジオボックス項目Data(i).mintFlag = 1 Then

                ' lbl11 is shown before the type is checked, so a gintRbn2_Type outside 1 to 8
                ' leaves it visible with the text from the layout.
                lbl11.Visible = True


                ' Example: type 3 prints mstrGbxNm, then two spaces, then mstrchkNm3.
                Select Case gintRbn2_Type
                    Case 1 '当日
                        lbl11.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm1
                    Case 2 '指定日
                        lbl11.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm2
                    Case 3
                        lbl11.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm3
                    Case 4 '年月
                        lbl11.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm4
                    Case 5 '自由選択付
                        lbl11.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm5
                    Case 6
                        lbl11.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm6
                    Case 7
                        lbl11.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm7
                    Case 8
                        lbl11.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm8

                End Select


            End If
        Next

        'ラジオボックスのサブタイトル　日付　配列メンバー１
        For i = 1 To 1
            ' Element 1 feeds lbl12, with gintRbn1_Type choosing the option name in the same way
            ' as for lbl11.
            If gudtラジオボックス項目Data(i).mintFlag = 1 Then
                lbl12.Visible = True
                Select Case gintRbn1_Type
                    Case 1 '当日
                        lbl12.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm1
                    Case 2 '指定日
                        lbl12.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm2
                    Case 3
                        lbl12.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm3
                    Case 4 '年月
                        lbl12.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm4
                    Case 5 '自由選択付
                        lbl12.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm5
                    Case 6
                        lbl12.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm6
                    Case 7
                        lbl12.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm7
                    Case 8
                        lbl12.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm8

                End Select


            End If
        Next


        'ラジオボックスのサブタイトル　日付　配列メンバー３
        For i = 3 To 3
            ' Element 3 feeds lbl13, with gintRbn3_Type choosing the option name.
            If gudtラジオボックス項目Data(i).mintFlag = 1 Then
                lbl13.Visible = True
                Select Case gintRbn3_Type
                    Case 1 '当日
                        lbl13.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm1
                    Case 2 '指定日
                        lbl13.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm2
                    Case 3
                        lbl13.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm3
                    Case 4 '年月
                        lbl13.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm4
                    Case 5 '自由選択付
                        lbl13.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm5
                    Case 6
                        lbl13.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm6
                    Case 7
                        lbl13.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm7
                    Case 8
                        lbl13.Text = gudtラジオボックス項目Data(i).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(i).mstrchkNm8

                End Select


            End If
        Next


        ' Column headings always come from element 1 of gudt帳票ヘッダー項目Data.
        For i = 1 To 1
            ' Headings are assigned by name, so lblH8 and lblH9 get header names 8 and 9 even
            ' though their layout indices are in the other order.
            lblH1.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm1
            lblH2.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm2
            lblH3.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm3
            lblH4.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm4
            lblH5.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm5
            lblH6.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm6
            ' Only lblH7's text is set here. Its position comes from the EOS branch of
            ' DataInitialize, which runs before this method.
            lblH7.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm7
            lblH8.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm8
            lblH9.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm9
            lblH10.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm10
            ' lblH11 and lblH12 get their text here even though DataInitialize may hide them after
            ' this method returns.
            lblH11.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm11
            lblH12.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm12
            lblH13.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm13
            lblH14.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm14

        Next

    End Sub


    ''' <summary>
    ''' Defines the criteria table. The defaults mean a row given no To keeps To as "" and TOFLAG as
    ''' 0, so only its From value prints. Callers look this column up as "TO"; DataColumnCollection
    ''' lookup by name is case-insensitive, so that finds "To".
    ''' </summary>
    Private Sub subdtbTitle_New_Set(ByRef dtbtitle As DataTable)

        ' The table must have no columns yet: Clear empties only the rows, and adding a column
        ' name that already exists throws DuplicateNameException.
        dtbtitle.Clear()
        dtbtitle.Columns.Add("NAME", GetType(System.String)) '名称 
        ' POSY is an Integer, so the later sort is numeric and 9 comes before 10, whereas a string
        ' sort would put "10" first.
        dtbtitle.Columns.Add("POSY", GetType(Integer)) 'Ｙ座標
        dtbtitle.Columns.Add("FROM", GetType(System.String)) 'From
        dtbtitle.Columns.Add("To", GetType(System.String)) 'To
        dtbtitle.Columns.Add("TOFLAG", GetType(Integer)) 'Toフラグ

        ' These defaults fill any column that a case leaves unset after NewRow creates the row.
        dtbtitle.Columns("NAME").DefaultValue = ""
        dtbtitle.Columns("POSY").DefaultValue = 0
        dtbtitle.Columns("FROM").DefaultValue = ""
        dtbtitle.Columns("To").DefaultValue = ""
        dtbtitle.Columns("TOFLAG").DefaultValue = 0

    End Sub

    ''' <summary>
    ''' Walks the print-range form's items 1 to 28 and adds a row for each one in use. Only items 1
    ''' to 23 and 27 are handled. Every added row must also raise intJ by one, or Sub検索条件設定 will
    ''' read the wrong number of rows.
    ''' </summary>
    Private Sub Sub検索条件格納(ByRef dtbTitle As DataTable, ByRef intJ As Integer)

        Dim dtbNewRow As DataRow

        ' The With block lets the cases write .gudt項目Data and, for items 9 and 10, .txt商品From and
        ' .txt得意先From. The other cases spell out gFrmプリント範囲 in full, which is the same form.
        With gFrmプリント範囲
            ' Items are indexed 1 to 28, so .gudt項目Data must reach at least index 28.
            For ii = 1 To 28
                Select Case ii
                    Case 1 '店舗
                        ' The store row is added when the item is flagged or when a single store
                        ' is fixed, that is when gintIni処理店舗 is not 99999.
                        If .gudt項目Data(ii).mintFlag = 1 Or (gintIni処理店舗 <> 99999) Then
                            ' intJ rises before each Add, so after any Add it equals Rows.Count -
                            ' 1.
                            intJ = intJ + 1
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            ' Asterisks in the item name are removed before printing.
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")

                            '2008/04/01
                            dtbNewRow("FROM") = gFrmプリント範囲.txt店舗From.Text
                            ' A To value and flag are stored only when all stores are allowed. A
                            ' fixed store prints From alone.
                            If gintIni処理店舗 = 99999 Then
                                dtbNewRow("TO") = gFrmプリント範囲.txt店舗To.Text
                                dtbNewRow("TOFLAG") = .gudt項目Data(ii).mintToTxtFlag
                            End If
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If

                        ' Flag 10 or 11 adds a separate 自由選択 row. With a fixed store (gintIni処理店舗
                        ' not 99999), a store flagged 10 or 11 gets both rows, because the first
                        ' test also passes.
                        If .gudt項目Data(ii).mintFlag = 10 Or .gudt項目Data(ii).mintFlag = 11 Then
                            intJ = intJ + 1
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")

                            ' 自由選択 goes into FROM with TOFLAG 0, so the slot shows only the item
                            ' name and that word.
                            dtbNewRow("FROM") = "自由選択"
                            dtbNewRow("TO") = ""
                            dtbNewRow("TOFLAG") = 0

                            dtbTitle.Rows.Add(dtbNewRow)
                        End If


                    Case 2 '年月
                        ' Year-month is chosen by whether its form label is visible, not by the
                        ' item flag.
                        If gFrmプリント範囲.lbl年月.Visible = True Then
                            ' For year-month, To and TOFLAG are always copied from the form, and
                            ' TOFLAG alone decides whether To prints.
                            intJ = intJ + 1
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")

                            dtbNewRow("FROM") = gFrmプリント範囲.txt年月From.Text
                            dtbNewRow("TO") = gFrmプリント範囲.txt年月To.Text
                            dtbNewRow("TOFLAG") = .gudt項目Data(ii).mintToTxtFlag
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If

                    Case 3 '日付
                        If .gudt項目Data(ii).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")
                            dtbNewRow("FROM") = gFrmプリント範囲.txt日付From.Text
                            ' A date range prints its To value only when the form shows a To box.
                            ' Otherwise only the single date is printed.
                            If gFrmプリント範囲.txt日付To.Visible = True Then
                                ' Without a visible To box, TOFLAG keeps its default of 0, so the
                                ' To side stays hidden even when the item's mintToTxtFlag is 1.
                                dtbNewRow("TO") = gFrmプリント範囲.txt日付To.Text
                                dtbNewRow("TOFLAG") = .gudt項目Data(ii).mintToTxtFlag
                            End If
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If

                    Case 4 '大分類
                        ' Items 4 and later share one pattern: flag 1 adds a row with the form's
                        ' From and To text and the item's own mintToTxtFlag.
                        If .gudt項目Data(ii).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")

                            dtbNewRow("FROM") = gFrmプリント範囲.txt大分類From.Text
                            dtbNewRow("TO") = gFrmプリント範囲.txt大分類To.Text
                            dtbNewRow("TOFLAG") = .gudt項目Data(ii).mintToTxtFlag
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If

                    Case 5 '分類
                        If .gudt項目Data(ii).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")

                            dtbNewRow("FROM") = gFrmプリント範囲.txt分類From.Text
                            dtbNewRow("TO") = gFrmプリント範囲.txt分類To.Text
                            dtbNewRow("TOFLAG") = .gudt項目Data(ii).mintToTxtFlag
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If

                    Case 6 '部門
                        If .gudt項目Data(ii).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")

                            dtbNewRow("FROM") = gFrmプリント範囲.txt部門From.Text
                            dtbNewRow("TO") = gFrmプリント範囲.txt部門To.Text
                            dtbNewRow("TOFLAG") = .gudt項目Data(ii).mintToTxtFlag
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If

                        ' Flags 10 and 11 add a separate row that reads 自由選択 with no To part,
                        ' placed at the same POSY as the range row.
                        If .gudt項目Data(ii).mintFlag = 10 Or .gudt項目Data(ii).mintFlag = 11 Then
                            intJ = intJ + 1
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")

                            dtbNewRow("FROM") = "自由選択"
                            dtbNewRow("TO") = ""
                            dtbNewRow("TOFLAG") = 0
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If


                    Case 7 '仕入先
                        If .gudt項目Data(ii).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")

                            dtbNewRow("FROM") = gFrmプリント範囲.txt仕入先From.Text
                            dtbNewRow("TO") = gFrmプリント範囲.txt仕入先To.Text
                            dtbNewRow("TOFLAG") = .gudt項目Data(ii).mintToTxtFlag
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If

                        ' Items 1, 6, 7, 8 and 19 are the ones that add an extra 自由選択 row for
                        ' flags 10 and 11.
                        If .gudt項目Data(ii).mintFlag = 10 Or .gudt項目Data(ii).mintFlag = 11 Then
                            intJ = intJ + 1
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")

                            dtbNewRow("FROM") = "自由選択"
                            dtbNewRow("TO") = ""
                            dtbNewRow("TOFLAG") = 0
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If

                    Case 8 'メーカー
                        If .gudt項目Data(ii).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")

                            dtbNewRow("FROM") = gFrmプリント範囲.txtメーカーFrom.Text
                            dtbNewRow("TO") = gFrmプリント範囲.txtメーカーTo.Text
                            dtbNewRow("TOFLAG") = .gudt項目Data(ii).mintToTxtFlag
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If

                        If .gudt項目Data(ii).mintFlag = 10 Or .gudt項目Data(ii).mintFlag = 11 Then
                            intJ = intJ + 1
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")

                            dtbNewRow("FROM") = "自由選択"
                            dtbNewRow("TO") = ""
                            dtbNewRow("TOFLAG") = 0
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If


                    Case 9 '商品
                        If .gudt項目Data(ii).mintFlag = 1 Then
                            intJ = intJ + 1  '商品
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")

                            dtbNewRow("FROM") = .txt商品From.Text
                            dtbNewRow("TO") = .txt商品To.Text
                            dtbNewRow("TOFLAG") = .gudt項目Data(ii).mintToTxtFlag
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If

                    Case 10 '得意先
                        If .gudt項目Data(ii).mintFlag = 1 Then
                            intJ = intJ + 1  '得意先
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")
                            dtbNewRow("FROM") = .txt得意先From.Text
                            dtbNewRow("TO") = .txt得意先To.Text
                            dtbNewRow("TOFLAG") = .gudt項目Data(ii).mintToTxtFlag
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If

                    Case 11 '担当者
                        If .gudt項目Data(ii).mintFlag = 1 Then
                            intJ = intJ + 1  '担当者
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")

                            dtbNewRow("FROM") = gFrmプリント範囲.txt担当者From.Text
                            dtbNewRow("TO") = gFrmプリント範囲.txt担当者To.Text
                            dtbNewRow("TOFLAG") = .gudt項目Data(ii).mintToTxtFlag
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If

                    Case 12 'クラス
                        If .gudt項目Data(ii).mintFlag = 1 Then
                            intJ = intJ + 1  'クラス
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")
                            dtbNewRow("FROM") = gFrmプリント範囲.txtクラスFrom.Text
                            dtbNewRow("TO") = gFrmプリント範囲.txtクラスTo.Text
                            dtbNewRow("TOFLAG") = .gudt項目Data(ii).mintToTxtFlag
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If

                    Case 13 '委託
                        If .gudt項目Data(ii).mintFlag = 1 Then
                            intJ = intJ + 1  '委託
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")

                            dtbNewRow("FROM") = gFrmプリント範囲.txt委託From.Text
                            dtbNewRow("TO") = gFrmプリント範囲.txt委託To.Text
                            dtbNewRow("TOFLAG") = .gudt項目Data(ii).mintToTxtFlag
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If

                    Case 14 'レポート
                        If .gudt項目Data(ii).mintFlag = 1 Then
                            intJ = intJ + 1  'レポート
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")
                            dtbNewRow("FROM") = gFrmプリント範囲.txtレポートFrom.Text
                            dtbNewRow("TO") = gFrmプリント範囲.txtレポートTo.Text
                            dtbNewRow("TOFLAG") = .gudt項目Data(ii).mintToTxtFlag
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If

                    Case 15 'レジ
                        If .gudt項目Data(ii).mintFlag = 1 Then
                            intJ = intJ + 1  'レジ
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")
                            dtbNewRow("FROM") = gFrmプリント範囲.txtレジFrom.Text
                            dtbNewRow("TO") = gFrmプリント範囲.txtレジTo.Text
                            dtbNewRow("TOFLAG") = .gudt項目Data(ii).mintToTxtFlag
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If

                    Case 16 '品番
                        If .gudt項目Data(ii).mintFlag = 1 Then
                            intJ = intJ + 1 '品番
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")
                            dtbNewRow("FROM") = gFrmプリント範囲.txt品番From.Text
                            dtbNewRow("TO") = gFrmプリント範囲.txt品番to.Text
                            dtbNewRow("TOFLAG") = .gudt項目Data(ii).mintToTxtFlag
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If

                    Case 17 'カラー
                        If .gudt項目Data(ii).mintFlag = 1 Then
                            intJ = intJ + 1 'カラー
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")
                            dtbNewRow("FROM") = gFrmプリント範囲.txtカラーFrom.Text
                            dtbNewRow("TO") = gFrmプリント範囲.txtカラーTo.Text
                            dtbNewRow("TOFLAG") = .gudt項目Data(ii).mintToTxtFlag
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If

                    Case 18 'サイズ
                        If .gudt項目Data(ii).mintFlag = 1 Then
                            intJ = intJ + 1 'サイズ
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")
                            dtbNewRow("FROM") = gFrmプリント範囲.txtサイズFrom.Text
                            dtbNewRow("TO") = gFrmプリント範囲.txtサイズTo.Text
                            dtbNewRow("TOFLAG") = .gudt項目Data(ii).mintToTxtFlag
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If

                    Case 19 '季節
                        If .gudt項目Data(ii).mintFlag = 1 Then
                            intJ = intJ + 1 '季節
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")
                            dtbNewRow("FROM") = gFrmプリント範囲.txt季節From.Text
                            dtbNewRow("TO") = gFrmプリント範囲.txt季節To.Text
                            dtbNewRow("TOFLAG") = .gudt項目Data(ii).mintToTxtFlag
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If
                        If .gudt項目Data(ii).mintFlag = 10 Or .gudt項目Data(ii).mintFlag = 11 Then
                            intJ = intJ + 1
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")

                            dtbNewRow("FROM") = "自由選択"
                            dtbNewRow("TO") = ""
                            dtbNewRow("TOFLAG") = 0
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If

                    Case 20 '年月日
                        If .gudt項目Data(ii).mintFlag = 1 Then
                            intJ = intJ + 1 '年月日
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")
                            dtbNewRow("FROM") = gFrmプリント範囲.txt年月日From.Text
                            dtbNewRow("TO") = gFrmプリント範囲.txt年月日To.Text
                            dtbNewRow("TOFLAG") = .gudt項目Data(ii).mintToTxtFlag
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If

                    Case 21 '年月日２
                        If .gudt項目Data(ii).mintFlag = 1 Then
                            intJ = intJ + 1 '年月日２
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")
                            dtbNewRow("FROM") = gFrmプリント範囲.txt年月日２From.Text
                            dtbNewRow("TO") = gFrmプリント範囲.txt年月日２To.Text
                            dtbNewRow("TOFLAG") = .gudt項目Data(ii).mintToTxtFlag
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If

                    Case 22 '年月日３
                        If .gudt項目Data(ii).mintFlag = 1 Then
                            intJ = intJ + 1 '年月日３
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")
                            dtbNewRow("FROM") = gFrmプリント範囲.txt年月日３From.Text
                            dtbNewRow("TO") = gFrmプリント範囲.txt年月日３To.Text
                            dtbNewRow("TOFLAG") = .gudt項目Data(ii).mintToTxtFlag
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If
                    Case 23 '年月日４
                        If .gudt項目Data(ii).mintFlag = 1 Then
                            intJ = intJ + 1 '年月日４
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")
                            dtbNewRow("FROM") = gFrmプリント範囲.txt年月日４From.Text
                            dtbNewRow("TO") = gFrmプリント範囲.txt年月日４To.Text
                            dtbNewRow("TOFLAG") = .gudt項目Data(ii).mintToTxtFlag
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If

                    Case 27 '店舗１
                        If .gudt項目Data(ii).mintFlag = 1 Then
                            ' Item 27 reads the txt店舗１ boxes and, unlike item 1, always stores To
                            ' and TOFLAG.
                            intJ = intJ + 1
                            dtbNewRow = dtbTitle.NewRow()
                            dtbNewRow("POSY") = .gudt項目Data(ii).mintPosY
                            dtbNewRow("NAME") = Replace(.gudt項目Data(ii).mstrName, "*", "")

                            '2008/10/18
                            dtbNewRow("FROM") = gFrmプリント範囲.txt店舗１From.Text
                            dtbNewRow("TO") = gFrmプリント範囲.txt店舗１To.Text
                            dtbNewRow("TOFLAG") = .gudt項目Data(ii).mintToTxtFlag
                            dtbTitle.Rows.Add(dtbNewRow)
                        End If

                End Select
            Next
        End With
    End Sub

    ''' <summary>
    ''' Fills slots lbl1 to lbl10 from rows 0 to intmax in POSY order. intmax must not exceed
    ''' Rows.Count - 1. Rows after the tenth have no slot and are not printed.
    ''' </summary>
    Private Sub Sub検索条件設定(ByVal dtbTitle As DataTable, ByVal intmax As Integer)
        Dim dtbNewRow As DataRow
        ' With intmax at -1 the loop does not run. Rows after index 9 match no Case: with 12
        ' criteria, rows 10 and 11 are read but not shown.
        For i As Integer = 0 To intmax
            ' CInt on TOFLAG relies on the column default of 0; a DBNull value would fail to
            ' convert.
            dtbNewRow = dtbTitle.Rows(i)
            ' Row i goes to slot i + 1, so row 0 fills lbl1 and row 9 fills lbl10.
            Select Case i
                Case 0
                    ' TOFLAG 1 also shows the "から" label and the To value. For TOFLAG 0 both stay
                    ' as the layout left them.
                    If CInt(dtbNewRow("TOFLAG")) = 1 Then
                        lbl1Kara.Visible = True
                        lbl1To.Visible = True
                        ' The To text is copied only when TOFLAG is 1, so a To value stored with
                        ' TOFLAG 0 never reaches the label.
                        lbl1To.Text = dtbNewRow("TO")
                    End If
                    ' Name and From are shown for every filled slot; only the To side depends on
                    ' TOFLAG.
                    lbl1.Visible = True
                    lbl1From.Visible = True
                    ' NAME arrives with its asterisks already removed by Sub検索条件格納.
                    lbl1.Text = dtbNewRow("NAME")
                    lbl1From.Text = dtbNewRow("FROM")
                Case 1
                    If CInt(dtbNewRow("TOFLAG")) = 1 Then
                        lbl2Kara.Visible = True
                        lbl2To.Visible = True
                        lbl2To.Text = dtbNewRow("TO")
                    End If
                    lbl2.Visible = True
                    lbl2From.Visible = True
                    lbl2.Text = dtbNewRow("NAME")
                    lbl2From.Text = dtbNewRow("FROM")
                Case 2
                    If CInt(dtbNewRow("TOFLAG")) = 1 Then
                        lbl3Kara.Visible = True
                        lbl3To.Visible = True
                        lbl3To.Text = dtbNewRow("TO")
                    End If
                    lbl3.Visible = True
                    lbl3From.Visible = True
                    lbl3.Text = dtbNewRow("NAME")
                    lbl3From.Text = dtbNewRow("FROM")
                Case 3
                    If CInt(dtbNewRow("TOFLAG")) = 1 Then
                        lbl4Kara.Visible = True
                        lbl4To.Visible = True
                        lbl4To.Text = dtbNewRow("TO")
                    End If
                    lbl4.Visible = True
                    lbl4From.Visible = True
                    lbl4.Text = dtbNewRow("NAME")
                    lbl4From.Text = dtbNewRow("FROM")
                Case 4
                    If CInt(dtbNewRow("TOFLAG")) = 1 Then
                        lbl5Kara.Visible = True
                        lbl5To.Visible = True
                        lbl5To.Text = dtbNewRow("TO")
                    End If
                    lbl5.Visible = True
                    lbl5From.Visible = True
                    lbl5.Text = dtbNewRow("NAME")
                    lbl5From.Text = dtbNewRow("FROM")
                Case 5
                    If CInt(dtbNewRow("TOFLAG")) = 1 Then
                        lbl6Kara.Visible = True
                        lbl6To.Visible = True
                        lbl6To.Text = dtbNewRow("TO")
                    End If
                    lbl6.Visible = True
                    lbl6From.Visible = True
                    lbl6.Text = dtbNewRow("NAME")
                    lbl6From.Text = dtbNewRow("FROM")

                Case 6
                    If CInt(dtbNewRow("TOFLAG")) = 1 Then
                        lbl7Kara.Visible = True
                        lbl7To.Visible = True
                        lbl7To.Text = dtbNewRow("TO")
                    End If
                    lbl7.Visible = True
                    lbl7From.Visible = True
                    lbl7.Text = dtbNewRow("NAME")
                    lbl7From.Text = dtbNewRow("FROM")

                Case 7
                    If CInt(dtbNewRow("TOFLAG")) = 1 Then
                        lbl8Kara.Visible = True
                        lbl8To.Visible = True
                        lbl8To.Text = dtbNewRow("TO")
                    End If
                    lbl8.Visible = True
                    lbl8From.Visible = True
                    lbl8.Text = dtbNewRow("NAME")
                    lbl8From.Text = dtbNewRow("FROM")

                Case 8
                    If CInt(dtbNewRow("TOFLAG")) = 1 Then
                        lbl9Kara.Visible = True
                        lbl9To.Visible = True
                        lbl9To.Text = dtbNewRow("TO")
                    End If
                    lbl9.Visible = True
                    lbl9From.Visible = True
                    lbl9.Text = dtbNewRow("NAME")
                    lbl9From.Text = dtbNewRow("FROM")

                Case 9
                    If CInt(dtbNewRow("TOFLAG")) = 1 Then
                        lbl10Kara.Visible = True
                        lbl10To.Visible = True
                        lbl10To.Text = dtbNewRow("TO")
                    End If
                    ' Slot 10 is the last slot the layout provides for criteria.
                    lbl10.Visible = True
                    lbl10From.Visible = True
                    lbl10.Text = dtbNewRow("NAME")
                    lbl10From.Text = dtbNewRow("FROM")
            End Select

        Next
    End Sub

#End Region

End Class
