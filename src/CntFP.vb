''' <summary>
''' 進捗表示画面。帳票に渡した行数を全行数のうちとしてプログレスバーに出す。
''' </summary>
Public Class CntFP
    Inherits Form

    '0:最大値 1:処理済みの行数
    Public mcntFPintPbar(1) As Integer
    Friend lblMsg As New Label With {.Left = 12, .Top = 12, .Width = 300}
    Friend pbrFP As New ProgressBar With {.Left = 12, .Top = 40, .Width = 300}

    Public Sub New()
        Text = gstrPGMID
        ClientSize = New Size(324, 76)
        ControlBox = False
        Controls.Add(lblMsg)
        Controls.Add(pbrFP)
    End Sub

    ''' <summary>
    ''' mcntFPintPbar(1) / mcntFPintPbar(0) をプログレスバーに、メッセージ intMsgNo をその上に出して再描画する。
    ''' </summary>
    Public Sub cntsubFP_Disp(ByVal intMsgNo As Integer)
        ' With From equal to To, only that one message number is tried; when it is missing, the
        ' label keeps its earlier text.
        If gobjCommDB.FncGET_MSG(intMsgNo, intMsgNo) Then
            lblMsg.Text = gobjCommDB.mstrMsg_1
        End If
        ' Maximum is set first so that a Value up to the new count lies in range, since a
        ' ProgressBar throws on a Value outside Minimum to Maximum.
        pbrFP.Maximum = mcntFPintPbar(0)
        pbrFP.Value = mcntFPintPbar(1)
        Refresh()
    End Sub
End Class
