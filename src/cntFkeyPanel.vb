Namespace cntFkeyPanel
    ''' <summary>
    ''' The function-key panel at the bottom of the screen: a message line and a row of 12 key
    ''' buttons. Page 1 shows keys 1 to 12, page 2 (while Shift is held) keys 13 to 24.
    ''' </summary>
    Public Class cntFkeyPanel
        Inherits UserControl

        ''' <summary>
        ''' Enabled flags by key number. The form replaces the whole array with its own, so the flags
        ''' are read when a key is pressed.
        ''' </summary>
        Public mcntFPintF_FUNC(24) As Boolean
        Public mcntFPstrL_NAME(24) As String
        Public mcntFPstrB_NAME(24) As String
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPstrMsg As String

        Public Event cntFkey_Down(ByVal intKey As Integer)
        Public Event cntFkey_Mouse(ByVal blnDown As Boolean, ByVal intKey As Integer)

        ''' <summary>
        ''' The page shown: 1 keys 1-12, 2 keys 13-24.
        ''' </summary>
        Private mintPage As Integer = 1
        Private mlblMsg As New Label
        Private mlblKey(12) As Label
        Private mbtnKey(12) As cntFkeyButton

        Public Sub New()
            Dim intI As Integer
            Dim intX As Integer

            Me.Size = New Size(1012, 100)
            Me.BorderStyle = BorderStyle.FixedSingle

            mlblMsg.Location = New Point(8, 4)
            mlblMsg.Size = New Size(994, 24)
            mlblMsg.BorderStyle = BorderStyle.Fixed3D
            mlblMsg.BackColor = Color.White
            mlblMsg.TextAlign = ContentAlignment.MiddleLeft
            mlblMsg.Font = New Font("MS UI Gothic", 12.0!)
            Me.Controls.Add(mlblMsg)

            ' 4 keys per group, 3 groups.
            For intI = 1 To 12
                intX = 14 + (intI - 1) * 80 + ((intI - 1) \ 4) * 14

                mlblKey(intI) = New Label
                mlblKey(intI).Location = New Point(intX, 32)
                mlblKey(intI).Size = New Size(78, 16)
                mlblKey(intI).TextAlign = ContentAlignment.MiddleCenter
                Me.Controls.Add(mlblKey(intI))

                mbtnKey(intI) = New cntFkeyButton(Me)
                mbtnKey(intI).Location = New Point(intX, 48)
                mbtnKey(intI).Size = New Size(78, 44)
                mbtnKey(intI).Font = New Font("MS UI Gothic", 12.0!, FontStyle.Bold)
                mbtnKey(intI).TabStop = False
                AddHandler mbtnKey(intI).Click, AddressOf subKey_Click
                AddHandler mbtnKey(intI).MouseUp, AddressOf subKey_MouseUp
                Me.Controls.Add(mbtnKey(intI))
            Next

        End Sub

        ''' <summary>
        ''' Makes all key arrays empty and the message blank.
        ''' </summary>
        Public Sub mcntFP_Init()
            ReDim mcntFPintF_FUNC(24)
            ReDim mcntFPstrL_NAME(24)
            ReDim mcntFPstrB_NAME(24)
            ReDim mcntFPcolBColor(24)
            ReDim mcntFPcolFColor(24)
            mcntFPstrMsg = ""
        End Sub

        ''' <summary>
        ''' 1 shows keys 1-12, 2 keys 13-24, 5 the message. Redrawing the keys leaves the message.
        ''' </summary>
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            Dim intI As Integer
            Dim intKey As Integer

            Select Case intMode
                Case 1, 2
                    mintPage = intMode
                    For intI = 1 To 12
                        intKey = intI + (mintPage - 1) * 12
                        mlblKey(intI).Text = mcntFPstrL_NAME(intKey)
                        mbtnKey(intI).Tag = intKey
                        mbtnKey(intI).Text = mcntFPstrB_NAME(intKey)
                        mbtnKey(intI).Enabled = mcntFPintF_FUNC(intKey)
                        ' A disabled key is shown plain grey, so it cannot be taken for one in use.
                        If mcntFPintF_FUNC(intKey) Then
                            mbtnKey(intI).BackColor = mcntFPcolBColor(intKey)
                            mbtnKey(intI).ForeColor = mcntFPcolFColor(intKey)
                        Else
                            mbtnKey(intI).BackColor = SystemColors.Control
                            mbtnKey(intI).ForeColor = SystemColors.ControlText
                        End If
                    Next
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
            End Select

        End Sub

        ''' <summary>
        ''' Keyboard path: intKey is 1-12 for F1-F12, meaning key intKey + 12 while page 2 is shown.
        ''' An enabled key raises cntFkey_Down.
        ''' </summary>
        Public Sub cntFkey_Down_Chk(ByVal intKey As Integer)

            If mintPage = 2 Then
                intKey = intKey + 12
            End If

            If mcntFPintF_FUNC(intKey) Then
                RaiseEvent cntFkey_Down(intKey)
            End If

        End Sub

        Private Sub subKey_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim intKey As Integer = CInt(CType(sender, Button).Tag)

            If mcntFPintF_FUNC(intKey) Then
                RaiseEvent cntFkey_Down(intKey)
            End If

        End Sub

        ''' <summary>
        ''' Raised by the button before it takes the focus, so the form still sees the box that
        ''' is being left.
        ''' </summary>
        Friend Sub subKey_MouseDown(ByVal btnKey As Button)
            RaiseEvent cntFkey_Mouse(True, CInt(btnKey.Tag))
        End Sub

        Private Sub subKey_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
            RaiseEvent cntFkey_Mouse(False, CInt(CType(sender, Button).Tag))
        End Sub

        ''' <summary>
        ''' A key button that reports the left mouse press before the focus moves to it.
        ''' </summary>
        Private Class cntFkeyButton
            Inherits Button

            Private mcntPanel As cntFkeyPanel

            Public Sub New(ByVal cntPanel As cntFkeyPanel)
                mcntPanel = cntPanel
            End Sub

            Protected Overrides Sub WndProc(ByRef m As Message)
                Const WM_LBUTTONDOWN As Integer = &H201
                If m.Msg = WM_LBUTTONDOWN AndAlso Me.Enabled Then
                    mcntPanel.subKey_MouseDown(Me)
                End If
                MyBase.WndProc(m)
            End Sub
        End Class

    End Class
End Namespace
