''' <summary>
''' The master list: code and name of master mintInMaster (3 stores, 10 products, 14 operators, 18 mixes).
''' </summary>
Public Class frmMs_Get
    Inherits Form

    Public mintInMaster As Integer
    Public mintInKaisya As Integer
    Public mblnInCond1_Flag As Boolean
    Public mstrInCond1_Name As String
    Public mlngInCond1_From As Long
    Public mlngInCond1_To As Long
    Public mblnInCond2_Flag As Boolean
    Public mstrInCond2_Name As String
    Public mlngInCond2_From As Long
    Public mlngInCond2_To As Long
    Public mblnOutFlag As Boolean
    Public mlngOutCD As Long
    Public mstrOutNM As String
End Class
