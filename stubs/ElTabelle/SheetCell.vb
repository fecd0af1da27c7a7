' Stands in for the commercial GrapeCity ElTabelle grid: a cell of the sheet, and the header settings.
Namespace GrapeCity.Win.ElTabelle

    ''' <summary>
    ''' A cell as sheet(row, key) returns it. Writing a row past the last one adds rows up to it.
    ''' </summary>
    Public Class SheetCell
        Private ReadOnly mSheet As MultiRowSheet
        Private ReadOnly mintRow As Integer
        Private ReadOnly mintCol As Integer

        Friend Sub New(ByVal sheet As MultiRowSheet, ByVal intRow As Integer, ByVal intCol As Integer)
            mSheet = sheet
            mintRow = intRow
            mintCol = intCol
        End Sub

        Private ReadOnly Property Cell As DataGridViewCell
            Get
                Return mSheet.Rows(mintRow).Cells(mintCol)
            End Get
        End Property

        Private ReadOnly Property IsCheck As Boolean
            Get
                Return TypeOf mSheet.Columns(mintCol) Is DataGridViewCheckBoxColumn
            End Get
        End Property

        ''' <summary>
        ''' Nothing for an empty cell.
        ''' </summary>
        Public Property Value As Object
            Get
                Dim objValue As Object = Cell.Value
                If objValue Is Nothing OrElse IsDBNull(objValue) OrElse (TypeOf objValue Is String AndAlso CStr(objValue) = "") Then
                    Return Nothing
                End If
                Return objValue
            End Get
            Set(ByVal value As Object)
                mSheet.subMakeRow(mintRow)
                Cell.Value = value
                ' A cell being edited shows the new value in its edit box too.
                If mSheet.EditingControl IsNot Nothing AndAlso mSheet.CurrentCellAddress = New Point(mintCol, mintRow) Then
                    mSheet.RefreshEdit()
                End If
            End Set
        End Property

        ''' <summary>
        ''' The shown text; "Checked" or "UnChecked" for a check box.
        ''' </summary>
        Public Property Text As String
            Get
                Dim objValue As Object = Value
                If IsCheck Then
                    Return If(objValue IsNot Nothing AndAlso CBool(objValue), "Checked", "UnChecked")
                End If
                Return If(objValue Is Nothing, "", CStr(objValue))
            End Get
            Set(ByVal value As String)
                If IsCheck Then
                    Me.Value = (value = "Checked")
                Else
                    Me.Value = If(value = "", Nothing, value)
                End If
            End Set
        End Property

        ''' <summary>
        ''' False stops editing and entering the cell.
        ''' </summary>
        Public Property Enabled As Boolean
            Get
                Return Not Cell.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                Cell.ReadOnly = Not value
            End Set
        End Property

        ''' <summary>
        ''' False stops entering the cell.
        ''' </summary>
        Public Property CanActivate As Boolean
            Get
                Return Not Equals(Cell.Tag, False)
            End Get
            Set(ByVal value As Boolean)
                Cell.Tag = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' ColumnHeaders, RowHeaders and RowFooters, mapped to the DataGridView where it has the same
    ''' setting.
    ''' </summary>
    Public Class HeaderSettings
        Private ReadOnly mSheet As MultiRowSheet
        Private ReadOnly mblnRows As Boolean
        Private mAllowResize As DirectionMode
        Private mintMaxMHeaders As Integer = 1

        Friend Sub New(ByVal sheet As MultiRowSheet, ByVal blnRows As Boolean)
            mSheet = sheet
            mblnRows = blnRows
        End Sub

        Public Property AllowResize As DirectionMode
            Get
                Return mAllowResize
            End Get
            Set(ByVal value As DirectionMode)
                mAllowResize = value
                If mblnRows Then
                    mSheet.AllowUserToResizeRows = (value <> DirectionMode.None)
                Else
                    mSheet.AllowUserToResizeColumns = (value <> DirectionMode.None)
                End If
            End Set
        End Property

        Public Property MaxMHeaders As Integer
            Get
                Return mintMaxMHeaders
            End Get
            Set(ByVal value As Integer)
                mintMaxMHeaders = value
                If mblnRows Then
                    mSheet.RowHeadersVisible = (value > 0)
                Else
                    mSheet.ColumnHeadersVisible = (value > 0)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Footer rows; DataGridView has none, so this is only kept.
        ''' </summary>
        Public Property MaxMFooters As Integer
    End Class

End Namespace
