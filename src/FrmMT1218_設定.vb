''' <summary>
''' The settings dialog: shows the screen definition file one field a row, lets the user change a
''' field's line and on OK saves the file back as Shift_JIS. The screen reads it at its next start.
''' </summary>
Public Class FrmMT1218_設定
    Inherits frmModal

    ''' <summary>
    ''' One field a row: the XmlData member and its line.
    ''' </summary>
    Private lvw定義 As New ListView
    ''' <summary>
    ''' The selected field's line; a change goes into its row.
    ''' </summary>
    Private txt定義 As New TextBox
    ''' <summary>
    ''' The row that txt定義 edits; -1 while none.
    ''' </summary>
    Private mintRow As Integer = -1
    Private mstrXml画面定義_File As String = IO.Path.Combine(gstrAPL_PATH, "INI", "MT1218ミックスマッチマスタメンテ.xml")
    Private Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
    Private serializer As New System.Xml.Serialization.XmlSerializer(GetType(mFrmMT1218.XmlData))
    ''' <summary>
    ''' Boxed, so that the fields can be set through reflection. Declared as ValueType, not Object:
    ''' VB copies a boxed structure held in an Object when passing it, and SetValue would set the copy.
    ''' </summary>
    Private mobjXml画面定義 As ValueType

    Public Sub New()
        Dim lbl As New Label
        Dim btnOK As New Button
        Dim btnCancel As New Button

        Me.Text = "画面定義の設定"
        Me.ClientSize = New Size(900, 480)

        lvw定義.SetBounds(10, 10, 880, 370)
        lvw定義.View = View.Details
        lvw定義.FullRowSelect = True
        lvw定義.MultiSelect = False
        lvw定義.HideSelection = False
        lvw定義.Columns.Add("項目", 160)
        lvw定義.Columns.Add("定義", 700)

        lbl.Text = "名称,レベル,タグ,行,位置1,位置2,位置3,位置4,順,TabStop,Home,新規値,メモ1,メモ2"
        lbl.SetBounds(10, 385, 880, 18)
        txt定義.SetBounds(10, 405, 880, 20)

        btnOK.Text = "OK"
        btnOK.SetBounds(720, 440, 80, 30)
        btnCancel.Text = "キャンセル"
        btnCancel.SetBounds(810, 440, 80, 30)
        btnCancel.DialogResult = DialogResult.Cancel
        Me.CancelButton = btnCancel

        Me.Controls.AddRange(New Control() {lvw定義, lbl, txt定義, btnOK, btnCancel})
        AddHandler btnOK.Click, AddressOf subOK
        AddHandler lvw定義.SelectedIndexChanged, AddressOf subRow_Select
        AddHandler txt定義.TextChanged, AddressOf subLine_Change
    End Sub

    ''' <summary>
    ''' Reads the definition as the screen does and shows each field with its line.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)

        Using r As New IO.StreamReader(mstrXml画面定義_File, Shift_JIS)
            mobjXml画面定義 = serializer.Deserialize(r)
        End Using
        For Each fld As Reflection.FieldInfo In GetType(mFrmMT1218.XmlData).GetFields()
            lvw定義.Items.Add(fld.Name).SubItems.Add(CStr(fld.GetValue(mobjXml画面定義)))
        Next
        lvw定義.Items(0).Selected = True
    End Sub

    Private Sub subRow_Select(ByVal sender As Object, ByVal e As EventArgs)
        mintRow = -1
        If lvw定義.SelectedIndices.Count > 0 Then
            txt定義.Text = lvw定義.Items(lvw定義.SelectedIndices(0)).SubItems(1).Text
            mintRow = lvw定義.SelectedIndices(0)
        End If
    End Sub

    Private Sub subLine_Change(ByVal sender As Object, ByVal e As EventArgs)
        If mintRow >= 0 Then
            lvw定義.Items(mintRow).SubItems(1).Text = txt定義.Text
        End If
    End Sub

    ''' <summary>
    ''' Saves the rows back to the definition file as Shift_JIS.
    ''' </summary>
    Private Sub subOK(ByVal sender As Object, ByVal e As EventArgs)
        For Each itm As ListViewItem In lvw定義.Items
            GetType(mFrmMT1218.XmlData).GetField(itm.Text).SetValue(mobjXml画面定義, itm.SubItems(1).Text)
        Next
        Using w As New IO.StreamWriter(mstrXml画面定義_File, False, Shift_JIS)
            serializer.Serialize(w, mobjXml画面定義)
        End Using
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
