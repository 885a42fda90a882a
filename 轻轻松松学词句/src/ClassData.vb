''' <summary>
''' 日程表的日期列：单元格保存从 dataTable.txt 读入的字符串，编辑时用日期选择框，
''' 编辑结束后写回短日期字符串，供 ModSave 保存。
''' </summary>
Public Class ClassData

    ''' <summary>
    ''' Every cell this column creates is a clone of a CalendarCell template, so the schedule's date
    ''' column edits through the date picker.
    ''' </summary>
    Public Class CalendarColumn
        Inherits DataGridViewColumn

        Public Sub New()
            MyBase.New(New CalendarCell())
        End Sub
    End Class

    Public Class CalendarCell
        Inherits DataGridViewTextBoxCell

        ''' <summary>
        ''' The grid calls this when an edit begins, after it has created or reused the control type
        ''' returned by EditType.
        ''' </summary>
        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
            'Mono 的文本框单元格会在这里把编辑控件换成文本框，所以只在 .NET 上调用基类
            If Type.GetType("Mono.Runtime") Is Nothing Then MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            ' The cast holds because EditType names CalendarEditingControl.
            Dim ctl As CalendarEditingControl = CType(DataGridView.EditingControl, CalendarEditingControl)
            '单元格里是文件中的字符串，读不出日期时用今天
            Dim datT As Date
            ' The cell holds text from the file. A cell with a short date string opens the picker
            ' on that date, while an empty cell or text that isn't a date opens it on today.
            If Not Date.TryParse(CStr(Me.Value), datT) Then datT = Now
            ctl.Value = datT
        End Sub

        Public Overrides ReadOnly Property EditType() As Type
            Get
                Return GetType(CalendarEditingControl)
            End Get
        End Property
    End Class

    Public Class CalendarEditingControl
        Inherits DateTimePicker
        Implements IDataGridViewEditingControl

        Dim dataGridViewControl As DataGridView
        ''' <summary>
        ''' Set by OnValueChanged; the grid reads and resets it through EditingControlValueChanged.
        ''' </summary>
        Dim valueIsChanged As Boolean = False
        Dim rowIndexNum As Integer

        ''' <summary>
        ''' The short format makes the picker show the same text that EditingControlFormattedValue
        ''' hands back to the cell.
        ''' </summary>
        Public Sub New()
            Me.Format = DateTimePickerFormat.Short
        End Sub

        Public Property EditingControlFormattedValue() As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
            Get
                ' The cell receives the date as a short date string in the current culture, not as
                ' a Date, so the saved file holds text.
                Return Me.Value.ToShortDateString()
            End Get
            Set(ByVal value As Object)
                Dim datT As Date
                ' Text that doesn't parse as a date leaves the picker's current value unchanged.
                If Date.TryParse(CStr(value), datT) Then Me.Value = datT
            End Set
        End Property

        Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
            Return Me.Value.ToShortDateString()
        End Function

        Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
            Me.Font = dataGridViewCellStyle.Font
            Me.CalendarForeColor = dataGridViewCellStyle.ForeColor
            Me.CalendarMonthBackground = dataGridViewCellStyle.BackColor
        End Sub

        Public Property EditingControlRowIndex() As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
            Get
                Return rowIndexNum
            End Get
            Set(ByVal value As Integer)
                rowIndexNum = value
            End Set
        End Property

        Public Function EditingControlWantsInputKey(ByVal key As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
            '日期选择框自己处理方向键和翻页键
            Select Case key And Keys.KeyCode
                ' The picker keeps these keys for moving between date parts and paging.
                Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp
                    Return True
                Case Else
                    ' Any other key stays with the picker only when the grid does not want it.
                    Return Not dataGridViewWantsInputKey
            End Select
        End Function

        Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
        End Sub

        ''' <summary>
        ''' A changed date doesn't change the control's size, so the grid has no need to move it.
        ''' </summary>
        Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
            Get
                Return False
            End Get
        End Property

        Public Property EditingControlDataGridView() As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
            Get
                Return dataGridViewControl
            End Get
            Set(ByVal value As DataGridView)
                dataGridViewControl = value
            End Set
        End Property

        Public Property EditingControlValueChanged() As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
            Get
                Return valueIsChanged
            End Get
            Set(ByVal value As Boolean)
                valueIsChanged = value
            End Set
        End Property

        Public ReadOnly Property EditingPanelCursor() As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
            Get
                Return MyBase.Cursor
            End Get
        End Property

        Protected Overrides Sub OnValueChanged(ByVal eventargs As EventArgs)
            '通知表格单元格已改动，保存前结束编辑时才会写回
            valueIsChanged = True
            ' Marking the cell dirty makes the grid treat it as changed, so the formatted value is
            ' committed when the edit ends. The null check covers a change made before the grid is
            ' attached.
            If dataGridViewControl IsNot Nothing Then dataGridViewControl.NotifyCurrentCellDirty(True)
            MyBase.OnValueChanged(eventargs)
        End Sub
    End Class

End Class
