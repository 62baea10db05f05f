''' <summary>
''' 商品マスタ。mudtSYOHN の会社・店舗・コードで商品名を引く。
''' </summary>
Public Class ClsSyohn
    ''' <summary>
    ''' FncValue_Get matches mintKAISYA, mintTENPO and mlngCD, in that order, against the first
    ''' three columns of the SYOHN table.
    ''' </summary>
    Public Structure SYOHN
        Public mintKAISYA As Integer
        Public mintTENPO As Integer
        Public mlngCD As Long
        Public mstrNM As String
    End Structure

    Public mudtSYOHN() As SYOHN

    ''' <summary>
    ''' mudtSYOHN の各要素の商品名 mstrNM を商品マスタから入れる。見つからない要素がある時は False。
    ''' </summary>
    Public Function fnc商品_get() As Boolean
        ' Stays True unless a lookup misses; later elements are still filled, and a missed element
        ' keeps its old mstrNM.
        fnc商品_get = True
        For intI As Integer = 0 To mudtSYOHN.Length - 1
            With mudtSYOHN(intI)
                Dim objNM As Object = gobjCommDB.FncValue_Get("SYOHN", "NM", .mintKAISYA, .mintTENPO, .mlngCD)
                If objNM Is Nothing Then
                    fnc商品_get = False
                Else
                    .mstrNM = objNM.ToString
                End If
            End With
        Next
    End Function
End Class
