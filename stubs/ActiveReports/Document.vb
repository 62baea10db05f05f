' Stand-in for the ActiveReports engine: the printed document. Its printer writes the pages as
' text to standard output.
Namespace Document

    Public Class Document
        Public ReadOnly Pages As New List(Of Page)
        Public ReadOnly Bookmarks As New List(Of Bookmark)

        ''' <summary>Writes every page as text, pages divided by a separator line.</summary>
        Public Function Print(ByVal showPrintDialog As Boolean, ByVal showPrintProgressDialog As Boolean) As Boolean
            For intPage As Integer = 0 To Pages.Count - 1
                If intPage > 0 Then Console.WriteLine(New String("-"c, 80))
                For Each sec As PageSection In Pages(intPage).Sections
                    sec.Lines.ForEach(AddressOf Console.WriteLine)
                Next
            Next
            Console.Out.Flush()
            Return True
        End Function
    End Class

    ''' <summary>What was printed on one page, in order.</summary>
    Public Class Page
        Public ReadOnly Sections As New List(Of PageSection)
    End Class

    Public Class PageSection
        Public Name As String
        Public BackColor As Color
        Public Lines As List(Of String)
    End Class

    Public Class Bookmark
        Public Label As String
        Public PageNumber As Integer
    End Class

End Namespace
