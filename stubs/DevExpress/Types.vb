' Stands in for the DevExpress WinForms controls, built on System.Windows.Forms:
' the enums, option holders and small types the forms name.

Namespace DevExpress.Utils
    Public Enum DefaultBoolean
        [True]
        [False]
        [Default]
    End Enum
    Public Enum FormatType
        None
        Numeric
        DateTime
    End Enum
    ''' <summary>
    ''' Only Default and Center are defined here; DevExpress also has Near and Far.
    ''' </summary>
    Public Enum HorzAlignment
        [Default]
        Center
    End Enum
    Public Enum GroupElementLocation
        [Default]
        AfterText
    End Enum
    Public Enum GroupStyle
        [Default]
        Light
    End Enum

    Public Class FormatInfo
        Public Property FormatString As String = ""
        Public Property FormatType As FormatType
    End Class

    ''' <summary>An image setting; Changed lets the owner show the image at once.</summary>
    Public Class ImageOptions
        Private img As Image
        Friend Changed As Action(Of Image)
        Public Property LargeImage As Image
        Public Property Image As Image
            Get
                Return img
            End Get
            Set(value As Image)
                img = value
                Changed?.Invoke(value)
            End Set
        End Property
    End Class

    Public Class AppearanceOptions
        Public Property UseBackColor As Boolean
        Public Property UseTextOptions As Boolean
    End Class
    Public Class TextOptions
        Public Property HAlignment As HorzAlignment
    End Class
    Public Class AppearanceObject
        Public Property BackColor As Color
        Public ReadOnly Property Options As New AppearanceOptions
        Public ReadOnly Property TextOptions As New TextOptions
    End Class

    ''' <summary>Does nothing on BeginInit/EndInit; for the designer's ISupportInitialize casts.</summary>
    Public Class InitBase
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A list whose AddRange also tells the owner about each new item.</summary>
    Public Class NotifyList(Of T)
        Inherits List(Of T)
        Friend Added As Action(Of T)
        Public Shadows Sub AddRange(items As T())
            For Each i In items
                Add(i)
                Added?.Invoke(i)
            Next
        End Sub
    End Class
End Namespace

Namespace DevExpress.LookAndFeel
    Public Class DXSkinColors
        Public Class ForeColors
            Public Shared ReadOnly Question As Color = Color.FromArgb(214, 228, 255)
        End Class
    End Class
End Namespace

Namespace DevExpress.Data
    Public Enum SummaryItemType
        Count
        Sum
    End Enum
    Public Enum ColumnSortOrder
        None
    End Enum
End Namespace

Namespace DevExpress.Data.Mask
    Public Class NumericMaskManager
    End Class
    ''' <summary>Mask settings by name ("MaskManagerType", "mask").</summary>
    Public Class MaskSettings
        Inherits Dictionary(Of String, Object)
        Public Sub [Set](name As String, value As Object)
            Me(name) = value
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraBars.Docking2010
    Public Enum ButtonStyle
        PushButton
    End Enum
    Public Class BaseButtonEventArgs
        Inherits EventArgs
        Public ReadOnly Property Button As IBaseButton
        Public Sub New(button As IBaseButton)
            Me.Button = button
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors.ButtonPanel
    Public Class ButtonProperties
        Public Property Caption As String
        Public Property Image As Image
        Public Property GroupIndex As Integer
    End Class
    Public Interface IBaseButton
        ReadOnly Property Properties As ButtonProperties
    End Interface
End Namespace

Namespace DevExpress.XtraEditors.ButtonsPanelControl
    Public Class ButtonImageOptions
        Inherits ImageOptions
    End Class
    ''' <summary>A header button of a GroupControl; only caption, image and group index are used.</summary>
    Public Class GroupBoxButton
        Implements IBaseButton
        Public ReadOnly Property Properties As New ButtonProperties Implements IBaseButton.Properties
        ''' <summary>
        ''' This stub drops the style, tool tip, width, enabled, checked, visible, tag and the other
        ''' arguments, while DevExpress keeps them on the button's properties.
        ''' </summary>
        Public Sub New(caption As String, imageVisible As Boolean, imageOptions As ButtonImageOptions, style As ButtonStyle,
                       toolTip As String, width As Integer, enabled As Boolean, superTip As Object, useCaption As Boolean,
                       checked As Boolean, visible As Boolean, tag As Object, groupIndex As Integer)
            Properties.Caption = caption
            Properties.Image = imageOptions?.Image
            Properties.GroupIndex = groupIndex
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Controls
    Public Enum BorderStyles
        [Default]
        NoBorder
    End Enum
    Public Enum ButtonPredefines
        Ellipsis
        Down
    End Enum
    Public Enum TextEditStyles
        Standard
        DisableTextEditor
    End Enum

    Public Class EditorButton
        Public ReadOnly Property Kind As ButtonPredefines
        Public Sub New()
        End Sub
        Public Sub New(kind As ButtonPredefines)
            Me.Kind = kind
        End Sub
    End Class
    Public Class ButtonPressedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Button As EditorButton
        Public Sub New(button As EditorButton)
            Me.Button = button
        End Sub
    End Class

    Public Class LookUpColumnInfo
        Public Property FieldName As String
        Public Property Caption As String
        Public Sub New(fieldName As String, caption As String)
            Me.FieldName = fieldName
            Me.Caption = caption
        End Sub
        ''' <summary>
        ''' Width, format, visibility, alignment, sort order and sort permission are ignored in this
        ''' stub; DevExpress stores each of them on the column.
        ''' </summary>
        Public Sub New(fieldName As String, caption As String, width As Integer, formatType As FormatType, formatString As String,
                       visible As Boolean, alignment As HorzAlignment, sortOrder As ColumnSortOrder, allowSort As DefaultBoolean)
            Me.New(fieldName, caption)
        End Sub
    End Class

    ''' <summary>An item of a CheckedListBoxControl: Description is shown, Value carried.</summary>
    Public Class CheckedListBoxItem
        Public Property Description As String
        Public Property Value As Object
        Public Overrides Function ToString() As String
            Return If(Description, Convert.ToString(Value))
        End Function
    End Class
End Namespace
