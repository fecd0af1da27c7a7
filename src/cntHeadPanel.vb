Namespace cntHaedPanel
    ''' <summary>
    ''' The header panel at the top of the screen. mcntHP_NAME: 0 the screen title, 1 the system
    ''' name, 2 the version, 3/4 the store caption and value, 5/6 the terminal caption and value,
    ''' 7/8 the operator caption and code, 9 the operator's name.
    ''' </summary>
    Public Class cntHeadPanel
        Inherits UserControl

        Public mcntHP_NAME(9) As String

        ''' <summary>
        ''' 0 to 9 show mcntHP_NAME, 10 today's date.
        ''' </summary>
        Private mlblName(10) As Label

        Public Sub New()
            Dim intI As Integer

            Me.Size = New Size(1012, 96)

            For intI = 0 To 10
                mlblName(intI) = New Label
                mlblName(intI).AutoSize = False
                mlblName(intI).TextAlign = ContentAlignment.MiddleLeft
                mlblName(intI).Font = New Font("ＭＳ ゴシック", 11.25!)
                Me.Controls.Add(mlblName(intI))
            Next

            ' タイトル
            mlblName(0).SetBounds(262, 10, 488, 40)
            mlblName(0).Font = New Font("ＭＳ ゴシック", 20.25!, FontStyle.Bold)
            mlblName(0).TextAlign = ContentAlignment.MiddleCenter
            mlblName(0).BackColor = Color.Navy
            mlblName(0).ForeColor = Color.White
            ' システム名、バージョン
            mlblName(1).SetBounds(8, 10, 250, 20)
            mlblName(2).SetBounds(8, 32, 250, 20)
            ' 日付
            mlblName(10).SetBounds(802, 10, 200, 20)
            mlblName(10).TextAlign = ContentAlignment.MiddleRight
            ' 店舗、端末、担当者 (the form's mode caption covers the lower left)
            mlblName(3).SetBounds(270, 66, 90, 22)
            mlblName(4).SetBounds(360, 66, 70, 22)
            mlblName(5).SetBounds(440, 66, 90, 22)
            mlblName(6).SetBounds(530, 66, 50, 22)
            mlblName(7).SetBounds(590, 66, 74, 22)
            mlblName(8).SetBounds(664, 66, 70, 22)
            mlblName(9).SetBounds(740, 66, 262, 22)

        End Sub

        ''' <summary>
        ''' Clears every name.
        ''' </summary>
        Public Sub mcntHP_Init()
            Dim intI As Integer

            For intI = 0 To 9
                mcntHP_NAME(intI) = ""
            Next

        End Sub

        ''' <summary>
        ''' Shows the names and today's date.
        ''' </summary>
        Public Sub mcntHP_Disp()
            Dim intI As Integer

            For intI = 0 To 9
                mlblName(intI).Text = mcntHP_NAME(intI)
            Next
            mlblName(10).Text = Format(Now, "yyyy/MM/dd")

        End Sub
    End Class
End Namespace
