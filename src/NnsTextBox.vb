Namespace NnsTextBox
    ''' <summary>
    ''' A text box that checks its own value by mode when it is left. The check runs before the
    ''' form's LostFocus handlers, which read NnsErrValue.
    ''' </summary>
    Public Class NnsTextBox
        Inherits TextBox

        Public Enum USE_MODE
            TYPE_Num
            TYPE_Date
            TYPE_Time
            TYPE_StringFull
        End Enum

        Public Enum CHAR_MODE
            ALPHABET_NUMERIC_SIGN
        End Enum

        ''' <summary>
        ''' True while the last checked box holds an invalid value. The form's F12 reads it.
        ''' </summary>
        Public Shared NnsErrValueSh As Boolean

        ''' <summary>
        ''' The box whose refusal is being told, until it has the focus back.
        ''' </summary>
        Private Shared mtxtNnsErr As NnsTextBox

        Public Property NnsMode As USE_MODE
        Public Property NnsCharMode As CHAR_MODE
        Public Property NnsMinValue As Decimal
        Public Property NnsMaxValue As Decimal
        Public Property NnsMaxByte As Integer
        Public Property NnsDecimal As Integer
        Public Property NnsFormat As String = ""
        Public Property NnsDefault As String = ""
        Public Property NnsMsg As String = ""
        Public Property NnsNextFocus As Boolean
        Public Property NnsOnlyChar As String = ""
        Public Property NnsSelAll As Boolean
        Public Property Nnsﾏｲﾅｽ As Boolean
        Public Property NnsExitCheck As Boolean
        Public Property NnsErrValue As Boolean

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)

            ' No check while the form closes (a message then would keep the program from ending),
            ' nor while another box's value is being refused: its message and refocus take the
            ' focus from this box.
            If NnsExitCheck AndAlso Not Me.FindForm().Disposing AndAlso (mtxtNnsErr Is Nothing OrElse mtxtNnsErr.IsDisposed) Then
                If fncNns_Check() Then
                    NnsErrValue = False
                    NnsErrValueSh = False
                Else
                    NnsErrValue = True
                    NnsErrValueSh = True
                    ' Told once the focus change has ended: a click finishes moving the focus
                    ' after this.
                    mtxtNnsErr = Me
                    Me.BeginInvoke(New MethodInvoker(AddressOf subNns_Err))
                End If
            End If

            MyBase.OnLostFocus(e)

        End Sub

        ''' <summary>
        ''' Tells the user NnsMsg and takes the focus back.
        ''' </summary>
        Private Sub subNns_Err()

            MsgBox(NnsMsg)
            Me.Focus()
            mtxtNnsErr = Nothing

        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)

            MyBase.OnGotFocus(e)

            If NnsSelAll Then
                Me.SelectAll()
                ' Entered by a click, the caret is placed after this: select again once it is.
                Me.BeginInvoke(New MethodInvoker(AddressOf Me.SelectAll))
            End If

        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)

            MyBase.OnKeyDown(e)

            If e.KeyCode = Keys.Enter AndAlso NnsNextFocus Then
                e.SuppressKeyPress = True
                Me.FindForm().SelectNextControl(Me, True, True, True, True)
            End If

        End Sub

        ''' <summary>
        ''' Checks the text by NnsMode and shows a good value with NnsFormat. An empty box passes.
        ''' </summary>
        Private Function fncNns_Check() As Boolean
            Dim strText As String = Me.Text
            Dim decValue As Decimal

            If strText = "" Then
                Return True
            End If

            Select Case NnsMode
                Case USE_MODE.TYPE_Num
                    ' A value already shown with NnsFormat carries separators.
                    strText = strText.Replace(",", "")
                    If Nnsﾏｲﾅｽ AndAlso strText.StartsWith("-") Then
                        If Not fncDigits(strText.Substring(1)) Then Return False
                    ElseIf Not fncDigits(strText) Then
                        Return False
                    End If
                    decValue = CDec(strText)
                    If decValue < NnsMinValue Or decValue > NnsMaxValue Then
                        Return False
                    End If

                Case USE_MODE.TYPE_Date
                    ' yyyymmdd or yyyy/mm/dd
                    If strText Like "####/##/##" Then
                        strText = strText.Replace("/", "")
                    End If
                    If Not (fncDigits(strText) AndAlso strText.Length = 8) Then
                        Return False
                    End If
                    If Not Date.TryParseExact(strText, "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, Nothing) Then
                        Return False
                    End If
                    decValue = CDec(strText)

                Case USE_MODE.TYPE_Time
                    ' hhmm (leading zero optional) or hh:mm
                    If strText Like "##:##" Then
                        strText = strText.Replace(":", "")
                    End If
                    If Not (fncDigits(strText) AndAlso strText.Length <= 4) Then
                        Return False
                    End If
                    decValue = CDec(strText)
                    If decValue \ 100 > 23 Or decValue Mod 100 > 59 Then
                        Return False
                    End If

                Case USE_MODE.TYPE_StringFull
                    Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(strText) <= NnsMaxByte
            End Select

            If NnsFormat <> "" Then
                Me.Text = Format(decValue, NnsFormat)
            End If
            Return True

        End Function

        Private Function fncDigits(ByVal strText As String) As Boolean
            Return strText <> "" AndAlso Not strText Like "*[!0-9]*"
        End Function
    End Class
End Namespace
