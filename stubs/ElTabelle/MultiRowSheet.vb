' Stands in for the commercial GrapeCity ElTabelle grid: only the members that MT1218 uses, done with
' a Windows Forms DataGridView.
Namespace GrapeCity.Win.ElTabelle

    ''' <summary>
    ''' The sheet. While AllowUserToAddMRows is True its last row is a blank new row, counted in
    ''' MaxMRows; it becomes a row of its own once a value is put in it, and a new blank row follows.
    ''' The DataGridView's own new row is not used.
    ''' </summary>
    Public Class MultiRowSheet
        Inherits DataGridView

        ''' <summary>
        ''' Raised before the current cell changes, with the edited value already in the cell.
        ''' Cancel keeps the cell.
        ''' </summary>
        Public Event LeaveCell(ByVal sender As Object, ByVal e As MLeaveCellEventArgs)
        ''' <summary>
        ''' Raised when a row is added, by the user or by writing past the last row.
        ''' </summary>
        Public Event MRowInserted(ByVal sender As Object, ByVal e As MRowInsertedEventArgs)

        Public ReadOnly Property ColumnHeaders As HeaderSettings
        Public ReadOnly Property RowHeaders As HeaderSettings
        Public ReadOnly Property RowFooters As HeaderSettings
        ''' <summary>
        ''' Actions run for a key, in place of the key's own action.
        ''' </summary>
        Public ReadOnly Property Shortcuts As New Dictionary(Of Keys, MKeyAction())
        ''' <summary>
        ''' Kept only: DataGridView has no such setting.
        ''' </summary>
        Public Property ExitOnArrows As Boolean
        ''' <summary>
        ''' Kept only: DataGridView has no such setting.
        ''' </summary>
        Public Property KeepHighlighted As Boolean
        ''' <summary>
        ''' Selects the whole text when a cell goes into edit.
        ''' </summary>
        Public Property HighlightEditText As Boolean

        Private mData As TemplateData
        Private mEditType As EditType
        Private mblnAddRows As Boolean = True
        ''' <summary>
        ''' Set while the sheet itself changes rows, so no LeaveCell is raised.
        ''' </summary>
        Private mblnNoLeave As Boolean
        ''' <summary>
        ''' Counts the moves to a cell, so a key whose KeyDown handler moved (or was refused by LeaveCell) is
        ''' not acted on again; a move with no cell to go to is none.
        ''' </summary>
        Private mintMoves As Integer
        Private mblnKeyDown As Boolean
        Private Shared ReadOnly mmiPreview As Reflection.MethodInfo = GetType(Control).GetMethod("ProcessKeyPreview", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

        Public Sub New()
            ColumnHeaders = New HeaderSettings(Me, False)
            RowHeaders = New HeaderSettings(Me, True)
            RowFooters = New HeaderSettings(Me, True)
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            MultiSelect = False
            SelectionMode = DataGridViewSelectionMode.CellSelect
        End Sub

        ''' <summary>
        ''' Sets the columns from the template, with the blank new row while AllowUserToAddMRows is True.
        ''' </summary>
        Public Property Data As TemplateData
            Get
                Return mData
            End Get
            Set(ByVal value As TemplateData)
                mData = value
                Columns.Clear()
                For Each strLine As String In value.mstrColumns
                    Dim strPart() As String = strLine.Trim().Split(","c)
                    Dim col As DataGridViewColumn
                    If strPart(3) = "Check" Then
                        col = New DataGridViewCheckBoxColumn()
                    Else
                        Dim colText As New DataGridViewTextBoxColumn()
                        colText.ValueType = GetType(String)
                        If strPart(3) = "Code" Then
                            colText.MaxInputLength = 13
                        Else
                            colText.ReadOnly = True
                        End If
                        If strPart(3) = "Num" Then
                            colText.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        End If
                        col = colText
                    End If
                    col.Name = strPart(0)
                    col.HeaderText = strPart(1)
                    col.Width = CInt(strPart(2))
                    col.SortMode = DataGridViewColumnSortMode.NotSortable
                    Columns.Add(col)
                Next
                If mblnAddRows Then Rows.Add()
            End Set
        End Property

        Public Property EditType As EditType
            Get
                Return mEditType
            End Get
            Set(ByVal value As EditType)
                mEditType = value
                EditMode = DataGridViewEditMode.EditOnEnter
            End Set
        End Property

        ''' <summary>
        ''' While True, the last row is a blank new row.
        ''' </summary>
        Public Property AllowUserToAddMRows As Boolean
            Get
                Return mblnAddRows
            End Get
            Set(ByVal value As Boolean)
                If value = mblnAddRows Then Return
                mblnAddRows = value
                mblnNoLeave = True
                If value Then
                    Rows.Add()
                ElseIf Rows.Count > 0 Then
                    Rows.RemoveAt(Rows.Count - 1)
                End If
                mblnNoLeave = False
            End Set
        End Property

        ''' <summary>
        ''' The number of rows, the blank new row included. Setting it adds or removes rows at the end;
        ''' 0 leaves none, not even the new row.
        ''' </summary>
        Public Property MaxMRows As Integer
            Get
                Return Rows.Count
            End Get
            Set(ByVal value As Integer)
                mblnNoLeave = True
                If value = 0 Then
                    mblnAddRows = False
                    Rows.Clear()
                ElseIf value > Rows.Count Then
                    Rows.Add(value - Rows.Count)
                Else
                    Do While Rows.Count > value
                        Rows.RemoveAt(Rows.Count - 1)
                    Loop
                End If
                mblnNoLeave = False
            End Set
        End Property

        Public ReadOnly Property ActiveMRowIndex As Integer
            Get
                Return CurrentCellAddress.Y
            End Get
        End Property

        Public ReadOnly Property ActiveCellKey As String
            Get
                If CurrentCellAddress.X < 0 Then Return ""
                Return Columns(CurrentCellAddress.X).Name
            End Get
        End Property

        Default Public Overloads ReadOnly Property Item(ByVal intRow As Integer, ByVal strKey As String) As SheetCell
            Get
                Return New SheetCell(Me, intRow, Columns(strKey).Index)
            End Get
        End Property

        ''' <summary>
        ''' Empties every cell and keeps the rows.
        ''' </summary>
        Public Sub Clear()
            For Each row As DataGridViewRow In Rows
                For Each cell As DataGridViewCell In row.Cells
                    cell.Value = Nothing
                Next
            Next
            If EditingControl IsNot Nothing Then RefreshEdit()
        End Sub

        Public Sub KeyAction(ByVal action As MKeyAction)
            Select Case action
                Case MKeyAction.CurrentCellSave
                    subSave()
                Case MKeyAction.NextColumn
                    subMoveTo(fncNextCell(CurrentCellAddress.Y, CurrentCellAddress.X + 1))
                Case MKeyAction.NextMRow
                    subMoveTo(fncNextCell(CurrentCellAddress.Y + 1, 0))
                Case Else
                    Throw New NotImplementedException()
            End Select
        End Sub

        ''' <summary>
        ''' Makes rows up to intRow real rows, keeping a blank new row after them while
        ''' AllowUserToAddMRows is True.
        ''' </summary>
        Friend Sub subMakeRow(ByVal intRow As Integer)
            Dim intNeed As Integer = intRow + 1 + If(mblnAddRows, 1, 0) - Rows.Count
            If intNeed > 0 Then
                mblnNoLeave = True
                Rows.Add(intNeed)
                mblnNoLeave = False
                RaiseEvent MRowInserted(Me, New MRowInsertedEventArgs())
            End If
        End Sub

        ''' <summary>
        ''' Puts the text being edited into the cell.
        ''' </summary>
        Private Sub subSave()
            If IsCurrentCellInEditMode Then
                CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        End Sub

        Private Function fncCanActivate(ByVal intRow As Integer, ByVal intCol As Integer) As Boolean
            Dim cell As DataGridViewCell = Rows(intRow).Cells(intCol)
            Return Not cell.ReadOnly AndAlso Not Equals(cell.Tag, False)
        End Function

        ''' <summary>
        ''' The first cell that can be entered from (intRow, intCol) on, row by row; X = -1 when
        ''' there is none.
        ''' </summary>
        Private Function fncNextCell(ByVal intRow As Integer, ByVal intCol As Integer) As Point
            For intR As Integer = Math.Max(intRow, 0) To Rows.Count - 1
                For intC As Integer = If(intR = intRow, intCol, 0) To Columns.Count - 1
                    If fncCanActivate(intR, intC) Then Return New Point(intC, intR)
                Next
            Next
            Return New Point(-1, -1)
        End Function

        Private Function fncPrevCell(ByVal intRow As Integer, ByVal intCol As Integer) As Point
            For intR As Integer = intRow To 0 Step -1
                For intC As Integer = If(intR = intRow, intCol, Columns.Count - 1) To 0 Step -1
                    If fncCanActivate(intR, intC) Then Return New Point(intC, intR)
                Next
            Next
            Return New Point(-1, -1)
        End Function

        Private Sub subMoveTo(ByVal pt As Point)
            If pt.X >= 0 AndAlso CurrentCellAddress.X >= 0 Then
                mintMoves += 1
                CurrentCell = Rows(pt.Y).Cells(pt.X)
            End If
        End Sub

        ''' <summary>
        ''' Every change of the current cell comes here. LeaveCell is raised with the edit saved;
        ''' a cell that cannot be entered is refused.
        ''' </summary>
        Protected Overrides Function SetCurrentCellAddressCore(ByVal columnIndex As Integer, ByVal rowIndex As Integer, ByVal setAnchorCellAddress As Boolean, ByVal validateCurrentCell As Boolean, ByVal throughMouseClick As Boolean) As Boolean
            If Not mblnNoLeave AndAlso columnIndex >= 0 AndAlso rowIndex >= 0 AndAlso CurrentCellAddress.X >= 0 AndAlso CurrentCellAddress <> New Point(columnIndex, rowIndex) Then
                If Not fncCanActivate(rowIndex, columnIndex) Then Return False
                subSave()
                Dim blnFocus As Boolean = ContainsFocus
                Dim e As New MLeaveCellEventArgs()
                RaiseEvent LeaveCell(Me, e)
                ' A message box shown by the handler takes the focus; on Mono it does not come back.
                If blnFocus AndAlso Not ContainsFocus Then Focus()
                If e.Cancel Then
                    If IsCurrentCellInEditMode AndAlso TypeOf EditingControl Is TextBox Then
                        If HighlightEditText Then CType(EditingControl, TextBox).SelectAll()
                    Else
                        BeginEdit(True)
                    End If
                    Return False
                End If
            End If
            Return MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick)
        End Function

        ''' <summary>
        ''' A cell is edited only while the sheet has the focus: Mono's DataGridView would otherwise
        ''' take the focus when the program adds the first row. HighlightEditText selects the text.
        ''' </summary>
        Public Overrides Function BeginEdit(ByVal selectAll As Boolean) As Boolean
            If Not ContainsFocus Then Return False
            Return MyBase.BeginEdit(selectAll OrElse HighlightEditText)
        End Function

        ''' <summary>
        ''' Mono's edit box does not take the column's MaxInputLength by itself.
        ''' </summary>
        Protected Overrides Sub OnEditingControlShowing(ByVal e As DataGridViewEditingControlShowingEventArgs)
            If TypeOf e.Control Is TextBox AndAlso TypeOf CurrentCell Is DataGridViewTextBoxCell Then
                CType(e.Control, TextBox).MaxLength = CType(CurrentCell, DataGridViewTextBoxCell).MaxInputLength
            End If
            MyBase.OnEditingControlShowing(e)
        End Sub

        ''' <summary>
        ''' While ProcessCmdKey raises KeyDown, the DataGridView's own action for the key is not run.
        ''' </summary>
        Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
            If mblnKeyDown Then Return False
            Return MyBase.ProcessDataGridViewKey(e)
        End Function

        ''' <summary>
        ''' A tick of the current check box, by a click or the Space key, goes into the cell at once: the
        ''' form reads the cell with no other step.
        ''' </summary>
        Protected Overrides Sub OnCellContentClick(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellContentClick(e)
            If CurrentCellAddress = New Point(e.ColumnIndex, e.RowIndex) AndAlso TypeOf CurrentCell Is DataGridViewCheckBoxCell Then
                CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        End Sub

        ''' <summary>
        ''' A value put in the blank new row makes it a row, and a new blank row follows.
        ''' </summary>
        Protected Overrides Sub OnCellValueChanged(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellValueChanged(e)
            If mblnAddRows AndAlso e.RowIndex = Rows.Count - 1 AndAlso e.RowIndex >= 0 Then
                Dim objValue As Object = Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                If objValue IsNot Nothing AndAlso Not IsDBNull(objValue) AndAlso Not Equals(objValue, "") AndAlso Not Equals(objValue, False) Then
                    subMakeRow(e.RowIndex)
                End If
            End If
        End Sub

        ''' <summary>
        ''' A key in Shortcuts (the form's Enter) raises KeyDown first, also while a cell is being edited,
        ''' then runs its actions unless the handler moved the cell or set Handled. Tab moves to the
        ''' next cell that can be entered, and out of the sheet after the last.
        ''' </summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            If Shortcuts.ContainsKey(keyData) Then
                Dim e As New KeyEventArgs(keyData)
                Dim intMoves As Integer = mintMoves
                mblnKeyDown = True
                Try
                    OnKeyDown(e)
                Finally
                    mblnKeyDown = False
                End Try
                If e.Handled OrElse mintMoves <> intMoves Then Return True
                For Each action As MKeyAction In Shortcuts(keyData)
                    KeyAction(action)
                Next
                Return True
            End If
            If (keyData = Keys.Tab OrElse keyData = (Keys.Tab Or Keys.Shift)) AndAlso CurrentCellAddress.X >= 0 Then
                Dim blnForward As Boolean = (keyData = Keys.Tab)
                Dim pt As Point
                If blnForward Then
                    pt = fncNextCell(CurrentCellAddress.Y, CurrentCellAddress.X + 1)
                Else
                    pt = fncPrevCell(CurrentCellAddress.Y, CurrentCellAddress.X - 1)
                End If
                If pt.X >= 0 Then
                    subMoveTo(pt)
                Else
                    EndEdit()
                    Parent.SelectNextControl(Me, blnForward, True, True, True)
                End If
                Return True
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        ''' <summary>
        ''' Mono's DataGridView keeps the keys typed in a cell being edited from the form's KeyPreview
        ''' (F keys, Home). The form sees them first here, as on .NET.
        ''' </summary>
        Protected Overrides Function ProcessKeyPreview(ByRef m As Message) As Boolean
            Const WM_KEYDOWN As Integer = &H100
            If m.Msg = WM_KEYDOWN AndAlso IsCurrentCellInEditMode AndAlso Parent IsNot Nothing Then
                Dim args() As Object = {m}
                If CBool(mmiPreview.Invoke(Parent, args)) Then Return True
                m = CType(args(0), Message)
            End If
            Return MyBase.ProcessKeyPreview(m)
        End Function

    End Class

End Namespace
