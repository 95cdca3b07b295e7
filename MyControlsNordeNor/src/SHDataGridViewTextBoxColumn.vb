Imports System.ComponentModel

''' <summary>
''' DataGridView text column whose cells are edited in a RaldeVan set up from the column's
''' InputType, AllowNegative, AllowNull and Separator.
''' </summary>
Public Class SHDataGridViewTextBoxColumn
    Inherits DataGridViewTextBoxColumn

    ''' <summary>
    ''' The column only stores these four settings. The cell copies them into the editing control
    ''' each time an edit starts, so a change affects the next edit, not the one in progress.
    ''' </summary>
    Private mInputType As RaldeVan.Inputs
    Private mAllowNegativeNumber As Boolean
    Private mAllowNull As Boolean
    Private mSeparator As Boolean

    ''' <summary>
    ''' Setting CellTemplate means every new cell in this column is an SHDataGridViewTextBoxCell,
    ''' whose EditType sends editing to SHDataGridViewEditingControl.
    ''' </summary>
    Public Sub New()
        Me.CellTemplate = New SHDataGridViewTextBoxCell()
    End Sub

    <Category("Custom"), Description("Property for InputType validation set by the user")> _
    Public Property InputType() As RaldeVan.Inputs
        Get
            Return mInputType
        End Get
        Set(ByVal value As RaldeVan.Inputs)
            mInputType = value
        End Set
    End Property

    <Category("Custom"), Description("Allow To Enter Negative Numbers")> _
    Public Property AllowNegative() As Boolean
        Get
            Return mAllowNegativeNumber
        End Get
        Set(ByVal value As Boolean)
            mAllowNegativeNumber = value
        End Set
    End Property

    <Category("Custom"), Description("Allow Null Value In TextBox")> _
    Public Property AllowNull() As Boolean
        Get
            Return mAllowNull
        End Get
        Set(ByVal value As Boolean)
            mAllowNull = value
        End Set
    End Property

    <Category("Custom"), Description("Property For Thousand Separator ")> _
    Public Property Separator() As Boolean
        Get
            Return mSeparator
        End Get
        Set(ByVal value As Boolean)
            mSeparator = value
        End Set
    End Property
End Class

''' <summary>
''' Cell of SHDataGridViewTextBoxColumn, edited in an SHDataGridViewEditingControl.
''' </summary>
Public Class SHDataGridViewTextBoxCell
    Inherits DataGridViewTextBoxCell

    ''' <summary>
    ''' The grid uses an instance of this type as its EditingControl. InitializeEditingControl casts
    ''' that control back to this type.
    ''' </summary>
    Public Overrides ReadOnly Property EditType() As Type
        Get
            Return GetType(SHDataGridViewEditingControl)
        End Get
    End Property

    ''' <summary>
    ''' MyBase is not called: under Mono it swaps the grid's editing control for a plain
    ''' DataGridViewTextBoxEditingControl. The column's settings and the cell's value are copied
    ''' into the RaldeVan here.
    ''' </summary>
    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        Dim ctl As SHDataGridViewEditingControl = CType(Me.DataGridView.EditingControl, SHDataGridViewEditingControl)
        ' CType needs the owning column to be an SHDataGridViewTextBoxColumn; any other column
        ' type throws InvalidCastException here.
        Dim col As SHDataGridViewTextBoxColumn = CType(Me.OwningColumn, SHDataGridViewTextBoxColumn)
        ctl.InputType = col.InputType
        ctl.AllowNegative = col.AllowNegative
        ctl.AllowNull = col.AllowNull
        ctl.Separator = col.Separator
        ' Only the font of the cell style reaches the box, because ApplyCellStyleToEditingControl
        ' copies nothing else.
        ctl.ApplyCellStyleToEditingControl(dataGridViewCellStyle)
        ' The raw cell value is read instead of initialFormattedValue. Convert.ToString turns
        ' Nothing or DBNull into an empty string. A changed text runs OnTextChanged below.
        ctl.Text = Convert.ToString(Me.GetValue(rowIndex))
    End Sub
End Class

''' <summary>
''' RaldeVan that edits a cell of SHDataGridViewTextBoxColumn. The committed value is its Text.
''' </summary>
Public Class SHDataGridViewEditingControl
    Inherits RaldeVan
    Implements IDataGridViewEditingControl

    Private mDataGridView As DataGridView
    Private mRowIndex As Integer
    ''' <summary>
    ''' Set on every text change. The grid reads it and resets it through
    ''' EditingControlValueChanged.
    ''' </summary>
    Private mValueChanged As Boolean

    Public Property EditingControlDataGridView() As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return mDataGridView
        End Get
        Set(ByVal value As DataGridView)
            mDataGridView = value
        End Set
    End Property

    ''' <summary>
    ''' Text here is the RaldeVan getter, which strips thousands separators. A box showing "1,234"
    ''' therefore gives the grid "1234".
    ''' </summary>
    Public Property EditingControlFormattedValue() As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            Return Me.Text
        End Get
        Set(ByVal value As Object)
            Me.Text = Convert.ToString(value)
        End Set
    End Property

    Public Property EditingControlRowIndex() As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return mRowIndex
        End Get
        Set(ByVal value As Integer)
            mRowIndex = value
        End Set
    End Property

    Public Property EditingControlValueChanged() As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return mValueChanged
        End Get
        Set(ByVal value As Boolean)
            mValueChanged = value
        End Set
    End Property

    Public ReadOnly Property EditingPanelCursor() As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return MyBase.Cursor
        End Get
    End Property

    ''' <summary>
    ''' False tells the grid the box keeps its place and size while the text changes.
    ''' </summary>
    Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            Return False
        End Get
    End Property

    Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        Me.Font = dataGridViewCellStyle.Font
    End Sub

    ''' <summary>
    ''' Keys that move the caret stay in the box; the grid keeps the others it wants.
    ''' </summary>
    Public Function EditingControlWantsInputKey(ByVal keyData As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
        ' Masking with KeyCode drops the modifiers, so Shift+Left is kept too and can extend a
        ' selection inside the box. Other keys go to the box only when the grid does not want
        ' them, so keys like Up and Down move between cells.
        Select Case keyData And Keys.KeyCode
            Case Keys.Left, Keys.Right, Keys.Home, Keys.End
                Return True
            Case Else
                Return Not dataGridViewWantsInputKey
        End Select
    End Function

    Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        Return Me.Text
    End Function

    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
        If selectAll Then
            Me.SelectAll()
        Else
            ' TextLength counts the commas in the shown text, so the caret lands after the last
            ' digit of grouped text such as "12,345".
            Me.SelectionStart = Me.TextLength
        End If
    End Sub

    ''' <summary>
    ''' Tells the grid that the cell has changed, so the text is committed when the edit ends.
    ''' </summary>
    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        MyBase.OnTextChanged(e)
        mValueChanged = True
        ' The grid reference can still be Nothing when text changes before the grid has assigned
        ' EditingControlDataGridView. The check skips the notification in that case.
        If mDataGridView IsNot Nothing Then
            mDataGridView.NotifyCurrentCellDirty(True)
        End If
    End Sub
End Class
