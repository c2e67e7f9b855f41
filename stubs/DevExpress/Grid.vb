' Stands in for the DevExpress WinForms controls, built on System.Windows.Forms:
' the grid. A GridControl holds a DataGridView named "Grid" and, below it, a panel named "Footer"
' with one Label per summed column (Label.Name = the column's FieldName).

Namespace DevExpress.XtraGrid
    Public Class GridControl
        Inherits UserControl
        Implements ISupportInitialize
        Friend ReadOnly Grid As New InnerGrid With {.Name = "Grid", .Dock = DockStyle.Fill, .AutoGenerateColumns = False,
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .AllowUserToResizeRows = False, .MultiSelect = False,
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .BackgroundColor = SystemColors.Window,
            .BorderStyle = System.Windows.Forms.BorderStyle.None, .BindingContext = New BindingContext}
        Private ReadOnly foot As New Panel With {.Name = "Footer", .Dock = DockStyle.Bottom, .Height = 22, .BackColor = SystemColors.ControlLight}
        Private ds As Object
        Private view As BaseView
        Public ReadOnly Property RepositoryItems As New List(Of RepositoryItem)
        Public ReadOnly Property ViewCollection As New List(Of BaseView)

        Public Sub New()
            Grid.Owner = Me
            Controls.Add(Grid)
            Controls.Add(foot)
            BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            AddHandler Grid.KeyDown, Sub(s, e) OnKeyDown(e)
            AddHandler Grid.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then OnDoubleClick(e)
            AddHandler Grid.CellFormatting, AddressOf FormatCell
            AddHandler Grid.ColumnWidthChanged, Sub() PlaceFooter()
            AddHandler Grid.Scroll, Sub() PlaceFooter()
            AddHandler Grid.RowHeadersWidthChanged, Sub() PlaceFooter()
        End Sub

        Public Property DataSource As Object
            Get
                Return ds
            End Get
            Set(value As Object)
                ds = value
                Rebuild()
            End Set
        End Property

        Public Property MainView As BaseView
            Get
                Return view
            End Get
            Set(value As BaseView)
                view = value
                If value IsNot Nothing Then value.grid = Me
                Rebuild()
            End Set
        End Property

        ''' <summary>The rows of a data source (a DataTable gives its DefaultView's DataRowViews).</summary>
        Friend Shared Function ListOf(source As Object) As IList
            If TypeOf source Is IListSource Then Return DirectCast(source, IListSource).GetList()
            Return If(TryCast(source, IList), New Object() {})
        End Function

        ''' <summary>Makes the shown columns, options and footer from the view and binds the data.</summary>
        Friend Sub Rebuild()
            Dim v = TryCast(view, GridView)
            Grid.DataSource = Nothing
            Grid.Columns.Clear()
            foot.Controls.Clear()
            If v Is Nothing Then Return
            Dim t = If(TryCast(ds, DataTable), TryCast(ds, DataView)?.Table)
            If v.Columns.Count = 0 AndAlso t IsNot Nothing Then
                For Each c As DataColumn In t.Columns
                    v.Columns.Add(New GridColumn With {.FieldName = c.ColumnName, .Name = c.ColumnName, .Caption = c.ColumnName, .Visible = True, .VisibleIndex = v.Columns.Count})
                Next
            End If
            Dim rows = ListOf(ds), fill = v.OptionsView.ColumnAutoWidth AndAlso Not v.BestFit
            For Each c In v.Columns.Where(Function(x) x.Visible).OrderBy(Function(x) If(x.VisibleIndex < 0, Integer.MaxValue, x.VisibleIndex))
                Dim dc As New DataGridViewTextBoxColumn With {.Name = c.FieldName, .DataPropertyName = c.FieldName, .HeaderText = c.Caption,
                    .Width = c.Width, .FillWeight = c.Width, .Tag = c,
                    .AutoSizeMode = If(fill, DataGridViewAutoSizeColumnMode.Fill, DataGridViewAutoSizeColumnMode.None)}
                dc.DefaultCellStyle.Format = c.DisplayFormat.FormatString
                c.Live = dc
                Grid.Columns.Add(dc)
                ' The footer text is computed once, from the rows present when Rebuild runs, and
                ' changes to the data do not update it until the next DataSource, MainView or
                ' BestFitColumns call, whereas DevExpress recalculates summaries as the data
                ' changes.
                If c.Summary.Count > 0 Then
                    foot.Controls.Add(New Label With {.Name = c.FieldName, .AutoSize = False, .AutoEllipsis = True,
                        .TextAlign = If(c.Summary(0).SummaryType = SummaryItemType.Count, ContentAlignment.MiddleLeft, ContentAlignment.MiddleRight),
                        .Text = String.Join("  ", c.Summary.Select(Function(s) s.Compute(rows)))})
                End If
            Next
            Grid.ReadOnly = Not v.OptionsBehavior.Editable
            Grid.RowHeadersVisible = v.OptionsView.ShowIndicator
            foot.Visible = v.OptionsView.ShowFooter
            Grid.DataSource = ds
            If v.BestFit Then Grid.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
            PlaceFooter()
        End Sub

        Private Sub PlaceFooter()
            Dim x = If(Grid.RowHeadersVisible, Grid.RowHeadersWidth, 0) - Grid.HorizontalScrollingOffset
            For Each dc As DataGridViewColumn In Grid.Columns
                foot.Controls(dc.Name)?.SetBounds(x, 0, dc.Width, foot.Height)
                x += dc.Width
            Next
        End Sub

        Private Sub FormatCell(sender As Object, e As DataGridViewCellFormattingEventArgs)
            Dim le = TryCast(DirectCast(Grid.Columns(e.ColumnIndex).Tag, GridColumn).ColumnEdit, RepositoryItemLookUpEdit)
            If le Is Nothing Then Return
            e.Value = le.GetDisplayText(e.Value)
            e.FormattingApplied = True
        End Sub

        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            Rebuild()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>A DataGridView that passes Enter and Escape to the GridControl's KeyDown instead of using them itself.</summary>
        Friend Class InnerGrid
            Inherits DataGridView
            Friend Owner As GridControl
            Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
                If (keyData = Keys.Enter OrElse keyData = Keys.Escape) AndAlso Not IsCurrentCellInEditMode Then
                    Owner.OnKeyDown(New KeyEventArgs(keyData))
                    Return True
                End If
                Return MyBase.ProcessCmdKey(msg, keyData)
            End Function
        End Class
    End Class

    Public Class GridSummaryItem
        Public Property SummaryType As SummaryItemType
        Public Property FieldName As String
        Public Property DisplayFormat As String
        ''' <summary>The footer text: the row count, or the sum of the field over the rows.</summary>
        Friend Function Compute(rows As IList) As String
            Dim value As Object = rows.Count
            ' Only Sum is computed, so any other SummaryItemType, such as Average, Min or Max,
            ' yields the row count here, whereas DevExpress computes each type.
            If SummaryType = SummaryItemType.Sum Then
                Dim s As Decimal = 0
                For Each r In rows
                    If Not IsDBNull(r(FieldName)) Then s += Convert.ToDecimal(r(FieldName))
                Next
                value = s
            End If
            Return String.Format(If(String.IsNullOrEmpty(DisplayFormat), "{0}", DisplayFormat), value)
        End Function
    End Class

    Public Class GridColumnSummaryItem
        Inherits GridSummaryItem
        Public Sub New(summaryType As SummaryItemType, fieldName As String, displayFormat As String)
            Me.SummaryType = summaryType
            Me.FieldName = fieldName
            Me.DisplayFormat = displayFormat
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Columns
    Public Class GridColumn
        Private cap As String
        Friend Live As DataGridViewColumn
        Public Property Name As String
        Public Property FieldName As String
        Public Property Visible As Boolean
        Public Property VisibleIndex As Integer = -1
        Public Property Width As Integer = 75
        Public Property ColumnEdit As RepositoryItem
        Public ReadOnly Property DisplayFormat As New FormatInfo
        Public ReadOnly Property AppearanceHeader As New AppearanceObject
        Public ReadOnly Property Summary As New List(Of GridSummaryItem)
        Public Property Caption As String
            Get
                Return cap
            End Get
            Set(value As String)
                cap = value
                If Live IsNot Nothing Then Live.HeaderText = value
            End Set
        End Property
    End Class

    Public Class GridColumnCollection
        Inherits List(Of GridColumn)
        Default Public Overloads ReadOnly Property Item(fieldName As String) As GridColumn
            Get
                Return Find(Function(c) c.FieldName = fieldName OrElse c.Name = fieldName)
            End Get
        End Property
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Base
    Public Class BaseView
        Inherits InitBase
        Friend grid As GridControl
        Public Property Name As String
        ''' <summary>Setting it ties this view to the grid, as GridControl.MainView does.</summary>
        Public Property GridControl As GridControl
            Get
                Return grid
            End Get
            Set(value As GridControl)
                If value IsNot Nothing AndAlso value.MainView IsNot Me Then value.MainView = Me
                grid = value
            End Set
        End Property
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Public Enum DrawFocusRectStyle
        None
        RowFocus
    End Enum

    ''' <summary>
    ''' These appearance objects are stored, but Rebuild reads none of them, so focused-row and
    ''' header appearances have no effect here, unlike DevExpress.
    ''' </summary>
    Public Class GridViewAppearances
        Public ReadOnly Property FocusedRow As New AppearanceObject
        Public ReadOnly Property HeaderPanel As New AppearanceObject
    End Class
    Public Class GridOptionsBehavior
        Public Property Editable As Boolean = True
    End Class
    Public Class GridOptionsSelection
        Public Property EnableAppearanceFocusedCell As Boolean = True
    End Class
    Public Class GridOptionsScrollAnnotations
        Public Property ShowFocusedRow As DefaultBoolean
    End Class
    Public Class GridOptionsView
        Public Property ColumnAutoWidth As Boolean = True
        Public Property ShowFooter As Boolean
        Public Property ShowIndicator As Boolean = True
        ''' <summary>
        ''' From here down, as well as OptionsSelection, OptionsScrollAnnotations and
        ''' FocusRectStyle, the options are stored but never read, since Rebuild uses only
        ''' ColumnAutoWidth, ShowIndicator, ShowFooter and Editable. DevExpress shows a group panel
        ''' when ShowGroupPanel is True.
        ''' </summary>
        Public Property ShowGroupPanel As Boolean = True
        Public Property ShowAutoFilterRow As Boolean
        Public Property EnableAppearanceEvenRow As Boolean
        Public Property RowAutoHeight As Boolean
        Public Property ColumnHeaderAutoHeight As DefaultBoolean
        Public Property ShowErrorPanel As DefaultBoolean
        Public Property ShowVerticalLines As DefaultBoolean
    End Class

    Public Class GridView
        Inherits BaseView
        Friend BestFit As Boolean
        Public ReadOnly Property Columns As New GridColumnCollection
        Public ReadOnly Property Appearance As New GridViewAppearances
        Public ReadOnly Property OptionsBehavior As New GridOptionsBehavior
        Public ReadOnly Property OptionsSelection As New GridOptionsSelection
        Public ReadOnly Property OptionsScrollAnnotations As New GridOptionsScrollAnnotations
        Public ReadOnly Property OptionsView As New GridOptionsView
        Public Property FocusRectStyle As DrawFocusRectStyle

        Public Sub BestFitColumns()
            ' BestFit stays set, so every later Rebuild again sizes the columns to their cells and
            ' turns off ColumnAutoWidth fill, whereas in DevExpress BestFitColumns resizes once,
            ' at the call.
            BestFit = True
            grid?.Rebuild()
        End Sub

        ''' <summary>The focused row's index, -1 where none is focused.</summary>
        Public Property FocusedRowHandle As Integer
            Get
                ' With no focused row this gives -1 and otherwise the DataGridView row index,
                ' while DevExpress returns GridControl.InvalidRowHandle when no row is focused.
                If grid Is Nothing OrElse grid.Grid.CurrentCell Is Nothing Then Return -1
                Return grid.Grid.CurrentCell.RowIndex
            End Get
            Set(value As Integer)
                Dim g = grid.Grid
                g.CurrentCell = If(value >= 0 AndAlso value < g.Rows.Count AndAlso g.Columns.Count > 0, g.Rows(value).Cells(0), Nothing)
            End Set
        End Property

        Public Function GetFocusedRowCellValue(fieldName As String) As Object
            Dim h = FocusedRowHandle
            If h < 0 Then Return Nothing
            Return grid.Grid.Rows(h).DataBoundItem(fieldName)
        End Function
    End Class
End Namespace
