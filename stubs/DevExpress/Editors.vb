' Stands in for the DevExpress WinForms controls, built on System.Windows.Forms:
' the form, panels, buttons, group boxes and editors, and their repository items (Properties).

Namespace DevExpress.XtraEditors.Repository
    Public Enum CalendarView
        [Default]
        TouchUI
    End Enum

    Public Class RepositoryItem
        Inherits InitBase
        Public Property Name As String
        Public Property AutoHeight As Boolean = True
        ''' <summary>
        ''' BorderStyle is only stored, since nothing in these stubs reads it, while a DevExpress
        ''' repository item applies its BorderStyles to the editor's border.
        ''' </summary>
        Public Property BorderStyle As BorderStyles
    End Class

    Public Class RepositoryItemButtonEdit
        Inherits RepositoryItem
        Public ReadOnly Property Buttons As New NotifyList(Of EditorButton)
        Public ReadOnly Property MaskSettings As New MaskSettings
        Public Property NullText As String
        Public Property BeepOnError As Boolean
    End Class

    Public Class RepositoryItemDateEdit
        Inherits RepositoryItemButtonEdit
        Public ReadOnly Property DisplayFormat As New FormatInfo
        Public ReadOnly Property EditFormat As New FormatInfo
        Public ReadOnly Property CalendarTimeProperties As New RepositoryItemButtonEdit
        ''' <summary>
        ''' CalendarView, UseMaskAsDisplayFormat and VistaDisplayMode are kept but read by nothing
        ''' here. DateEdit always pops up a plain MonthCalendar and formats with DisplayFormat,
        ''' whereas DevExpress applies these settings to the popup and the text.
        ''' </summary>
        Public Property CalendarView As CalendarView
        Public Property UseMaskAsDisplayFormat As Boolean
        Public Property VistaDisplayMode As DefaultBoolean
    End Class

    ''' <summary>Items are the owning ComboBox's; DisableTextEditor makes it a drop-down list.</summary>
    Public Class RepositoryItemComboBox
        Inherits RepositoryItemButtonEdit
        Private ReadOnly owner As ComboBox
        Private style As TextEditStyles
        Friend Sub New(owner As ComboBox)
            Me.owner = owner
        End Sub
        Public ReadOnly Property Items As ComboBox.ObjectCollection
            Get
                Return owner.Items
            End Get
        End Property
        Public Property TextEditStyle As TextEditStyles
            Get
                Return style
            End Get
            Set(value As TextEditStyles)
                style = value
                owner.DropDownStyle = If(value = TextEditStyles.Standard, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
            End Set
        End Property
    End Class

    ''' <summary>In a grid column, shows for a value the DisplayMember of the DataSource row whose ValueMember equals it.</summary>
    Public Class RepositoryItemLookUpEdit
        Inherits RepositoryItemButtonEdit
        Public ReadOnly Property Columns As New List(Of LookUpColumnInfo)
        Public Property DataSource As Object
        Public Property ValueMember As String
        Public Property DisplayMember As String
        Friend Function GetDisplayText(value As Object) As String
            Dim key = Convert.ToString(value)
            For Each r In GridControl.ListOf(DataSource)
                If Convert.ToString(r(ValueMember)) = key Then Return Convert.ToString(r(DisplayMember))
            Next
            Return ""
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraEditors
    Public Class XtraForm
        Inherits Form
        ''' <summary>
        ''' IconOptions is only a holder here, because nothing passes its image to the form's Icon,
        ''' while in DevExpress it sets the window icon.
        ''' </summary>
        Public ReadOnly Property IconOptions As New ImageOptions
    End Class

    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize
        ''' <summary>
        ''' This shadowing BorderStyle is stored but never applied, so the panel keeps the WinForms
        ''' Panel border, unlike DevExpress, where PanelControl.BorderStyle changes the drawn
        ''' border.
        ''' </summary>
        Public Shadows Property BorderStyle As BorderStyles
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class SimpleButton
        Inherits Button
        Public ReadOnly Property ImageOptions As New ImageOptions
        Public Sub New()
            TextImageRelation = TextImageRelation.ImageBeforeText
            ImageOptions.Changed = Sub(i) Image = i
        End Sub
    End Class

    ''' <summary>A captioned box: the caption (image, text, header buttons) sits in the top padding.</summary>
    Public Class GroupControl
        Inherits Panel
        Implements ISupportInitialize
        Private Const Header As Integer = 24
        Private ReadOnly heads As New List(Of Button)
        Public Event CustomButtonClick(sender As Object, e As BaseButtonEventArgs)
        Public ReadOnly Property CaptionImageOptions As New ImageOptions
        Public ReadOnly Property CustomHeaderButtons As New NotifyList(Of IBaseButton)
        ''' <summary>
        ''' CustomHeaderButtonsLocation and GroupStyle are stored only. Header buttons always follow
        ''' the caption text left to right, whereas DevExpress places them by the location and draws
        ''' the box by the style.
        ''' </summary>
        Public Property CustomHeaderButtonsLocation As GroupElementLocation
        Public Property GroupStyle As GroupStyle

        Public Sub New()
            Padding = New Padding(2, Header, 2, 2)
            DoubleBuffered = True
            ResizeRedraw = True
            CustomHeaderButtons.Added = AddressOf AddHeaderButton
        End Sub

        Private Sub AddHeaderButton(b As IBaseButton)
            Dim p = b.Properties
            Dim f As New Font(Font.FontFamily, 7)
            Dim btn As New Button With {.Text = p.Caption, .Image = p.Image, .TabStop = False, .Height = Header - 4, .Font = f,
                .TextImageRelation = TextImageRelation.ImageBeforeText, .FlatStyle = FlatStyle.Flat, .Padding = Padding.Empty,
                .Width = TextRenderer.MeasureText(p.Caption, f, Size.Empty, TextFormatFlags.NoPadding).Width + If(p.Image Is Nothing, 0, p.Image.Width) + 12}
            btn.FlatAppearance.BorderColor = SystemColors.ControlDark
            AddHandler btn.Click, Sub() RaiseEvent CustomButtonClick(Me, New BaseButtonEventArgs(b))
            heads.Add(btn)
            Controls.Add(btn)
        End Sub

        Private bf As Font
        Private Function Bold() As Font
            bf = If(bf, New Font(Font, FontStyle.Bold))
            Return bf
        End Function

        Private Function TextLeft() As Integer
            Dim img = CaptionImageOptions.Image
            Return 6 + If(img Is Nothing, 0, img.Width + 4)
        End Function

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            Dim x = TextLeft() + TextRenderer.MeasureText(Text, Bold).Width + 6
            For Each b In heads
                b.Location = New Point(x, 2)
                x += b.Width + 2
            Next
            MyBase.OnLayout(e)
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            PerformLayout()
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            g.FillRectangle(SystemBrushes.ControlLight, 0, 0, Width, Header)
            g.DrawRectangle(SystemPens.ControlDark, 0, 0, Width - 1, Height - 1)
            g.DrawLine(SystemPens.ControlDark, 0, Header - 1, Width, Header - 1)
            Dim img = CaptionImageOptions.Image
            If img IsNot Nothing Then g.DrawImage(img, 4, (Header - img.Height) \ 2, img.Width, img.Height)
            TextRenderer.DrawText(g, Text, Bold, New Rectangle(TextLeft(), 0, Width, Header),
                                  If(Enabled, ForeColor, SystemColors.GrayText), TextFormatFlags.VerticalCenter)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A text box with the buttons of Properties.Buttons at its right; a click raises ButtonClick.</summary>
    Public Class ButtonEdit
        Inherits UserControl
        Protected ReadOnly P As RepositoryItemButtonEdit
        Protected ReadOnly Box As New TextBox With {.Dock = DockStyle.Fill, .BorderStyle = System.Windows.Forms.BorderStyle.None}
        Public Event ButtonClick(sender As Object, e As ButtonPressedEventArgs)
        Public Property EnterMoveNextControl As Boolean

        Public Sub New()
            Me.New(New RepositoryItemButtonEdit)
        End Sub
        Protected Sub New(p As RepositoryItemButtonEdit)
            Me.P = p
            MyBase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            BackColor = SystemColors.Window
            Size = New Size(120, 22)
            Controls.Add(Box)
            AddHandler Box.KeyPress, Sub(s, e) e.Handled = Not Char.IsControl(e.KeyChar) AndAlso Not Accepts(e.KeyChar)
            p.Buttons.Added = AddressOf AddButton
        End Sub

        Public ReadOnly Property Properties As RepositoryItemButtonEdit
            Get
                Return P
            End Get
        End Property

        Public Overrides Property Text As String
            Get
                Return Box.Text
            End Get
            Set(value As String)
                Box.Text = value
            End Set
        End Property

        ''' <summary>With a NumericMaskManager mask ("d") only digits may be typed.</summary>
        Protected Overridable Function Accepts(c As Char) As Boolean
            Dim m As Object = Nothing
            Return Char.IsDigit(c) OrElse Not (P.MaskSettings.TryGetValue("MaskManagerType", m) AndAlso m Is GetType(NumericMaskManager))
        End Function

        Private Sub AddButton(b As EditorButton)
            Dim btn As New Button With {.Dock = DockStyle.Right, .Width = 22, .TabStop = False, .FlatStyle = FlatStyle.Flat,
                .Text = If(b.Kind = ButtonPredefines.Down, "▼", "...")}
            btn.FlatAppearance.BorderSize = 0
            AddHandler btn.Click, Sub() OnButtonClick(b)
            Controls.Add(btn)
        End Sub

        Protected Overridable Sub OnButtonClick(b As EditorButton)
            RaiseEvent ButtonClick(Me, New ButtonPressedEventArgs(b))
        End Sub
    End Class

    ''' <summary>A date box: text in Properties.DisplayFormat ("MM-yyyy"), EditValue a Date or Nothing, a calendar on its button.</summary>
    Public Class DateEdit
        Inherits ButtonEdit
        Private v As Object

        Public Sub New()
            MyBase.New(New RepositoryItemDateEdit)
            AddHandler Box.Leave, Sub() EditValue = EditValue
        End Sub

        Public Shadows ReadOnly Property Properties As RepositoryItemDateEdit
            Get
                Return DirectCast(P, RepositoryItemDateEdit)
            End Get
        End Property

        Private Function Fmt() As String
            Dim f = Properties.DisplayFormat.FormatString
            Return If(String.IsNullOrEmpty(f), "d", f)
        End Function

        Public Property EditValue As Object
            Get
                Dim t = Text.Trim(), d As Date
                If t = "" Then Return Nothing
                If TypeOf v Is Date AndAlso CDate(v).ToString(Fmt()) = t Then Return v
                If Date.TryParseExact(t, Fmt(), Nothing, Globalization.DateTimeStyles.None, d) Then Return d
                Return v
            End Get
            Set(value As Object)
                v = If(TypeOf value Is Date, value, Nothing)
                Text = If(v Is Nothing, "", CDate(v).ToString(Fmt()))
            End Set
        End Property

        Protected Overrides Function Accepts(c As Char) As Boolean
            Return Char.IsDigit(c) OrElse "-./ ".Contains(c)
        End Function

        Protected Overrides Sub OnButtonClick(b As EditorButton)
            If b.Kind <> ButtonPredefines.Down Then
                MyBase.OnButtonClick(b)
                Return
            End If
            ' Mono's MonthCalendar leaves its days blank with an 8.25pt font; 8pt draws them.
            Dim cal As New MonthCalendar With {.MaxSelectionCount = 1, .Font = New Font(Font.FontFamily, 8)}
            If TypeOf EditValue Is Date Then cal.SetDate(CDate(EditValue))
            Dim f As New Form With {.FormBorderStyle = FormBorderStyle.None, .ShowInTaskbar = False, .StartPosition = FormStartPosition.Manual,
                .Location = PointToScreen(New Point(0, Height)), .ClientSize = cal.Size}
            f.Controls.Add(cal)
            Dim shut = Sub()
                           If f.Visible Then f.Hide() : f.Dispose()
                       End Sub
            AddHandler cal.DateSelected, Sub()
                                             EditValue = cal.SelectionStart
                                             shut()
                                         End Sub
            AddHandler f.Deactivate, Sub() shut()
            f.Show(FindForm())
        End Sub
    End Class

    Public Class ComboBoxEdit
        Inherits ComboBox
        Public ReadOnly Property Properties As RepositoryItemComboBox
        Public Property EnterMoveNextControl As Boolean
        Public Sub New()
            Properties = New RepositoryItemComboBox(Me)
        End Sub
    End Class

    ''' <summary>A checked list of CheckedListBoxItem (Description shown, Value carried).</summary>
    Public Class CheckedListBoxControl
        Inherits CheckedListBox
        Implements ISupportInitialize
        ''' <summary>
        ''' This BorderStyles value is stored but not applied, since the list always has no border,
        ''' unlike DevExpress, where it sets the control's border.
        ''' </summary>
        Public Shadows Property BorderStyle As BorderStyles
        Public Sub New()
            CheckOnClick = True
            MyBase.BorderStyle = System.Windows.Forms.BorderStyle.None
        End Sub
        Public ReadOnly Property CheckedItemsCount As Integer
            Get
                Return CheckedItems.Count
            End Get
        End Property
        Public Sub CheckAll()
            For i = 0 To Items.Count - 1
                SetItemChecked(i, True)
            Next
        End Sub
        Public Sub UnCheckAll()
            For i = 0 To Items.Count - 1
                SetItemChecked(i, False)
            Next
        End Sub
        Public Function GetItemValue(index As Integer) As Object
            Dim it = TryCast(Items(index), CheckedListBoxItem)
            Return If(it Is Nothing, Items(index), it.Value)
        End Function
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
