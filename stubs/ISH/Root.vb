' Stand-in for the host: the host's root library (namespace ISH) - error log, published property values,
' the themed grid / list view / tool strip, the theme colours and the selection list type.
Imports System.Diagnostics

Namespace ISH

    ''' <summary>Error and warning output of the host: errors in a message box, warnings as a trace line.</summary>
    Public Class LogHandler

        Public Shared Sub ShowError(source As Type, message As String, ex As Exception)
            ShowError(source, message, If(source Is Nothing, "Fehler", source.Name), ex)
        End Sub

        Public Shared Sub ShowError(source As Type, message As String, caption As String, ex As Exception)
            Dim text As String = message
            If ex IsNot Nothing Then text &= vbCrLf & vbCrLf & ex.Message
            Trace.WriteLine("ERROR " & If(source Is Nothing, "", source.FullName) & ": " & text.Replace(vbCrLf, " "))
            MsgBox(text, MsgBoxStyle.Critical, caption)
        End Sub

        Public Shared Sub LogWarn(source As Type, message As String)
            Dim line As String = "WARN " & If(source Is Nothing, "", source.FullName) & ": " & message
            Console.Error.WriteLine(line)
            Trace.WriteLine(line)
        End Sub

    End Class

    ''' <summary>One value a data provider publishes for a drawing element.</summary>
    Public Class PropertyValue

        Public ReadOnly Property Name As String
        Public ReadOnly Property Value As Object
        Public ReadOnly Property DisplayName As String
        Public ReadOnly Property Category As String
        Public ReadOnly Property TypeName As String

        ''' <param name="unused">never passed by the callers</param>
        Public Sub New(name As String, value As Object, displayName As String, category As String,
                       Optional unused As Object = Nothing, Optional typeName As String = Nothing)
            Me.Name = name
            Me.Value = value
            Me.DisplayName = displayName
            Me.Category = category
            Me.TypeName = typeName
        End Sub

        Public Overrides Function ToString() As String
            Return DisplayName & ": " & Convert.ToString(Value)
        End Function

    End Class

    Public Class ISH_DataGridView
        Inherits DataGridView

        Public Sub New()
            RowTemplate = New StyledRow()
        End Sub

        ''' <summary>A row's inherited style as on .NET: the grid's DefaultCellStyle (its Font falling back to the grid's Font)
        ''' with the row's own DefaultCellStyle over it (Mono gives the row's own style alone). The template's own style stays
        ''' unset: Mono's rows would share it.</summary>
        Private Class StyledRow
            Inherits DataGridViewRow

            Public Overrides ReadOnly Property InheritedStyle As DataGridViewCellStyle
                Get
                    If DataGridView Is Nothing OrElse Index < 0 Then Return MyBase.InheritedStyle
                    Dim style As New DataGridViewCellStyle(DataGridView.DefaultCellStyle)
                    If style.Font Is Nothing Then style.Font = DataGridView.Font
                    If HasDefaultCellStyle Then style.ApplyStyle(DefaultCellStyle)
                    Return style
                End Get
            End Property
        End Class

        ''' <summary>The drag events get the KeyState that .NET gives (modifier keys and mouse buttons held; Mono's drags
        ''' give 0), and the Effect their handlers set goes back to the drag.</summary>
        Protected Overrides Sub OnDragEnter(e As DragEventArgs)
            WithKeyState(e, AddressOf MyBase.OnDragEnter)
        End Sub

        Protected Overrides Sub OnDragOver(e As DragEventArgs)
            WithKeyState(e, AddressOf MyBase.OnDragOver)
        End Sub

        Protected Overrides Sub OnDragDrop(e As DragEventArgs)
            WithKeyState(e, AddressOf MyBase.OnDragDrop)
        End Sub

        Private Shared Sub WithKeyState(e As DragEventArgs, raise As Action(Of DragEventArgs))
            If e.KeyState <> 0 Then raise(e) : Return
            Dim state As Integer = 0
            If (Control.MouseButtons And Windows.Forms.MouseButtons.Left) <> 0 Then state = state Or 1
            If (Control.MouseButtons And Windows.Forms.MouseButtons.Right) <> 0 Then state = state Or 2
            If (Control.ModifierKeys And Keys.Shift) <> 0 Then state = state Or 4
            If (Control.ModifierKeys And Keys.Control) <> 0 Then state = state Or 8
            If (Control.MouseButtons And Windows.Forms.MouseButtons.Middle) <> 0 Then state = state Or 16
            If (Control.ModifierKeys And Keys.Alt) <> 0 Then state = state Or 32
            Dim args As New DragEventArgs(e.Data, state, e.X, e.Y, e.AllowedEffect, e.Effect)
            raise(args)
            e.Effect = args.Effect
        End Sub

        ''' <summary>Check box and combo box columns get the cells below, which format and parse as .NET's do.</summary>
        Protected Overrides Sub OnColumnAdded(e As DataGridViewColumnEventArgs)
            If e.Column.CellTemplate IsNot Nothing Then
                If e.Column.CellTemplate.GetType() Is GetType(DataGridViewCheckBoxCell) Then e.Column.CellTemplate = New TwoStateCheckBoxCell()
                If e.Column.CellTemplate.GetType() Is GetType(DataGridViewComboBoxCell) Then e.Column.CellTemplate = New ListComboBoxCell()
            End If
            MyBase.OnColumnAdded(e)
        End Sub

        ''' <summary>A two-state check box formats DBNull as False, as on .NET (Mono gives DBNull).</summary>
        Private Class TwoStateCheckBoxCell
            Inherits DataGridViewCheckBoxCell

            Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle,
                    valueTypeConverter As ComponentModel.TypeConverter, formattedValueTypeConverter As ComponentModel.TypeConverter,
                    context As DataGridViewDataErrorContexts) As Object
                If IsDBNull(value) AndAlso Not ThreeState Then Return False
                Return MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
            End Function
        End Class

        ''' <summary>A combo box cell as on .NET: it shows the DisplayMember text of its value, stores a picked text as its
        ''' ValueMember value, opens on its own item and lists the column's DataSource of the moment (Mono shows and parses the
        ''' value itself, opens on the first item and keeps the DataSource each cell was made with).</summary>
        Private Class ListComboBoxCell
            Inherits DataGridViewComboBoxCell

            Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle,
                    valueTypeConverter As ComponentModel.TypeConverter, formattedValueTypeConverter As ComponentModel.TypeConverter,
                    context As DataGridViewDataErrorContexts) As Object
                TakeColumnList()
                Return MyBase.GetFormattedValue(If(Find(value, ValueMember, DisplayMember), value), rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
            End Function

            Public Overrides Function ParseFormattedValue(formattedValue As Object, cellStyle As DataGridViewCellStyle,
                    formattedValueTypeConverter As ComponentModel.TypeConverter, valueTypeConverter As ComponentModel.TypeConverter) As Object
                TakeColumnList()
                Return If(Find(formattedValue, DisplayMember, ValueMember), MyBase.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter))
            End Function

            Public Overrides Sub InitializeEditingControl(rowIndex As Integer, initialFormattedValue As Object, dataGridViewCellStyle As DataGridViewCellStyle)
                TakeColumnList()
                MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
                Dim box As ComboBox = CType(DataGridView.EditingControl, ComboBox)
                box.SelectedIndex = box.FindStringExact(CStr(initialFormattedValue))
            End Sub

            ''' <summary>The column's list, as .NET gives it to each of the column's cells.</summary>
            Private Sub TakeColumnList()
                Dim column As DataGridViewComboBoxColumn = TryCast(OwningColumn, DataGridViewComboBoxColumn)
                If column Is Nothing Then Return
                DataSource = column.DataSource
                DisplayMember = column.DisplayMember
                ValueMember = column.ValueMember
            End Sub

            ''' <summary>The toMember value of the first list item whose fromMember value reads as key (Nothing: none).</summary>
            Private Function Find(key As Object, fromMember As String, toMember As String) As Object
                If key Is Nothing OrElse DataSource Is Nothing Then Return Nothing
                For Each item As Object In CType(ListBindingHelper.GetList(DataSource), IEnumerable)
                    Dim props As ComponentModel.PropertyDescriptorCollection = ComponentModel.TypeDescriptor.GetProperties(item)
                    If props.Find(fromMember, True).GetValue(item).ToString() = key.ToString() Then Return props.Find(toMember, True).GetValue(item)
                Next
                Return Nothing
            End Function
        End Class

        Private m_Validated As DataGridViewCellEventArgs

        ''' <summary>An edit's CellValidated comes once its value is stored, as on .NET (Mono raises it before storing the
        ''' value; its EndEdit then stores it and raises CellEndEdit).</summary>
        Protected Overrides Sub OnCellValidated(e As DataGridViewCellEventArgs)
            If IsCurrentCellInEditMode Then m_Validated = e Else MyBase.OnCellValidated(e)
        End Sub

        Protected Overrides Sub OnCellEndEdit(e As DataGridViewCellEventArgs)
            If m_Validated IsNot Nothing Then MyBase.OnCellValidated(m_Validated)
            m_Validated = Nothing
            MyBase.OnCellEndEdit(e)
        End Sub

        ''' <summary>A column whose DataPropertyName the bound list gains after binding shows its values at once, as on .NET
        ''' (Mono maps columns to the list's properties only when binding, and asks the grid for the other columns' values).</summary>
        Protected Overrides Sub OnCellValueNeeded(e As DataGridViewCellValueEventArgs)
            Dim item As Object = Rows(e.RowIndex).DataBoundItem
            Dim name As String = Columns(e.ColumnIndex).DataPropertyName
            If item IsNot Nothing AndAlso name <> "" Then
                Dim prop As ComponentModel.PropertyDescriptor = ComponentModel.TypeDescriptor.GetProperties(item).Find(name, True)
                If prop IsNot Nothing Then e.Value = prop.GetValue(item)
            End If
            MyBase.OnCellValueNeeded(e)
        End Sub

        ''' <summary>Removing a bound row deletes its DataRow, as the host's grid does on .NET (Mono drops only the grid row;
        ''' Mono's own list-change and Delete-key paths do not come through Remove).</summary>
        Protected Overrides Function CreateRowsInstance() As DataGridViewRowCollection
            Return New BoundRowCollection(Me)
        End Function

        Private Class BoundRowCollection
            Inherits DataGridViewRowCollection

            Public Sub New(grid As DataGridView)
                MyBase.New(grid)
            End Sub

            Public Overrides Sub Remove(row As DataGridViewRow)
                Dim item As DataRowView = TryCast(row.DataBoundItem, DataRowView)
                If item IsNot Nothing AndAlso (item.Row.RowState And (DataRowState.Deleted Or DataRowState.Detached)) = 0 Then item.Delete()
                If Contains(row) Then MyBase.Remove(row)
            End Sub
        End Class

        ''' <summary>Mono's OnMouseDown / OnMouseClick is handling a right click.</summary>
        Private m_RightClick As Boolean
        ''' <summary>Mono's OnMouseDown has reached the right-clicked cell: from there it changes no selection.</summary>
        Private m_KeepSelection As Boolean

        ''' <summary>A right click keeps the current cell and the selection and starts no edit, as the host's grid does on .NET
        ''' (Mono makes the clicked cell current and the only one selected, and edits it when it was current already).</summary>
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            m_RightClick = e.Button = MouseButtons.Right
            MyBase.OnMouseDown(e)
            m_RightClick = False
            m_KeepSelection = False
        End Sub

        Protected Overrides Function SetCurrentCellAddressCore(columnIndex As Integer, rowIndex As Integer, setAnchorCellAddress As Boolean, validateCurrentCell As Boolean, throughMouseClick As Boolean) As Boolean
            ' Only Mono's OnMouseDown passes throughMouseClick, after the MouseDown handlers have run.
            If throughMouseClick AndAlso m_RightClick Then m_KeepSelection = True : Return True
            Return MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick)
        End Function

        Protected Overrides Sub SetSelectedCellCore(columnIndex As Integer, rowIndex As Integer, selected As Boolean)
            If Not m_KeepSelection Then MyBase.SetSelectedCellCore(columnIndex, rowIndex, selected)
        End Sub

        Protected Overrides Sub SetSelectedRowCore(rowIndex As Integer, selected As Boolean)
            If Not m_KeepSelection Then MyBase.SetSelectedRowCore(rowIndex, selected)
        End Sub

        ''' <summary>A right click is no content click (Mono's would tick a check box), as on .NET.</summary>
        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            m_RightClick = e.Button = MouseButtons.Right
            MyBase.OnMouseClick(e)
            m_RightClick = False
        End Sub

        Protected Overrides Sub OnCellContentClick(e As DataGridViewCellEventArgs)
            If Not m_RightClick Then MyBase.OnCellContentClick(e)
        End Sub

        ''' <summary>A right click in a cell shows the cell's context menu, else its column's, its row's or the grid's, as .NET's
        ''' grid does (Mono's shows only the grid's).</summary>
        Protected Overrides Sub WndProc(ByRef m As Message)
            If m.Msg = &H7B Then ' WM_CONTEXTMENU, at a point on the screen
                Dim p As Point = PointToClient(New Point(m.LParam.ToInt32() And &HFFFF, m.LParam.ToInt32() >> 16))
                Dim hit As HitTestInfo = HitTest(p.X, p.Y)
                If hit.Type = DataGridViewHitTestType.Cell Then
                    Dim c As DataGridViewCell = Rows(hit.RowIndex).Cells(hit.ColumnIndex)
                    Dim menu As ContextMenuStrip = If(c.ContextMenuStrip, If(c.OwningColumn.ContextMenuStrip, If(c.OwningRow.ContextMenuStrip, ContextMenuStrip)))
                    If menu IsNot Nothing Then
                        menu.Show(Me, p)
                        Return
                    End If
                End If
            End If
            MyBase.WndProc(m)
        End Sub
    End Class

    Public Class ISH_ListView
        Inherits ListView
    End Class

    Public Class ISHToolStrip
        Inherits ToolStrip

        Public Sub New()
            MyBase.New(New ToolStripItem() {})
        End Sub
    End Class

End Namespace

Namespace ISH.ISH_Theming

    Public Class Theming

        Public Shared ReadOnly Property CurrentTheme As New ThemeColors()

    End Class

    Public Class ThemeColors
        Public Property AccentColor As Color = Color.FromArgb(0, 102, 153)
        Public Property InfoColor As Color = Color.FromArgb(255, 255, 225)
    End Class

End Namespace

Namespace ISH.ISHCollections

    ''' <summary>The list of selected drawing elements (ISHGBase) handed to the plug-in.</summary>
    Public Class ISHHashArrayList
        Inherits ArrayList
    End Class

End Namespace
