' Stand-in for the ActiveReports engine: the sections, controls and fields that a report's
' layout holds. Written from the report's own calls, with only the members that it uses.

Public Enum SummaryType
    None
    SubTotal
    PageCount
End Enum

Public Enum SummaryRunning
    None
    Group
    All
End Enum

''' <summary>A control of a section; positions and sizes in inches.</summary>
Public MustInherit Class ARControl
    Public Name As String = ""
    Public Left As Single
    Public Top As Single
    Public Width As Single
    Public Height As Single
    Public Visible As Boolean = True
    Public DataField As String = ""
    Public Text As String = ""
End Class

Public Class Label
    Inherits ARControl
End Class

Public Class TextBox
    Inherits ARControl
    Public OutputFormat As String = ""
    Public SummaryType As SummaryType = SummaryType.None
    Public SummaryRunning As SummaryRunning = SummaryRunning.None
    Public SummaryGroup As String = ""
    ''' <summary>The sum of the DataField's values since the SummaryGroup's header started.</summary>
    Friend mdecSum As Decimal
End Class

Public Class Line
    Inherits ARControl
End Class

Public Class Section
    Public Name As String = ""
    Public Visible As Boolean = True
    Public BackColor As Color = Color.Transparent
    Public Height As Single
    Public ReadOnly Controls As New List(Of ARControl)
    Public Event Format(ByVal sender As Object, ByVal e As EventArgs)

    Friend Sub subFormat()
        RaiseEvent Format(Me, EventArgs.Empty)
    End Sub
End Class

Public Class PageHeader
    Inherits Section
End Class

Public Class GroupHeader
    Inherits Section
    Public DataField As String = ""
End Class

Public Class Detail
    Inherits Section
    ''' <summary>The bookmark given during Format; it is kept with the page the line lands on.</summary>
    Friend mstrBookmark As String

    Public Sub AddBookmark(ByVal strText As String)
        mstrBookmark = strText
    End Sub
End Class

Public Class GroupFooter
    Inherits Section
End Class

Public Class PageFooter
    Inherits Section
End Class

Public Class SectionCollection
    Inherits List(Of Section)

    Default Public Overloads ReadOnly Property Item(ByVal strName As String) As Section
        Get
            Return Find(Function(sec) sec.Name = strName)
        End Get
    End Property
End Class

Public Class Field
    Public Value As Object
End Class

Public Class FieldCollection
    Private ReadOnly mdicField As New Dictionary(Of String, Field)

    Public Sub Add(ByVal strName As String)
        mdicField(strName) = New Field
    End Sub

    ''' <summary>A name that was not added fails, as in the engine.</summary>
    Default Public ReadOnly Property Item(ByVal strName As String) As Field
        Get
            Return mdicField(strName)
        End Get
    End Property
End Class
