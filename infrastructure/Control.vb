Namespace TALMEBEX.Infrastructure.Control

    ''' <summary>
    ''' Has a single member, String; SetValueType and WICComboBox.Type hold it.
    ''' </summary>
    Public Enum AcceptedType
        [String]
    End Enum

    ''' <summary>Keeps the per-control input settings of a screen's controls.</summary>
    Public Class WICExtender
        Inherits Component

        ''' <summary>
        ''' Keyed by the control's hash code, a dot and the setting name. For example, a control
        ''' whose GetHashCode is 42 stores SetRequired under "42.Required".
        ''' </summary>
        Private ReadOnly _values As New Dictionary(Of String, Object)

        Public Sub New(ByVal container As IContainer)
            ' Adding itself to the container lets the container's Dispose reach this component as
            ' well.
            container.Add(Me)
        End Sub

        Private Sub SetValue(ByVal control As System.Windows.Forms.Control, ByVal name As String, ByVal value As Object)
            ' Setting the same control and name again overwrites the earlier value.
            _values(control.GetHashCode() & "." & name) = value
        End Sub

        Public Sub SetNeverResize(ByVal control As System.Windows.Forms.Control, ByVal value As Boolean)
            SetValue(control, "NeverResize", value)
        End Sub

        Public Sub SetRequired(ByVal control As System.Windows.Forms.Control, ByVal value As Boolean)
            SetValue(control, "Required", value)
        End Sub

        Public Sub SetCanBeNegative(ByVal control As System.Windows.Forms.Control, ByVal value As Boolean)
            SetValue(control, "CanBeNegative", value)
        End Sub

        ''' <summary>
        ''' Byte, so the length is limited to 0 through 255.
        ''' </summary>
        Public Sub SetIntegerLength(ByVal control As System.Windows.Forms.Control, ByVal value As Byte)
            SetValue(control, "IntegerLength", value)
        End Sub

        Public Sub SetValueType(ByVal control As System.Windows.Forms.Control, ByVal value As AcceptedType)
            SetValue(control, "ValueType", value)
        End Sub

        Public Sub SetToggle(ByVal control As System.Windows.Forms.Control, ByVal value As Boolean)
            SetValue(control, "Toggle", value)
        End Sub
    End Class

    Public Class WICDataGridView
        Inherits DataGridView

        Public Property AddRowButton() As Button
        Public Property RemoveRowButton() As Button
        Public Property RowEditing() As Integer
        Public Property RowValid() As Boolean

        Public Sub SetGridStyle()
            Me.BorderStyle = BorderStyle.FixedSingle
        End Sub

        Protected Overrides Sub OnDataSourceChanged(ByVal e As System.EventArgs)
            MyBase.OnDataSourceChanged(e)
            ' Removing the handler before adding it keeps a single Rebind handler per source.
            ' Rebind sets DataSource twice, and each time control comes back here, so this
            ' matters.
            Dim source As BindingSource = TryCast(DataSource, BindingSource)
            If source IsNot Nothing Then
                RemoveHandler source.DataSourceChanged, AddressOf Rebind
                AddHandler source.DataSourceChanged, AddressOf Rebind
            End If
        End Sub

        ''' <summary>A value the grid pushes into a bound row is announced as a change of that row, as the binding source does on Windows.</summary>
        Protected Overrides Sub OnCellValueChanged(ByVal e As DataGridViewCellEventArgs)
            ' Mono's combo box cells store the text chosen: the value of that item is stored instead, as on Windows.
            Dim column As DataGridViewComboBoxColumn = If(e.ColumnIndex < 0, Nothing, TryCast(Columns(e.ColumnIndex), DataGridViewComboBoxColumn))
            ' The cell's value is treated as a display text and matched against DisplayMember. For
            ' example, in a column over cCode with DisplayMember LongDc and ValueMember
            ' AssignedCd, a chosen text finds its item and the item's AssignedCd is stored
            ' instead.
            Dim item As Object = If(column Is Nothing OrElse e.RowIndex < 0, Nothing, FindItem(column, column.DisplayMember, Me(e.ColumnIndex, e.RowIndex).Value))
            If item IsNot Nothing Then
                ' Writing the value raises this event again, now carrying the stored value. That
                ' pass normally finds no item by display text, so it goes on to the base and
                ' ResetItem. Return here keeps the intermediate text from being announced as a
                ' change.
                Me(e.ColumnIndex, e.RowIndex).Value = Member(item, column.ValueMember)
                Return
            End If
            MyBase.OnCellValueChanged(e)
            Dim source As BindingSource = TryCast(DataSource, BindingSource)
            ' Only rows the source holds are reset. The grid's new-row line has index source.Count
            ' and is skipped.
            If source IsNot Nothing AndAlso e.RowIndex >= 0 AndAlso e.RowIndex < source.Count Then source.ResetItem(e.RowIndex)
        End Sub

        ''' <summary>Mono's combo box cells show their value as it is: it is shown through the column's list, as on Windows.</summary>
        Protected Overrides Sub OnCellFormatting(ByVal e As DataGridViewCellFormattingEventArgs)
            Dim column As DataGridViewComboBoxColumn = TryCast(Columns(e.ColumnIndex), DataGridViewComboBoxColumn)
            ' The stored value is matched against ValueMember. With no match, or with a Nothing
            ' value, e.Value is left for the base to format.
            Dim item As Object = If(column Is Nothing, Nothing, FindItem(column, column.ValueMember, e.Value))
            If item IsNot Nothing Then
                e.Value = Member(item, column.DisplayMember)
                ' FormattingApplied tells the grid the value is already display text and needs no
                ' further conversion.
                e.FormattingApplied = True
            End If
            MyBase.OnCellFormatting(e)
        End Sub

        Private Shared Function FindItem(ByVal column As DataGridViewComboBoxColumn, ByVal memberName As String, ByVal value As Object) As Object
            ' A column with no list, or a Nothing value, matches nothing.
            If column.DataSource Is Nothing OrElse value Is Nothing Then Return Nothing
            ' ListBindingHelper.GetList resolves a BindingSource or list source to its underlying
            ' list. The first item whose member equals the value wins.
            For Each item As Object In CType(ListBindingHelper.GetList(column.DataSource), IList)
                ' Object.Equals compares boxed values by value and type, so Integer 3 matches a
                ' stored 3 but not the string "3".
                If Equals(Member(item, memberName), value) Then Return item
            Next
            Return Nothing
        End Function

        Private Shared Function Member(ByVal item As Object, ByVal memberName As String) As Object
            ' If the item has no property named memberName, the indexer gives Nothing and GetValue
            ' throws NullReferenceException. The column's DisplayMember and ValueMember must
            ' therefore name real properties.
            Return TypeDescriptor.GetProperties(item)(memberName).GetValue(item)
        End Function

        ''' <summary>Mono's grid keeps the columns mapped to the binding source's first list; binding again maps them to the new one.</summary>
        Private Sub Rebind(ByVal sender As Object, ByVal e As System.EventArgs)
            ' The handler stays attached to sources this grid was bound to earlier, so events from
            ' a source it no longer uses are ignored.
            If sender IsNot DataSource Then Return
            ' Setting Nothing first forces a real change of DataSource, so OnDataSourceChanged
            ' runs and the columns are mapped again to the source's current list.
            DataSource = Nothing
            DataSource = sender
        End Sub
    End Class

    Public Class WICComboBox
        Inherits ComboBox

        Public Property AllowNull() As Boolean
        Public Property MyActiveList() As Object
        Public Property MyList() As Object
        Public Property [ReadOnly]() As Boolean
        Public Property Type() As AcceptedType
    End Class

End Namespace
