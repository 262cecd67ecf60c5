' Stand-in for Infragistics' WinForms controls, not the controls themselves: a plain replacement
' written from this repository's callers alone, so that both calendar test programs build and run.

Namespace Global.Infragistics.Win.UltraWinListView

    ''' <summary>
    ''' Imitates the Infragistics list view on top of a WinForms ListView. The settings and
    ''' selection wrappers read and write the inner ListView directly. A sub-item cell is found by
    ''' looking up its column's key among the ListView's columns, and EndInit is where those columns
    ''' are built from MainColumn and SubItemColumns.
    ''' </summary>
    Public Enum UltraListViewStyle
        Details
    End Enum

    ''' <summary>
    ''' A WinForms ListView in details view: the main column first, then the sub-item columns, in
    ''' the order of their VisiblePositionInDetailsView.
    ''' </summary>
    Public Class UltraListView
        Inherits ListView
        Implements ISupportInitialize

        Public Sub New()
            ItemSettings = New UltraListViewItemSettings(Me)
            ViewSettingsDetails = New UltraListViewDetailsSettings(Me)
            SelectedItems = New UltraListViewSelectedItems(Me)
        End Sub

        Public ReadOnly Property MainColumn As New UltraListViewColumn

        Public ReadOnly Property SubItemColumns As New List(Of UltraListViewSubItemColumn)

        Public ReadOnly Property ItemSettings As UltraListViewItemSettings

        Public ReadOnly Property ViewSettingsDetails As UltraListViewDetailsSettings

        Public Shadows ReadOnly Property SelectedItems As UltraListViewSelectedItems

        Public Shadows Property View As UltraListViewStyle
            Get
                ' This getter always gives Details, and the setter ignores its value and always
                ' switches the inner ListView to details view, whereas the Infragistics control
                ' keeps the style that was set and also offers other styles.
                Return UltraListViewStyle.Details
            End Get
            Set(value As UltraListViewStyle)
                MyBase.View = System.Windows.Forms.View.Details
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>
        ''' Shows the columns once the designer has set them up.
        ''' </summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Columns.Clear()
            Dim allColumns As New List(Of UltraListViewColumn) From {MainColumn}
            allColumns.AddRange(SubItemColumns)
            For Each column As UltraListViewColumn In allColumns.OrderBy(Function(c) c.VisiblePositionInDetailsView)
                Columns.Add(column.Key, column.Text, column.Width)
            Next
        End Sub

    End Class

    Public Class UltraListViewColumn

        Public Property Key As String

        Public Property Text As String

        Public Property Width As Integer = 100

        Public Property VisiblePositionInDetailsView As Integer

    End Class

    Public Class UltraListViewSubItemColumn
        Inherits UltraListViewColumn

        Public Sub New(key As String)
            Me.Key = key
        End Sub

    End Class

    Public Class UltraListViewItemSettings

        Private ReadOnly _listView As ListView

        Friend Sub New(listView As ListView)
            _listView = listView
        End Sub

        Public Property HideSelection As Boolean
            Get
                Return _listView.HideSelection
            End Get
            Set(value As Boolean)
                _listView.HideSelection = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' The details view settings. ImageSize is kept and changes nothing: items have no images.
    ''' </summary>
    Public Class UltraListViewDetailsSettings

        Private ReadOnly _listView As ListView

        Friend Sub New(listView As ListView)
            _listView = listView
        End Sub

        Public Property FullRowSelect As Boolean
            Get
                Return _listView.FullRowSelect
            End Get
            Set(value As Boolean)
                _listView.FullRowSelect = value
            End Set
        End Property

        Public Property ImageSize As Size

    End Class

    Public Class UltraListViewSelectedItems

        Private ReadOnly _listView As ListView

        Friend Sub New(listView As ListView)
            _listView = listView
        End Sub

        Public Sub Add(item As UltraListViewItem, clearExistingSelection As Boolean)
            If clearExistingSelection Then _listView.SelectedIndices.Clear()
            item.Selected = True
        End Sub

    End Class

    ''' <summary>
    ''' A row: its Value is the main column's cell, its SubItems the others.
    ''' </summary>
    Public Class UltraListViewItem
        Inherits ListViewItem

        Public Sub New()
            SubItems = New UltraListViewSubItems(Me)
        End Sub

        Public Property Value As Object
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = CStr(value)
            End Set
        End Property

        Public Shadows ReadOnly Property SubItems As UltraListViewSubItems

        Public Sub BringIntoView()
            EnsureVisible()
        End Sub

    End Class

    ''' <summary>
    ''' An item's cells, by sub-item column key or by index among the sub-item columns.
    ''' </summary>
    Public Class UltraListViewSubItems

        Private ReadOnly _item As UltraListViewItem

        Friend Sub New(item As UltraListViewItem)
            _item = item
        End Sub

        Default Public ReadOnly Property Item(key As String) As UltraListViewSubItem
            Get
                Return New UltraListViewSubItem(_item, _item.ListView.Columns.IndexOfKey(key))
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As UltraListViewSubItem
            Get
                Return Item(DirectCast(_item.ListView, UltraListView).SubItemColumns(index).Key)
            End Get
        End Property

    End Class

    Public Class UltraListViewSubItem

        Private ReadOnly _item As ListViewItem
        Private ReadOnly _column As Integer

        Friend Sub New(item As ListViewItem, column As Integer)
            _item = item
            _column = column
        End Sub

        Public Property Value As Object
            Get
                Return If(_column < _item.SubItems.Count, _item.SubItems(_column).Text, Nothing)
            End Get
            Set(value As Object)
                While _item.SubItems.Count <= _column
                    _item.SubItems.Add(String.Empty)
                End While
                _item.SubItems(_column).Text = CStr(value)
            End Set
        End Property

    End Class

End Namespace
