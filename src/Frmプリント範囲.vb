''' <summary>
''' プリント範囲画面。項目定義で使う項目（mintFlag 1）の名称・From・To を mintPosY の位置に出し、
''' 印刷ボタンで帳票を印刷する。
''' </summary>
Public Class Frmプリント範囲
    Inherits Form

    ''' <summary>
    ''' mintFlag 1 shows the item; mintPosY is both the Top in pixels and the base of its tab order;
    ''' mintToTxtFlag 1 also shows the To box.
    ''' </summary>
    Public Structure 項目Data
        Public mintFlag As Integer
        Public mintPosY As Integer
        Public mstrName As String
        Public mintToTxtFlag As Integer
    End Structure

    '項目定義（要素 1～28）
    Public gudt項目Data(28) As 項目Data

    Friend txt店舗From, txt店舗To As New TextBox
    Friend txt年月From, txt年月To As New TextBox
    Friend txt日付From, txt日付To As New TextBox
    Friend txt大分類From, txt大分類To As New TextBox
    Friend txt分類From, txt分類To As New TextBox
    Friend txt部門From, txt部門To As New TextBox
    Friend txt仕入先From, txt仕入先To As New TextBox
    Friend txtメーカーFrom, txtメーカーTo As New TextBox
    Friend txt商品From, txt商品To As New TextBox
    Friend txt得意先From, txt得意先To As New TextBox
    Friend txt担当者From, txt担当者To As New TextBox
    Friend txtクラスFrom, txtクラスTo As New TextBox
    Friend txt委託From, txt委託To As New TextBox
    Friend txtレポートFrom, txtレポートTo As New TextBox
    Friend txtレジFrom, txtレジTo As New TextBox
    Friend txt品番From, txt品番to As New TextBox
    Friend txtカラーFrom, txtカラーTo As New TextBox
    Friend txtサイズFrom, txtサイズTo As New TextBox
    Friend txt季節From, txt季節To As New TextBox
    Friend txt年月日From, txt年月日To As New TextBox
    Friend txt年月日２From, txt年月日２To As New TextBox
    Friend txt年月日３From, txt年月日３To As New TextBox
    Friend txt年月日４From, txt年月日４To As New TextBox
    Friend txt店舗１From, txt店舗１To As New TextBox
    Friend lbl年月 As New Label
    Friend WithEvents btn印刷 As New Button With {.Text = "印刷"}

    ''' <summary>
    ''' Loads the item definitions from the ITEM table, then lays out every item that has boxes.
    ''' </summary>
    Public Sub New()
        '項目番号ごとの From と To（24～26 と 28 は入力欄なし）
        Dim txt項目(,) As TextBox = {{Nothing, Nothing},
            {txt店舗From, txt店舗To}, {txt年月From, txt年月To}, {txt日付From, txt日付To},
            {txt大分類From, txt大分類To}, {txt分類From, txt分類To}, {txt部門From, txt部門To},
            {txt仕入先From, txt仕入先To}, {txtメーカーFrom, txtメーカーTo}, {txt商品From, txt商品To},
            {txt得意先From, txt得意先To}, {txt担当者From, txt担当者To}, {txtクラスFrom, txtクラスTo},
            {txt委託From, txt委託To}, {txtレポートFrom, txtレポートTo}, {txtレジFrom, txtレジTo},
            {txt品番From, txt品番to}, {txtカラーFrom, txtカラーTo}, {txtサイズFrom, txtサイズTo},
            {txt季節From, txt季節To}, {txt年月日From, txt年月日To}, {txt年月日２From, txt年月日２To},
            {txt年月日３From, txt年月日３To}, {txt年月日４From, txt年月日４To},
            {Nothing, Nothing}, {Nothing, Nothing}, {Nothing, Nothing},
            {txt店舗１From, txt店舗１To}, {Nothing, Nothing}}

        Text = "プリント範囲"
        For Each drwItem As DataRow In gobjCommDB.mdsDB.Tables("ITEM").Rows
            ' NO indexes the array directly: a NO outside 0 to 28 throws, a repeated NO overwrites
            ' the earlier row, and an item with no row stays at flag 0, hidden.
            With gudt項目Data(drwItem("NO"))
                .mintFlag = drwItem("FLAG")
                .mintPosY = drwItem("POSY")
                .mstrName = drwItem("NAME").ToString
                .mintToTxtFlag = drwItem("TOFLAG")
            End With
        Next

        '使う項目だけを mintPosY の位置に出す（年月の名称は lbl年月）。Tab は上から順に進む
        For intI As Integer = 1 To 28
            ' Items 0, 24 to 26 and 28 have no boxes, so they get no label either.
            If txt項目(intI, 0) Is Nothing Then Continue For
            With gudt項目Data(intI)
                ' Item 2 reuses the lbl年月 field so that label stays reachable from outside the
                ' constructor; every other item gets a fresh Label.
                Dim lblName As Label = If(intI = 2, lbl年月, New Label)
                lblName.Text = .mstrName
                lblName.SetBounds(12, .mintPosY, 100, 20)
                lblName.Visible = .mintFlag = 1
                txt項目(intI, 0).SetBounds(120, .mintPosY, 120, 20)
                txt項目(intI, 0).Visible = .mintFlag = 1
                ' From gets mintPosY*2 and To one more, so Tab goes From then To, item by item
                ' downwards; for example posY 40 gives 80 and 81.
                txt項目(intI, 0).TabIndex = .mintPosY * 2
                txt項目(intI, 1).TabIndex = .mintPosY * 2 + 1
                txt項目(intI, 1).SetBounds(250, .mintPosY, 120, 20)
                txt項目(intI, 1).Visible = .mintFlag = 1 AndAlso .mintToTxtFlag = 1
                ' Hidden boxes are added as well, so their Text can still be set and read.
                Controls.AddRange(New Control() {lblName, txt項目(intI, 0), txt項目(intI, 1)})
            End With
        Next
        ' Forty pixels below the largest mintPosY in all 29 elements, hidden or boxless ones
        ' included; a largest posY of 200 puts the button at Top 240.
        btn印刷.SetBounds(290, gudt項目Data.Max(Function(udt) udt.mintPosY) + 40, 80, 28)
        ' Top*2 exceeds any box's mintPosY*2+1, so Tab reaches the button last.
        btn印刷.TabIndex = btn印刷.Top * 2
        Controls.Add(btn印刷)
        ClientSize = New Size(390, btn印刷.Bottom + 12)
    End Sub

    Private Sub btn印刷_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn印刷.Click
        sub印刷処理()
    End Sub
End Class
