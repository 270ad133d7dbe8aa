' Stand-in for the FlexCell grid control, which is not to be had: FlexCell.Grid with only the
' members this program calls, written from the callers. It hands on to DataGridView.
' Row 0 (captions) is the DataGridView's column header row and column 0 (row numbers) its row
' header column, so grid cell (r, c) with r, c >= 1 is DataGridView cell (c - 1, r - 1).
Namespace FlexCell

    ''' <summary>Cell alignment. Only the values the stand-in handles; 10 is centred.</summary>
    Public Enum AlignmentEnum
        General = 0
        LeftCenter = 1
        RightCenter = 2
        CenterCenter = 10
    End Enum

    ''' <summary>Where Enter moves the current cell to.</summary>
    Public Enum MoveToEnum
        NextCol = 0
        NextRow = 1
    End Enum

    ''' <summary>The drop-down list of a grid column whose CellType is 1.</summary>
    Public Class ComboBox
        Inherits System.Windows.Forms.ComboBox
        Friend Owner As Grid
        Friend Col As Integer
        Private auto As Boolean

        Public Property AutoComplete As Boolean
            Get
                Return auto
            End Get
            Set(ByVal value As Boolean)
                auto = value
                If value Then
                    AutoCompleteSource = Windows.Forms.AutoCompleteSource.ListItems
                    AutoCompleteMode = Windows.Forms.AutoCompleteMode.Append
                Else
                    AutoCompleteMode = Windows.Forms.AutoCompleteMode.None
                End If
            End Set
        End Property

        Public Sub New()
            DrawMode = Windows.Forms.DrawMode.OwnerDrawFixed
        End Sub

        ' Drawn here: Mono's own list drawing leaves Chinese items blank with some fonts.
        Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index >= 0 Then
                TextRenderer.DrawText(e.Graphics, GetItemText(Items(e.Index)), e.Font, e.Bounds, e.ForeColor, _
                    TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix)
            End If
            MyBase.OnDrawItem(e)
        End Sub

        ' Enter, Tab, Escape and (with the list closed) Up/Down move in the grid, as in a cell.
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            If Owner IsNot Nothing AndAlso Not DroppedDown Then
                If Owner.ComboKey(Me, keyData) Then Return True
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function
    End Class

    ''' <summary>One cell of a Grid; also what ActiveCell returns.</summary>
    Public Class GridCell
        Private g As Grid
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer

        Friend Sub New(ByVal grid As Grid, ByVal row As Integer, ByVal col As Integer)
            g = grid
            Me.Row = row
            Me.Col = col
        End Sub

        ' The DataGridView cell, or Nothing when (Row, Col) is outside the grid: such a cell
        ' reads as "" and takes no changes.
        Private ReadOnly Property VC As DataGridViewCell
            Get
                Return g.ViewCell(Row, Col)
            End Get
        End Property

        Public Property Text As String
            Get
                If VC Is Nothing OrElse VC.Value Is Nothing OrElse IsDBNull(VC.Value) Then Return ""
                Return VC.Value.ToString
            End Get
            Set(ByVal value As String)
                g.SetText(Row, Col, value, False)
            End Set
        End Property

        Public Property Tag As Object
            Get
                Return If(VC Is Nothing, Nothing, VC.Tag)
            End Get
            Set(ByVal value As Object)
                If VC IsNot Nothing Then VC.Tag = value
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return If(VC Is Nothing, Color.Empty, VC.Style.ForeColor)
            End Get
            Set(ByVal value As Color)
                If VC IsNot Nothing Then VC.Style.ForeColor = value
            End Set
        End Property

        Public Property FontBold As Boolean
            Get
                Return VC IsNot Nothing AndAlso VC.Style.Font IsNot Nothing AndAlso VC.Style.Font.Bold
            End Get
            Set(ByVal value As Boolean)
                If VC Is Nothing Then Return
                Dim f As Font = If(VC.Style.Font, g.View.Font)
                VC.Style.Font = New Font(f, If(value, f.Style Or FontStyle.Bold, f.Style And Not FontStyle.Bold))
            End Set
        End Property
    End Class

    ''' <summary>Settings of one grid column (Column(c)).</summary>
    Public Class GridColumn
        Private g As Grid
        Private c As Integer

        Friend Sub New(ByVal grid As Grid, ByVal col As Integer)
            g = grid
            c = col
        End Sub

        Private ReadOnly Property Info As ColumnInfo
            Get
                Return g.InfoOf(c)
            End Get
        End Property

        ' The DataGridView column (Nothing for column 0 and for columns outside the grid, whose
        ' settings are then not kept).
        Private ReadOnly Property DC As DataGridViewColumn
            Get
                If c < 1 OrElse c > g.View.ColumnCount Then Return Nothing
                Return g.View.Columns(c - 1)
            End Get
        End Property

        ''' <summary>Width in pixels; 0 hides the column.</summary>
        Public Property Width As Integer
            Get
                If c = 0 Then Return If(g.View.RowHeadersVisible, g.View.RowHeadersWidth, 0)
                If DC Is Nothing Then Return 0
                Return If(DC.Visible, DC.Width, 0)
            End Get
            Set(ByVal value As Integer)
                If c = 0 Then
                    g.View.RowHeadersVisible = value > 0
                    If value > 0 Then g.View.RowHeadersWidth = Math.Max(4, value)
                    g.PlaceCombo(False)
                    Return
                End If
                If DC Is Nothing Then Return
                If value <= 0 Then
                    DC.Visible = False
                    g.LeaveHidden()
                Else
                    If value < DC.MinimumWidth Then DC.MinimumWidth = Math.Max(2, value)
                    DC.Width = value
                    DC.Visible = True
                End If
                g.PlaceCombo(False)
            End Set
        End Property

        Public Property Alignment As AlignmentEnum
            Get
                Return Info.Alignment
            End Get
            Set(ByVal value As AlignmentEnum)
                Info.Alignment = value
                Dim a As DataGridViewContentAlignment
                Select Case value
                    Case AlignmentEnum.CenterCenter
                        a = DataGridViewContentAlignment.MiddleCenter
                    Case AlignmentEnum.RightCenter
                        a = DataGridViewContentAlignment.MiddleRight
                    Case Else
                        a = DataGridViewContentAlignment.MiddleLeft
                End Select
                If c = 0 Then
                    g.View.RowHeadersDefaultCellStyle.Alignment = a
                ElseIf DC IsNot Nothing Then
                    DC.DefaultCellStyle.Alignment = a
                End If
            End Set
        End Property

        ''' <summary>0 = text cell, 1 = drop-down list cell (see Grid.ComboBox).</summary>
        Public Property CellType As Integer
            Get
                Return Info.CellType
            End Get
            Set(ByVal value As Integer)
                Info.CellType = value
                g.PlaceCombo(False)
            End Set
        End Property

        ''' <summary>Kept only.</summary>
        Public Property Mask As Integer
            Get
                Return Info.Mask
            End Get
            Set(ByVal value As Integer)
                Info.Mask = value
            End Set
        End Property

        ''' <summary>The most characters a cell of the column takes; 0 = no limit.</summary>
        Public Property MaxLength As Integer
            Get
                Return Info.MaxLength
            End Get
            Set(ByVal value As Integer)
                Info.MaxLength = value
                Dim tc As DataGridViewTextBoxColumn = TryCast(DC, DataGridViewTextBoxColumn)
                If tc IsNot Nothing Then tc.MaxInputLength = If(value > 0, value, 32767)
            End Set
        End Property
    End Class

    Friend Class ColumnInfo
        Public CellType As Integer
        Public Mask As Integer
        Public MaxLength As Integer
        Public Alignment As AlignmentEnum
    End Class

    ''' <summary>The selected cells (Selection): clipboard copy, cut and paste.</summary>
    Public Class GridSelection
        Private g As Grid

        Friend Sub New(ByVal grid As Grid)
            g = grid
        End Sub

        ''' <summary>Selected cells to the clipboard: tab between cells, CR LF between rows.</summary>
        Public Sub CopyData()
            Dim s As String = g.SelectedText(False)
            If s = "" Then
                Clipboard.Clear()
            Else
                Clipboard.SetText(s)
            End If
        End Sub

        ''' <summary>Copy, then clear the selected cells.</summary>
        Public Sub CutData()
            CopyData()
            g.SelectedText(True)
        End Sub

        ''' <summary>Clipboard text into the grid from the active cell on.</summary>
        Public Sub PasteData()
            If Clipboard.ContainsText Then g.Paste(Clipboard.GetText)
        End Sub
    End Class

    Public Class Grid
        Inherits UserControl

        Public Class CellChangeEventArgs
            Inherits EventArgs
            Public ReadOnly Property Row As Integer
            Public ReadOnly Property Col As Integer
            Public Sub New(ByVal row As Integer, ByVal col As Integer)
                Me.Row = row
                Me.Col = col
            End Sub
        End Class

        Public Class EnterRowEventArgs
            Inherits EventArgs
            Public ReadOnly Property Row As Integer
            Public Sub New(ByVal row As Integer)
                Me.Row = row
            End Sub
        End Class

        Public Class ComboClickEventArgs
            Inherits EventArgs
            ''' <summary>The column of the drop-down list.</summary>
            Public ReadOnly Property Index As Integer
            Public Sub New(ByVal index As Integer)
                Me.Index = index
            End Sub
        End Class

        ''' <summary>A cell's text was changed by the user (typing, a drop-down list, paste, cut).</summary>
        Public Event CellChange(ByVal Sender As Object, ByVal e As CellChangeEventArgs)
        ''' <summary>The current cell moved to another row.</summary>
        Public Event EnterRow(ByVal Sender As Object, ByVal e As EnterRowEventArgs)
        ''' <summary>An item was picked in a drop-down list; the cell already holds its text.</summary>
        Public Event ComboClick(ByVal Sender As Object, ByVal e As ComboClickEventArgs)

        ' The inner DataGridView; it handles Enter itself so EnterKeyMoveTo holds.
        Private Class View1
            Inherits DataGridView
            Public Owner As Grid

            Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
                If keyData = Keys.Enter AndAlso Owner.EnterMove() Then Return True
                Return MyBase.ProcessDialogKey(keyData)
            End Function

            Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
                If e.KeyData = Keys.Enter AndAlso Owner.EnterMove() Then Return True
                Return MyBase.ProcessDataGridViewKey(e)
            End Function
        End Class

        Private WithEvents dgv As New View1
        Private WithEvents doc As New System.Drawing.Printing.PrintDocument
        Private nRows As Integer = 1
        Private col0 As New ColumnInfo
        Private combos As New Dictionary(Of Integer, FlexCell.ComboBox)
        Private openCombo As FlexCell.ComboBox
        Private comboRow, comboCol As Integer
        Private comboStart As String = ""
        Private settingCombo As Boolean
        Private quiet As Integer
        Private lastRow As Integer
        Private table As DataTable
        Private redraw As Boolean = True
        Private boldFixed As Boolean = True
        Private rowNumbers As Boolean
        Private printRow As Integer

        Public Sub New()
            dgv.Owner = Me
            dgv.Dock = DockStyle.Fill
            dgv.AllowUserToAddRows = False
            dgv.AllowUserToDeleteRows = False
            dgv.AllowUserToOrderColumns = False
            dgv.AllowUserToResizeRows = False
            dgv.BackgroundColor = SystemColors.Window
            dgv.EnableHeadersVisualStyles = False
            dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            dgv.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
            dgv.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv.RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv.RowHeadersWidth = 40
            Controls.Add(dgv)
            SetFixedFont()
        End Sub

        Friend ReadOnly Property View As DataGridView
            Get
                Return dgv
            End Get
        End Property

        ' ---- size ----

        ''' <summary>Number of rows, the caption row 0 included.</summary>
        Public Property Rows As Integer
            Get
                Return nRows
            End Get
            Set(ByVal value As Integer)
                nRows = Math.Max(1, value)
                FitRows()
            End Set
        End Property

        ''' <summary>Number of columns, the row-number column 0 included.</summary>
        Public Property Cols As Integer
            Get
                Return dgv.ColumnCount + 1
            End Get
            Set(ByVal value As Integer)
                value = Math.Max(1, value)
                If value = dgv.ColumnCount + 1 Then Return
                CloseCombo(True)
                quiet += 1
                Try
                    If value = 1 Then dgv.RowCount = 0
                    dgv.ColumnCount = value - 1
                Finally
                    quiet -= 1
                End Try
                FitRows()
            End Set
        End Property

        ' A DataGridView without columns can have no rows, so rows wait until there are columns.
        Private Sub FitRows()
            Dim n As Integer = If(dgv.ColumnCount > 0, nRows - 1, 0)
            If dgv.RowCount <> n Then
                If n < dgv.RowCount Then CloseCombo(True)
                quiet += 1
                Try
                    dgv.RowCount = n
                Finally
                    quiet -= 1
                End Try
            End If
            Renumber()
        End Sub

        Private Sub Renumber()
            If Not rowNumbers Then Return
            For i As Integer = 0 To dgv.RowCount - 1
                dgv.Rows(i).HeaderCell.Value = (i + 1).ToString
            Next
        End Sub

        Private Sub dgv_ColumnAdded(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs) Handles dgv.ColumnAdded
            e.Column.SortMode = DataGridViewColumnSortMode.NotSortable
            e.Column.Tag = New ColumnInfo
        End Sub

        ' ---- cells ----

        Public Function Cell(ByVal row As Integer, ByVal col As Integer) As GridCell
            Return New GridCell(Me, row, col)
        End Function

        Public Function Column(ByVal col As Integer) As GridColumn
            Return New GridColumn(Me, col)
        End Function

        ''' <summary>The current cell (row 0, col 0 when there is none).</summary>
        Public ReadOnly Property ActiveCell As GridCell
            Get
                Return New GridCell(Me, ActiveRow, ActiveCol)
            End Get
        End Property

        Public ReadOnly Property Selection As GridSelection
            Get
                Return New GridSelection(Me)
            End Get
        End Property

        Private ReadOnly Property ActiveRow As Integer
            Get
                If dgv.CurrentCell Is Nothing Then Return 0
                Return dgv.CurrentCell.RowIndex + 1
            End Get
        End Property

        Private ReadOnly Property ActiveCol As Integer
            Get
                If dgv.CurrentCell Is Nothing Then Return 0
                Return dgv.CurrentCell.ColumnIndex + 1
            End Get
        End Property

        ' Grid (row, col) to the DataGridView cell that holds it (header cells for row 0 / col 0).
        ' Nothing when (row, col) is outside the grid.
        Friend Function ViewCell(ByVal row As Integer, ByVal col As Integer) As DataGridViewCell
            If row < 0 OrElse col < 0 OrElse row > dgv.RowCount OrElse col > dgv.ColumnCount Then Return Nothing
            If row = 0 AndAlso col = 0 Then Return dgv.TopLeftHeaderCell
            If row = 0 Then Return dgv.Columns(col - 1).HeaderCell
            If col = 0 Then Return dgv.Rows(row - 1).HeaderCell
            Return dgv(col - 1, row - 1)
        End Function

        Friend Function InfoOf(ByVal col As Integer) As ColumnInfo
            If col = 0 Then Return col0
            If col < 0 OrElse col > dgv.ColumnCount Then Return New ColumnInfo
            Return CType(dgv.Columns(col - 1).Tag, ColumnInfo)
        End Function

        ' byUser: raise CellChange. A drop-down list open on the cell shows the new text.
        Friend Sub SetText(ByVal row As Integer, ByVal col As Integer, ByVal text As String, ByVal byUser As Boolean)
            If text Is Nothing Then text = ""
            If ViewCell(row, col) Is Nothing Then Return
            If row = 0 AndAlso col > 0 Then
                dgv.Columns(col - 1).HeaderText = text
            Else
                If Not byUser Then quiet += 1
                Try
                    ViewCell(row, col).Value = text
                Finally
                    If Not byUser Then quiet -= 1
                End Try
            End If
            If openCombo IsNot Nothing AndAlso row = comboRow AndAlso col = comboCol Then
                comboStart = text
                ShowText(openCombo, text)
            End If
        End Sub

        ' Captions and row numbers drawn plainly (no current-row arrow), centred.
        Private Sub dgv_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs) Handles dgv.CellPainting
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then Return
            Dim rc As Rectangle = e.CellBounds
            e.Graphics.FillRectangle(SystemBrushes.Control, rc)
            e.Graphics.DrawLine(SystemPens.ControlDark, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
            e.Graphics.DrawLine(SystemPens.ControlDark, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
            Dim s As String = If(e.Value Is Nothing, "", e.Value.ToString)
            TextRenderer.DrawText(e.Graphics, s, e.CellStyle.Font, rc, e.CellStyle.ForeColor, _
                TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            e.Handled = True
        End Sub

        Private Sub dgv_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgv.CellValueChanged
            If quiet > 0 OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            RaiseEvent CellChange(Me, New CellChangeEventArgs(e.RowIndex + 1, e.ColumnIndex + 1))
        End Sub

        ' ---- data ----

        ''' <summary>Shows the table: captions in row 0, values as text, one blank row at the end.</summary>
        Public Sub SetDataBinding(ByVal dt As DataTable)
            CloseCombo(False)
            table = dt
            quiet += 1
            Try
                dgv.RowCount = 0
                dgv.ColumnCount = 0
                nRows = 1
                If dt Is Nothing Then Return
                dgv.ColumnCount = dt.Columns.Count
                For c As Integer = 0 To dt.Columns.Count - 1
                    dgv.Columns(c).HeaderText = dt.Columns(c).ColumnName
                Next
                If dt.Columns.Count = 0 Then Return
                For Each dr As DataRow In dt.Rows
                    Dim vals(dt.Columns.Count - 1) As Object
                    For c As Integer = 0 To dt.Columns.Count - 1
                        vals(c) = If(IsDBNull(dr(c)), "", dr(c).ToString)
                    Next
                    dgv.Rows.Add(vals)
                Next
                dgv.Rows.Add()
                nRows = dt.Rows.Count + 2
            Finally
                quiet -= 1
                Renumber()
            End Try
        End Sub

        ''' <summary>The table last given to SetDataBinding; Nothing clears the grid.</summary>
        Public Property DataSource As Object
            Get
                Return table
            End Get
            Set(ByVal value As Object)
                SetDataBinding(TryCast(value, DataTable))
            End Set
        End Property

        ' ---- look ----

        ''' <summary>Kept; True repaints.</summary>
        Public Property AutoRedraw As Boolean
            Get
                Return redraw
            End Get
            Set(ByVal value As Boolean)
                ' AutoRedraw = False does not hold back painting in this stub: the inner
                ' DataGridView still redraws after each change. In FlexCell, False stops the grid
                ' from redrawing until AutoRedraw is set back to True.
                redraw = value
                If value Then dgv.Invalidate()
            End Set
        End Property

        ''' <summary>Kept only.</summary>
        Public Property DisplayFocusRect As Boolean = True

        ''' <summary>Bold captions and row numbers.</summary>
        Public Property BoldFixedCell As Boolean
            Get
                Return boldFixed
            End Get
            Set(ByVal value As Boolean)
                boldFixed = value
                SetFixedFont()
            End Set
        End Property

        ''' <summary>Column 0 shows 1, 2, 3... for the data rows.</summary>
        Public Property DisplayRowNumber As Boolean
            Get
                Return rowNumbers
            End Get
            Set(ByVal value As Boolean)
                rowNumbers = value
                If value Then
                    Renumber()
                Else
                    For Each r As DataGridViewRow In dgv.Rows
                        r.HeaderCell.Value = Nothing
                    Next
                End If
            End Set
        End Property

        ''' <summary>Font of the cells.</summary>
        Public Shadows Property DefaultFont As Font
            Get
                Return dgv.Font
            End Get
            Set(ByVal value As Font)
                dgv.Font = value
                SetFixedFont()
            End Set
        End Property

        Private Sub SetFixedFont()
            Dim f As Font = New Font(dgv.Font, If(boldFixed, FontStyle.Bold, FontStyle.Regular))
            dgv.ColumnHeadersDefaultCellStyle.Font = f
            dgv.RowHeadersDefaultCellStyle.Font = f
            dgv.ColumnHeadersHeight = f.Height + 8
            dgv.RowTemplate.Height = dgv.Font.Height + 8
        End Sub

        Public Property GridColor As Color
            Get
                Return dgv.GridColor
            End Get
            Set(ByVal value As Color)
                dgv.GridColor = value
            End Set
        End Property

        ''' <summary>Kept only.</summary>
        Public Property CheckedImage As Bitmap
        ''' <summary>Kept only.</summary>
        Public Property UncheckedImage As Bitmap

        ''' <summary>Where Enter moves: 0 next column, 1 next row.</summary>
        Public Property EnterKeyMoveTo As MoveToEnum = MoveToEnum.NextRow

        ' ---- keys and moving ----

        Private Sub dgv_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dgv.KeyUp
            OnKeyUp(e)
        End Sub

        Private Sub Editor_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs)
            OnKeyUp(e)
        End Sub

        Private Sub dgv_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles dgv.EditingControlShowing
            RemoveHandler e.Control.KeyUp, AddressOf Editor_KeyUp
            AddHandler e.Control.KeyUp, AddressOf Editor_KeyUp
        End Sub

        ' Enter: ends the edit and moves to the next row (or column, with EnterKeyMoveTo = 0).
        Friend Function EnterMove() As Boolean
            If dgv.CurrentCell Is Nothing Then Return False
            dgv.EndEdit()
            If EnterKeyMoveTo = MoveToEnum.NextCol Then
                MoveTo1(ActiveRow, NextCol(ActiveCol, 1), True)
            Else
                MoveTo1(ActiveRow + 1, ActiveCol, False)
            End If
            Return True
        End Function

        ' The next visible column after col (step 1) or before it (step -1); 0 if none.
        Private Function NextCol(ByVal col As Integer, ByVal stepBy As Integer) As Integer
            Dim c As Integer = col + stepBy
            Do While c >= 1 AndAlso c <= dgv.ColumnCount
                If dgv.Columns(c - 1).Visible Then Return c
                c += stepBy
            Loop
            Return 0
        End Function

        ' Mono keeps the current cell in a column that is hidden; move it on to a shown one.
        Friend Sub LeaveHidden()
            If dgv.CurrentCell Is Nothing OrElse dgv.CurrentCell.Visible Then Return
            Dim c As Integer = NextCol(ActiveCol, 1)
            If c = 0 Then c = NextCol(ActiveCol, -1)
            If c = 0 Then Return
            quiet += 1
            Try
                dgv.CurrentCell = dgv(c - 1, ActiveRow - 1)
            Finally
                quiet -= 1
            End Try
        End Sub

        ' Makes (row, col) current if it exists; wrap: past the last column go on in the next row.
        Private Sub MoveTo1(ByVal row As Integer, ByVal col As Integer, ByVal wrap As Boolean)
            If col = 0 AndAlso wrap Then
                row += 1
                col = NextCol(0, 1)
            End If
            If row < 1 OrElse row > dgv.RowCount OrElse col < 1 OrElse col > dgv.ColumnCount Then Return
            dgv.CurrentCell = dgv(col - 1, row - 1)
        End Sub

        ' ---- drop-down lists (CellType 1) ----

        ''' <summary>The drop-down list of the column.</summary>
        Public Function ComboBox(ByVal col As Integer) As FlexCell.ComboBox
            Dim cb As FlexCell.ComboBox = Nothing
            If Not combos.TryGetValue(col, cb) Then
                cb = New FlexCell.ComboBox
                cb.Owner = Me
                cb.Col = col
                cb.DropDownStyle = ComboBoxStyle.DropDown
                cb.Visible = False
                AddHandler cb.SelectedIndexChanged, AddressOf Combo_Picked
                AddHandler cb.Leave, AddressOf Combo_Leave
                AddHandler cb.KeyUp, AddressOf Editor_KeyUp
                dgv.Controls.Add(cb)
                combos(col) = cb
            End If
            Return cb
        End Function

        Private Function IsComboCell(ByVal row As Integer, ByVal col As Integer) As Boolean
            Return row >= 1 AndAlso col >= 1 AndAlso col <= dgv.ColumnCount AndAlso InfoOf(col).CellType = 1
        End Function

        ' Shows the column's list over the current cell when it is a list cell (or hides it).
        Friend Sub PlaceCombo(ByVal focus As Boolean)
            Dim r As Integer = ActiveRow
            Dim c As Integer = ActiveCol
            If openCombo IsNot Nothing AndAlso (r <> comboRow OrElse c <> comboCol) Then CloseCombo(True)
            If Not IsComboCell(r, c) Then
                CloseCombo(True)
                Return
            End If
            Dim rect As Rectangle = dgv.GetCellDisplayRectangle(c - 1, r - 1, False)
            If rect.Width <= 0 OrElse rect.Height <= 0 Then
                CloseCombo(True)
                Return
            End If
            Dim cb As FlexCell.ComboBox = ComboBox(c)
            If openCombo Is Nothing Then
                comboRow = r
                comboCol = c
                comboStart = Cell(r, c).Text
                cb.MaxLength = InfoOf(c).MaxLength
                cb.Font = dgv.Font
                ShowText(cb, comboStart)
                openCombo = cb
            End If
            cb.Bounds = rect
            cb.Visible = True
            cb.BringToFront()
            If focus AndAlso Not cb.Focused Then
                cb.Focus()
                cb.SelectAll()
            End If
        End Sub

        ' Puts typed text into the cell (commit) and hides the list.
        Private Sub CloseCombo(ByVal commit As Boolean)
            If openCombo Is Nothing Then Return
            Dim cb As FlexCell.ComboBox = openCombo
            openCombo = Nothing
            If commit AndAlso cb.Text <> comboStart AndAlso comboRow <= dgv.RowCount AndAlso comboCol <= dgv.ColumnCount Then
                SetText(comboRow, comboCol, cb.Text, True)
            End If
            If cb.Focused Then dgv.Focus()
            cb.Visible = False
        End Sub

        ' Text into the list without it counting as a pick.
        Private Sub ShowText(ByVal cb As FlexCell.ComboBox, ByVal s As String)
            settingCombo = True
            Try
                If cb.FindStringExact(s) < 0 Then cb.SelectedIndex = -1
                cb.Text = s
            Finally
                settingCombo = False
            End Try
        End Sub

        ' The user picked an item (mouse, or arrow keys in the list).
        Private Sub Combo_Picked(ByVal sender As Object, ByVal e As EventArgs)
            Dim cb As FlexCell.ComboBox = CType(sender, FlexCell.ComboBox)
            If settingCombo OrElse cb IsNot openCombo OrElse cb.SelectedIndex < 0 Then Return
            Dim s As String = cb.GetItemText(cb.Items(cb.SelectedIndex))
            comboStart = s
            SetText(comboRow, comboCol, s, True)
            RaiseEvent ComboClick(Me, New ComboClickEventArgs(cb.Col))
            ' The list box sets its own text after this event; show the cell's text again then.
            BeginInvoke(New MethodInvoker(AddressOf SyncCombo))
        End Sub

        Private Sub SyncCombo()
            If openCombo Is Nothing Then Return
            comboStart = Cell(comboRow, comboCol).Text
            If openCombo.Text <> comboStart Then ShowText(openCombo, comboStart)
        End Sub

        Private Sub Combo_Leave(ByVal sender As Object, ByVal e As EventArgs)
            If sender Is openCombo AndAlso Not openCombo.DroppedDown Then CloseCombo(True)
        End Sub

        ' Keys in an open list that act as in the grid.
        Friend Function ComboKey(ByVal cb As FlexCell.ComboBox, ByVal keyData As Keys) As Boolean
            If cb IsNot openCombo Then Return False
            Dim r As Integer = comboRow
            Dim c As Integer = comboCol
            Select Case keyData
                Case Keys.Enter
                    CloseCombo(True)
                    dgv.Focus()
                    If EnterKeyMoveTo = MoveToEnum.NextCol Then
                        MoveTo1(r, NextCol(c, 1), True)
                    Else
                        MoveTo1(r + 1, c, False)
                    End If
                Case Keys.Tab
                    CloseCombo(True)
                    dgv.Focus()
                    MoveTo1(r, NextCol(c, 1), True)
                Case Keys.Down, Keys.Up
                    CloseCombo(True)
                    dgv.Focus()
                    MoveTo1(If(keyData = Keys.Down, r + 1, r - 1), c, False)
                Case Keys.Escape
                    ShowText(cb, comboStart)
                    CloseCombo(False)
                    dgv.Focus()
                Case Else
                    Return False
            End Select
            PlaceCombo(True)
            Return True
        End Function

        Private Sub dgv_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgv.CurrentCellChanged
            Dim r As Integer = ActiveRow
            Dim hadFocus As Boolean = dgv.Focused OrElse (openCombo IsNot Nothing AndAlso openCombo.Focused)
            If openCombo IsNot Nothing AndAlso (r <> comboRow OrElse ActiveCol <> comboCol) Then CloseCombo(True)
            If quiet > 0 Then
                lastRow = 0
            ElseIf r > 0 AndAlso r <> lastRow Then
                lastRow = r
                RaiseEvent EnterRow(Me, New EnterRowEventArgs(r))
            End If
            PlaceCombo(hadFocus)
        End Sub

        Private Sub dgv_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgv.CellClick
            If IsComboCell(e.RowIndex + 1, e.ColumnIndex + 1) Then PlaceCombo(True)
        End Sub

        Private Sub dgv_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles dgv.CellBeginEdit
            ' List cells are edited in their drop-down list.
            If IsComboCell(e.RowIndex + 1, e.ColumnIndex + 1) Then
                e.Cancel = True
                PlaceCombo(True)
            End If
        End Sub

        Private Sub dgv_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles dgv.Enter
            If openCombo IsNot Nothing Then PlaceCombo(True)
        End Sub

        ' The list follows its cell when the grid scrolls or changes size.
        Private Sub dgv_Layout(ByVal sender As Object, ByVal e As EventArgs) Handles dgv.Scroll, dgv.ColumnWidthChanged, dgv.RowHeadersWidthChanged, dgv.SizeChanged
            If IsComboCell(ActiveRow, ActiveCol) Then PlaceCombo(openCombo IsNot Nothing AndAlso openCombo.Focused)
        End Sub

        ' ---- clipboard ----

        ' The selected block as text (hidden columns left out); clear: empty the selected cells.
        Friend Function SelectedText(ByVal clear As Boolean) As String
            Dim r1 As Integer = Integer.MaxValue, r2 As Integer = -1
            Dim c1 As Integer = Integer.MaxValue, c2 As Integer = -1
            For Each dc As DataGridViewCell In dgv.SelectedCells
                r1 = Math.Min(r1, dc.RowIndex)
                r2 = Math.Max(r2, dc.RowIndex)
                c1 = Math.Min(c1, dc.ColumnIndex)
                c2 = Math.Max(c2, dc.ColumnIndex)
            Next
            If r2 < 0 Then
                If dgv.CurrentCell Is Nothing Then Return ""
                r1 = dgv.CurrentCell.RowIndex
                r2 = r1
                c1 = dgv.CurrentCell.ColumnIndex
                c2 = c1
            End If
            Dim sb As New System.Text.StringBuilder
            For r As Integer = r1 To r2
                If r > r1 Then sb.Append(vbCrLf)
                Dim first As Boolean = True
                For c As Integer = c1 To c2
                    If Not dgv.Columns(c).Visible Then Continue For
                    If Not first Then sb.Append(vbTab)
                    first = False
                    Dim dc As DataGridViewCell = dgv(c, r)
                    If dc.Selected OrElse dc Is dgv.CurrentCell Then
                        sb.Append(Cell(r + 1, c + 1).Text)
                        If clear AndAlso Cell(r + 1, c + 1).Text <> "" Then SetText(r + 1, c + 1, "", True)
                    End If
                Next
            Next
            Return sb.ToString
        End Function

        Friend Sub Paste(ByVal s As String)
            If dgv.CurrentCell Is Nothing Then Return
            CloseCombo(True)
            Dim lines() As String = s.Replace(vbCrLf, vbLf).Split(CChar(vbLf))
            Dim n As Integer = lines.Length
            If n > 0 AndAlso lines(n - 1) = "" Then n -= 1
            Dim r As Integer = ActiveRow
            For i As Integer = 0 To n - 1
                If r > dgv.RowCount Then Exit For
                Dim c As Integer = ActiveCol
                For Each part As String In lines(i).Split(CChar(vbTab))
                    If c < 1 Then Exit For
                    SetText(r, c, part, True)
                    c = NextCol(c, 1)
                Next
                r += 1
            Next
            PlaceCombo(False)
        End Sub

        ' ---- printing ----

        Public Sub Print()
            NeedPrinter()
            doc.Print()
        End Sub

        Public Sub PrintPreview()
            NeedPrinter()
            ' Mono's preview leaves its own print controller on the document: Print needs it back.
            Dim controller As System.Drawing.Printing.PrintController = doc.PrintController
            Using dlg As New PrintPreviewDialog
                dlg.Document = doc
                dlg.ShowDialog(FindForm)
            End Using
            doc.PrintController = controller
        End Sub

        Public Sub ShowPageSetupDialog()
            NeedPrinter()
            Using dlg As New PageSetupDialog
                dlg.Document = doc
                dlg.ShowDialog(FindForm)
            End Using
        End Sub

        ' Without a printer Mono's preview shows an empty page and a message box of its own, so
        ' the caller gets the error instead.
        Private Sub NeedPrinter()
            If System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count = 0 Then
                Throw New System.Drawing.Printing.InvalidPrinterException(doc.PrinterSettings)
            End If
        End Sub

        Private Sub doc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles doc.BeginPrint
            printRow = 0
        End Sub

        ' Captions on every page, then as many rows as fit; columns as wide as on screen.
        Private Sub doc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles doc.PrintPage
            Dim cols As New List(Of Integer)
            If dgv.RowHeadersVisible Then cols.Add(0)
            For c As Integer = 1 To dgv.ColumnCount
                If dgv.Columns(c - 1).Visible Then cols.Add(c)
            Next
            ' Mono places text in the surface's own units whatever the page unit, and a printer's
            ' are points, so a printed page is drawn in points (the preview's are its pixels).
            If Not doc.PrintController.IsPreview Then e.Graphics.PageUnit = GraphicsUnit.Point
            Dim y As Integer = e.MarginBounds.Top
            y = PrintLine(e, 0, cols, y, dgv.ColumnHeadersHeight)
            Dim first As Integer = printRow
            Do While printRow < dgv.RowCount
                Dim h As Integer = dgv.Rows(printRow).Height
                If y + h > e.MarginBounds.Bottom AndAlso printRow > first Then Exit Do
                y = PrintLine(e, printRow + 1, cols, y, h)
                printRow += 1
            Loop
            e.HasMorePages = printRow < dgv.RowCount
        End Sub

        Private Function PrintLine(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal row As Integer, ByVal cols As List(Of Integer), ByVal y As Integer, ByVal h As Integer) As Integer
            Dim x As Integer = e.MarginBounds.Left
            Dim k As Single = If(e.Graphics.PageUnit = GraphicsUnit.Point, 0.72F, 1)
            Using pen As New Pen(Color.Black)
                For Each c As Integer In cols
                    Dim w As Integer = If(c = 0, dgv.RowHeadersWidth, dgv.Columns(c - 1).Width)
                    Dim rc As New RectangleF(x * k, y * k, w * k, h * k)
                    Dim vc As DataGridViewCell = ViewCell(row, c)
                    Dim f As Font = If(vc.Style.Font, dgv.Font)
                    Dim fore As Color = If(vc.Style.ForeColor.IsEmpty, Color.Black, vc.Style.ForeColor)
                    Dim sf As New StringFormat
                    sf.LineAlignment = StringAlignment.Center
                    sf.Trimming = StringTrimming.EllipsisCharacter
                    sf.FormatFlags = StringFormatFlags.NoWrap
                    If row = 0 OrElse c = 0 Then
                        e.Graphics.FillRectangle(Brushes.Gainsboro, rc)
                        sf.Alignment = StringAlignment.Center
                        If boldFixed Then f = New Font(dgv.Font, FontStyle.Bold)
                    ElseIf InfoOf(c).Alignment = AlignmentEnum.CenterCenter Then
                        sf.Alignment = StringAlignment.Center
                    ElseIf InfoOf(c).Alignment = AlignmentEnum.RightCenter Then
                        sf.Alignment = StringAlignment.Far
                    End If
                    Dim s As String = Cell(row, c).Text
                    If e.Graphics.MeasureString(s, f).Width > rc.Width - 4 * k Then sf.Alignment = StringAlignment.Near
                    Using b As New SolidBrush(fore)
                        e.Graphics.DrawString(s, f, b, New RectangleF(rc.X + 2 * k, rc.Y, rc.Width - 4 * k, rc.Height), sf)
                    End Using
                    e.Graphics.DrawRectangle(pen, rc.X, rc.Y, rc.Width, rc.Height)
                    x += w
                Next
            End Using
            Return y + h
        End Function
    End Class
End Namespace
