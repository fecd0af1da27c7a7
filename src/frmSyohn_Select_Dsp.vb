''' <summary>
''' Product selection: the products of a store with a tick column.
''' </summary>
Public Class frmSyohn_Select_Dsp
    Inherits Form

    Public Structure Syohn_Data
        Dim lngCD As Long
        Dim strSYOHNNM As String
        Dim intBUMON As Integer
        Dim decDKIN As Decimal
        Dim decUKIN As Decimal
    End Structure

    Public mintSyohnTenpoLock As Integer
    Public mintInTENPO As Integer
    Public mintInKaisya As Integer
    Public mblnOutFlag As Boolean
    Public mintOutSYOHN_Max As Integer
    Public mudtOutSYOHN() As Syohn_Data
End Class
