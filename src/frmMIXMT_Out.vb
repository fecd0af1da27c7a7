Namespace frmMIXMT_Out
    ''' <summary>
    ''' The mix list: inquiry (mode 0) and output to a CSV file (mode 1).
    ''' </summary>
    Public Class mFrmMIXMT_OUT
        Inherits Form

        Public mintInMode As Integer
        Public mintInMaster As Integer
        Public mintInKaisya As Integer
        Public mblnIn有効(50) As Boolean
        Public mbln選択 As Boolean
        Public mlngInCond1_From As Long
        Public mlngInCond1_To As Long
        Public txtinPnl1_F As New TextBox
        Public txtinPnl1_T As New TextBox
        Public mblnOutFlag As Boolean
        Public mlngOutTENPO As Long
        Public mlngOutCD As Long
    End Class
End Namespace
