' Stand-in for the ActiveReports engine: the report base class. It loads the rpx layout, runs
' the report's DataInitialize and FetchData events, prints the group headers, details and footers
' in the engine's order and lays them out on pages, kept as text in Document.
Imports System.Globalization
Imports System.Xml

Public Class ActiveReport
    Public ReadOnly Sections As New SectionCollection
    Public ReadOnly Fields As New FieldCollection
    Public ReadOnly Document As New Global.DataDynamics.ActiveReports.Document.Document
    Public Event DataInitialize(ByVal sender As Object, ByVal e As EventArgs)
    Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

    ''' <summary>Stands for the page count until all pages are known.</summary>
    Private Const mstrTotalPage As String = ChrW(1)
    ''' <summary>The page's height less its margins and the page footer, in inches.</summary>
    Private msngBodyHeight As Single
    ''' <summary>How far down the current page is filled, in inches.</summary>
    Private msngY As Single
    ''' <summary>The layout's SubTotal TextBoxes, gathered once when it loads.</summary>
    Private ReadOnly mlstSubTotal As New List(Of TextBox)

    Public Class FetchEventArgs
        Inherits EventArgs
        Public EOF As Boolean = True
    End Class

    ''' <summary>
    ''' Reads the layout resource (twips, 1440 an inch) and builds its sections and controls in
    ''' the order the layout lists them.
    ''' </summary>
    Public Sub LoadLayout(ByVal typ As Type, ByVal strName As String)
        Dim xmlLayout As New XmlDocument
        Using stmLayout As IO.Stream = typ.Assembly.GetManifestResourceStream(strName)
            xmlLayout.Load(stmLayout)
        End Using

        For Each xmlSec As XmlElement In xmlLayout.SelectNodes("//Sections/Section")
            Dim sec As Section
            Select Case xmlSec.GetAttribute("Type")
                Case "PageHeader" : sec = New PageHeader
                Case "GroupHeader" : sec = New GroupHeader With {.DataField = xmlSec.GetAttribute("DataField")}
                Case "Detail" : sec = New Detail
                Case "GroupFooter" : sec = New GroupFooter
                Case Else : sec = New PageFooter
            End Select
            sec.Name = xmlSec.GetAttribute("Name")
            sec.Height = FncInch(xmlSec, "Height")

            For Each xmlCtl As XmlElement In xmlSec.SelectNodes("Control")
                Dim ctl As ARControl
                Select Case xmlCtl.GetAttribute("Type")
                    Case "AR.Label"
                        ctl = New Label
                    Case "AR.Field"
                        ctl = New TextBox With {
                            .OutputFormat = xmlCtl.GetAttribute("OutputFormat"),
                            .SummaryType = FncEnum(Of SummaryType)(xmlCtl, "SummaryType"),
                            .SummaryRunning = FncEnum(Of SummaryRunning)(xmlCtl, "SummaryRunning"),
                            .SummaryGroup = xmlCtl.GetAttribute("SummaryGroup")}
                    Case Else
                        ctl = New Line
                End Select
                ctl.Name = xmlCtl.GetAttribute("Name")
                ctl.DataField = xmlCtl.GetAttribute("DataField")
                ctl.Text = xmlCtl.GetAttribute("Text")
                ctl.Visible = xmlCtl.GetAttribute("Visible") <> "0"
                ctl.Left = FncInch(xmlCtl, "Left")
                ctl.Top = FncInch(xmlCtl, "Top")
                ctl.Width = FncInch(xmlCtl, "Width")
                ctl.Height = FncInch(xmlCtl, "Height")
                sec.Controls.Add(ctl)
                If TypeOf ctl Is TextBox AndAlso CType(ctl, TextBox).SummaryType = SummaryType.SubTotal Then mlstSubTotal.Add(CType(ctl, TextBox))
            Next
            Sections.Add(sec)
        Next

        Dim xmlPage As XmlElement = CType(xmlLayout.SelectSingleNode("//PageSettings"), XmlElement)
        Dim strPaper As String = If(xmlPage.GetAttribute("Orientation") = "2", "PaperWidth", "PaperHeight")
        msngBodyHeight = FncInch(xmlPage, strPaper) - FncInch(xmlPage, "TopMargin") - FncInch(xmlPage, "BottomMargin") -
            Sections.OfType(Of PageFooter).Sum(Function(ftr) ftr.Height)
    End Sub

    ''' <summary>
    ''' Raises DataInitialize once, then FetchData until EOF. A row whose group value differs from
    ''' the previous row's closes the groups that end, innermost first, and opens the new ones,
    ''' outermost first, before its Detail prints.
    ''' </summary>
    Public Sub Run()
        RaiseEvent DataInitialize(Me, EventArgs.Empty)

        Dim lstHeader As List(Of GroupHeader) = Sections.OfType(Of GroupHeader).ToList
        ' Footers stand innermost first in the layout; reversed, footer n closes header n.
        Dim lstFooter As List(Of GroupFooter) = Sections.OfType(Of GroupFooter).Reverse.ToList
        Dim dtl As Detail = Sections.OfType(Of Detail).First
        Dim objLast(lstHeader.Count - 1) As Object
        Dim intOpen As Integer = 0
        Dim intGroup As Integer

        subPage_Start()
        Do
            Dim eArgs As New FetchEventArgs
            RaiseEvent FetchData(Me, eArgs)
            If eArgs.EOF Then Exit Do

            intGroup = 0
            While intGroup < intOpen AndAlso Equals(objLast(intGroup), Fields(lstHeader(intGroup).DataField).Value)
                intGroup = intGroup + 1
            End While
            For intN As Integer = intOpen - 1 To intGroup Step -1
                subSection_Print(lstFooter(intN))
            Next
            For intN As Integer = intGroup To lstHeader.Count - 1
                objLast(intN) = Fields(lstHeader(intN).DataField).Value
                subSummary_Reset(lstHeader(intN).Name)
                subSection_Print(lstHeader(intN))
            Next
            intOpen = lstHeader.Count

            subSummary_Add()
            subSection_Print(dtl)
        Loop
        For intN As Integer = intOpen - 1 To 0 Step -1
            subSection_Print(lstFooter(intN))
        Next
        subPage_End()

        For Each pag As Global.DataDynamics.ActiveReports.Document.Page In Document.Pages
            For Each sec As Global.DataDynamics.ActiveReports.Document.PageSection In pag.Sections
                For intN As Integer = 0 To sec.Lines.Count - 1
                    sec.Lines(intN) = sec.Lines(intN).Replace(mstrTotalPage, CStr(Document.Pages.Count))
                Next
            Next
        Next
    End Sub

    Private Sub subPage_Start()
        Document.Pages.Add(New Global.DataDynamics.ActiveReports.Document.Page)
        msngY = 0
        For Each sec As PageHeader In Sections.OfType(Of PageHeader)
            subSection_Print(sec)
        Next
    End Sub

    Private Sub subPage_End()
        For Each sec As PageFooter In Sections.OfType(Of PageFooter)
            subSection_Print(sec)
        Next
    End Sub

    ''' <summary>
    ''' Binds the section's controls to their fields and sums, raises Format and, if the section is
    ''' still visible, puts it on the page, starting a new page where it does not fit.
    ''' </summary>
    Private Sub subSection_Print(ByVal sec As Section)
        For Each ctl As ARControl In sec.Controls
            Dim txt As TextBox = TryCast(ctl, TextBox)
            If txt IsNot Nothing AndAlso txt.SummaryType = SummaryType.SubTotal Then
                txt.Text = txt.mdecSum.ToString(txt.OutputFormat)
            ElseIf ctl.DataField <> "" Then
                ctl.Text = Convert.ToString(Fields(ctl.DataField).Value)
            End If
        Next
        sec.subFormat()
        If Not sec.Visible Then Exit Sub

        If Not (TypeOf sec Is PageHeader OrElse TypeOf sec Is PageFooter) AndAlso msngY + sec.Height > msngBodyHeight Then
            subPage_End()
            subPage_Start()
        End If
        msngY = msngY + sec.Height

        Document.Pages.Last.Sections.Add(New Global.DataDynamics.ActiveReports.Document.PageSection With {
            .Name = sec.Name, .BackColor = sec.BackColor, .Lines = FncLines(sec)})
        Dim dtl As Detail = TryCast(sec, Detail)
        If dtl IsNot Nothing AndAlso dtl.mstrBookmark IsNot Nothing Then
            Document.Bookmarks.Add(New Global.DataDynamics.ActiveReports.Document.Bookmark With {
                .Label = dtl.mstrBookmark, .PageNumber = Document.Pages.Count})
            dtl.mstrBookmark = Nothing
        End If
    End Sub

    ''' <summary>The visible texts of a section, a line for each Top, placed by Left at ten columns an inch.</summary>
    Private Function FncLines(ByVal sec As Section) As List(Of String)
        Dim lstLine As New List(Of String)
        Dim grpLine = From ctl In sec.Controls
                      Where ctl.Visible AndAlso Not TypeOf ctl Is Line
                      Order By ctl.Top, ctl.Left
                      Group By sngTop = Math.Round(ctl.Top, 2) Into Group

        For Each grp In grpLine
            Dim sbLine As New Text.StringBuilder
            For Each ctl As ARControl In grp.Group
                Dim strText As String = ctl.Text
                Dim txt As TextBox = TryCast(ctl, TextBox)
                If txt IsNot Nothing AndAlso txt.SummaryType = SummaryType.PageCount Then
                    strText = If(txt.SummaryRunning = SummaryRunning.All, CStr(Document.Pages.Count), mstrTotalPage)
                End If
                If strText = "" Then Continue For
                Dim intColumn As Integer = CInt(ctl.Left * 10)
                If sbLine.Length < intColumn Then
                    sbLine.Append(" "c, intColumn - sbLine.Length)
                ElseIf sbLine.Length > 0 Then
                    sbLine.Append(" "c)
                End If
                sbLine.Append(strText)
            Next
            If sbLine.Length > 0 Then lstLine.Add(sbLine.ToString)
        Next
        Return lstLine
    End Function

    Private Sub subSummary_Reset(ByVal strGroup As String)
        For Each txt As TextBox In mlstSubTotal
            If txt.SummaryGroup = strGroup Then txt.mdecSum = 0
        Next
    End Sub

    ''' <summary>Adds the row's values, formatted numbers such as "-1,234", to each SubTotal; a blank adds nothing.</summary>
    Private Sub subSummary_Add()
        Dim decValue As Decimal
        For Each txt As TextBox In mlstSubTotal
            If Decimal.TryParse(Convert.ToString(Fields(txt.DataField).Value), NumberStyles.Number, CultureInfo.CurrentCulture, decValue) Then
                txt.mdecSum = txt.mdecSum + decValue
            End If
        Next
    End Sub

    Private Shared Function FncInch(ByVal xmlNode As XmlElement, ByVal strName As String) As Single
        Dim strValue As String = xmlNode.GetAttribute(strName)
        Return If(strValue = "", 0, CSng(Single.Parse(strValue, CultureInfo.InvariantCulture) / 1440))
    End Function

    Private Shared Function FncEnum(Of T)(ByVal xmlNode As XmlElement, ByVal strName As String) As T
        Dim strValue As String = xmlNode.GetAttribute(strName)
        Return CType([Enum].Parse(GetType(T), If(strValue = "", "None", strValue)), T)
    End Function
End Class
