''' <summary>
''' 共通DBオブジェクト。データベースの設定と表（データファイル MT0409DB.xml）を DataSet に読み込む。
''' </summary>
Public Class ClsCommDB
    Public mdsDB As New DataSet
    '印字SEQ
    Public mintPrintSEQ_999 As Integer
    'FncGET_MSG で読んだ最初のメッセージ
    Public mstrMsg_1 As String

    Public Sub New()
        mdsDB.ReadXml(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MT0409DB.xml"))
        mintPrintSEQ_999 = mdsDB.Tables("SETTING").Rows(0)("PRINTSEQ")
    End Sub

    ''' <summary>
    ''' メッセージマスタから番号 intFrom～intTo のメッセージを読み、最初の一件を mstrMsg_1 に入れる。
    ''' 一件もない時は False。
    ''' </summary>
    Public Function FncGET_MSG(ByVal intFrom As Integer, ByVal intTo As Integer) As Boolean
        For intNo As Integer = intFrom To intTo
            Dim objMsg As Object = FncValue_Get("MSG", "MSG", intNo)
            If objMsg IsNot Nothing Then
                mstrMsg_1 = objMsg.ToString
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' 表 strTable の先頭の列から順にキー objKey を照合し、一致した行の列 strColumn を返す。
    ''' 一致する行がない時は Nothing。
    ''' </summary>
    Public Function FncValue_Get(ByVal strTable As String, ByVal strColumn As String, ByVal ParamArray objKey() As Object) As Object
        For Each drw As DataRow In mdsDB.Tables(strTable).Rows
            If Enumerable.Range(0, objKey.Length).All(Function(intK) CDec(drw(intK)) = CDec(objKey(intK))) Then
                Return drw(strColumn)
            End If
        Next
        Return Nothing
    End Function
End Class
