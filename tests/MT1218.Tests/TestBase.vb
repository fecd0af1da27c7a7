Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs every test's screen work on one UI thread, starts the screen as Sub Main does on the sample data,
''' and answers the dialogs that it opens: each modal form goes to the next handler in Answers, or, with none
''' queued, a message box is answered OK (its text kept in Messages) and any other dialog is cancelled.
''' </summary>
Public MustInherit Class TestBase
    Implements IDisposable

    Private Shared ReadOnly mQueue As New BlockingCollection(Of Action)
    Private Shared mThread As Thread
    Private Shared mTimer As System.Windows.Forms.Timer
    Protected Shared ReadOnly Answers As New Queue(Of Action(Of Form))
    Protected Shared ReadOnly Messages As New List(Of String)
    Protected Form As mFrmMT1218


    ''' <summary>Runs act on the UI thread and waits for it.</summary>
    Protected Shared Sub UI(ByVal act As Action)
        If mThread Is Nothing Then
            mThread = New Thread(Sub()
                                     mTimer = New System.Windows.Forms.Timer With {.Interval = 50}
                                     AddHandler mTimer.Tick, AddressOf subAnswer
                                     mTimer.Start()
                                     For Each work As Action In mQueue.GetConsumingEnumerable()
                                         work()
                                     Next
                                 End Sub)
            mThread.SetApartmentState(ApartmentState.STA)
            mThread.IsBackground = True
            mThread.Start()
        End If
        Dim err As Exception = Nothing
        Using done As New ManualResetEventSlim
            mQueue.Add(Sub()
                           Try
                               act()
                           Catch ex As Exception
                               err = ex
                           Finally
                               done.Set()
                           End Try
                       End Sub)
            done.Wait()
        End Using
        If err IsNot Nothing Then Throw New Exception(err.ToString(), err)
    End Sub

    Private Shared Sub subAnswer(ByVal sender As Object, ByVal e As EventArgs)
        Dim dlg As Form = Nothing
        For Each frm As Form In Application.OpenForms
            If frm.Modal AndAlso frm.Visible Then dlg = frm
        Next
        If dlg Is Nothing Then Exit Sub
        mTimer.Stop()
        Dim fld As FieldInfo = dlg.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If fld IsNot Nothing Then Messages.Add(CStr(fld.GetValue(dlg)))
        If Answers.Count > 0 Then
            Answers.Dequeue()(dlg)
        Else
            dlg.DialogResult = If(fld IsNot Nothing, DialogResult.OK, DialogResult.Cancel)
        End If
        mTimer.Start()
    End Sub

    ''' <summary>Lets the UI thread handle what is waiting.</summary>
    Protected Shared Sub Pump()
        For intI As Integer = 1 To 5
            Application.DoEvents()
            Thread.Sleep(10)
        Next
    End Sub

    Protected Shared Sub ResetDB()
        Dim strCon As String = Nothing
        For Each strLine As String In IO.File.ReadAllLines(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "INI", "MT1218.ini"))
            If strLine.StartsWith("DB=") Then strCon = strLine.Substring(3)
        Next
        Using cnn As New NpgsqlConnection(strCon)
            cnn.Open()
            For Each strFile As String In {IO.Path.Combine("DB", "schema.sql"), "sample_data.sql"}
                Using cmd As New NpgsqlCommand(IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, strFile)), cnn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Resets the data, then on the UI thread: subInit as Sub Main, settings changed by setup, the screen shown.
    ''' </summary>
    Protected Sub StartForm(Optional ByVal setup As Action = Nothing)
        ResetDB()
        UI(Sub()
               subInit(AppDomain.CurrentDomain.BaseDirectory)
               If setup IsNot Nothing Then setup()
               Form = fncMainForm()
               Form.Show()
               Pump()
           End Sub)
    End Sub

    ''' <summary>The sample mix (store 1, number 1) opened in 変更: its two products in rows 0 and 1, row 2 blank.</summary>
    Protected Sub OpenMix1()
        StartForm()
        UI(Sub()
               Key(Keys.F7)
               Type("txtTENPO", "1")
               Type("txtCD", "1")
           End Sub)
    End Sub

    Protected Function Grid() As MultiRowSheet
        Return CType(Ctl("mrsSYOHN"), MultiRowSheet)
    End Function

    ''' <summary>A private control or field of the screen.</summary>
    Protected Function Ctl(ByVal strName As String) As Object
        Dim prop As PropertyInfo = GetType(mFrmMT1218).GetProperty(strName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance)
        If prop IsNot Nothing Then Return prop.GetValue(Form)
        Return GetType(mFrmMT1218).GetField(strName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(Form)
    End Function

    ''' <summary>Calls one of the screen's own (private) procedures.</summary>
    Protected Function Run(ByVal strName As String, ParamArray objArgs() As Object) As Object
        Return GetType(mFrmMT1218).GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(Form, objArgs)
    End Function

    ''' <summary>Types text into a box and leaves it with Tab, as a user does.</summary>
    Protected Sub Type(ByVal strBox As String, ByVal strText As String)
        Dim box As Control = CType(Ctl(strBox), Control)
        box.Focus()
        Pump()
        box.Text = strText
        Form.SelectNextControl(box, True, True, True, True)
        Pump()
    End Sub

    ''' <summary>A key as the keyboard gives it to the screen (KeyPreview), Shift pressed first when held.</summary>
    Protected Sub Key(ByVal keyData As Keys)
        Dim blnShift As Boolean = (keyData And Keys.Shift) = Keys.Shift
        If blnShift Then Run("FrmMT1218_KeyDown", Form, New KeyEventArgs(Keys.ShiftKey Or Keys.Shift))
        Run("FrmMT1218_KeyDown", Form, New KeyEventArgs(keyData))
        Pump()
        Run("FrmMT1218_KeyUp", Form, New KeyEventArgs(keyData))
        If blnShift Then Run("FrmMT1218_KeyUp", Form, New KeyEventArgs(Keys.ShiftKey))
        Pump()
    End Sub

    Protected Shared Function DBValue(ByVal strSQL As String) As Object
        Return clsCommDB.fncSQL_Table(strSQL).Rows(0)(0)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        UI(Sub()
               If Form IsNot Nothing Then
                   Form.Dispose()
               End If
               Pump()
               gcnnMate.Close()
           End Sub)
        Answers.Clear()
        Messages.Clear()
    End Sub

End Class
