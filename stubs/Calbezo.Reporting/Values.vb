' Stand-in for the value types of the maker's report library Calbezo.Reporting: list items,
' colour, font, text alignment, margins, borders and the report-design styles, filters and formats.
' The program stores Color, Font, TextAlignment and Margins in its project XML, so each has a public
' parameterless constructor and read/write members.
Imports System.Xml.Serialization

Namespace Calbezo.Reporting

    Public Class ListItem
        Public Name As String
        Public Value As Object

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, ByVal value As Object)
            Me.Name = name
            Me.Value = value
        End Sub

        Public Overrides Function ToString() As String
            Return Name
        End Function

        ''' <summary>Equal values, an enum value and its number counting as equal.</summary>
        Friend Shared Function ValuesEqual(ByVal a As Object, ByVal b As Object) As Boolean
            If Object.Equals(a, b) Then Return True
            If a Is Nothing OrElse b Is Nothing Then Return False
            If (TypeOf a Is [Enum] OrElse IsNumeric(a)) AndAlso (TypeOf b Is [Enum] OrElse IsNumeric(b)) Then Return CLng(a) = CLng(b)
            Return False
        End Function
    End Class

    Public Class ListItems
        Inherits List(Of ListItem)

        Public Function FindByValue(ByVal value As Object) As ListItem
            Return Find(Function(item) ListItem.ValuesEqual(item.Value, value))
        End Function

        Public Function FindByName(ByVal name As String) As ListItem
            Return Find(Function(item) String.Equals(item.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function
    End Class

    ''' <summary>A colour as ARGB. A value type: it always holds a colour, white until one is set.</summary>
    Public Structure Color
        Private _argb As Integer?

        Public Sub New(ByVal color As System.Drawing.Color)
            _argb = color.ToArgb()
        End Sub

        Public Sub New(ByVal argb As Integer)
            _argb = argb
        End Sub

        <XmlAttribute()> Public Property ARGB As Integer
            Get
                Return If(_argb, System.Drawing.Color.White.ToArgb())
            End Get
            Set(ByVal value As Integer)
                _argb = value
            End Set
        End Property

        Public Function ToColor() As System.Drawing.Color
            Return System.Drawing.Color.FromArgb(ARGB)
        End Function

        Public Shared ReadOnly Property White As Color
            Get
                Return New Color(System.Drawing.Color.White)
            End Get
        End Property

        Public Shared ReadOnly Property Black As Color
            Get
                Return New Color(System.Drawing.Color.Black)
            End Get
        End Property

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Return TypeOf obj Is Color AndAlso CType(obj, Color).ARGB = ARGB
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return ARGB
        End Function
    End Structure

    Public Class Font
        Public Shared ReadOnly PredefinedSizes() As Single = {8, 9, 10, 11, 12, 14, 16, 18, 20, 22, 24, 26, 28, 36, 48, 72}

        Public FamilyName As String = "Arial"
        Public Size As Single = 10
        Public Style As System.Drawing.FontStyle = System.Drawing.FontStyle.Regular
        Public Color As Color = Color.Black

        Public Sub New()
        End Sub

        Public Sub New(ByVal familyName As String, ByVal size As Single, ByVal style As System.Drawing.FontStyle, ByVal color As Color)
            Me.FamilyName = familyName
            Me.Size = size
            Me.Style = style
            Me.Color = color
        End Sub

    End Class

    Public Class Margins
        Public Left As Single
        Public Top As Single
        Public Right As Single
        Public Bottom As Single

        Public Sub New()
        End Sub

        Public Sub New(ByVal left As Single, ByVal top As Single, ByVal right As Single, ByVal bottom As Single)
            Me.Left = left
            Me.Top = top
            Me.Right = right
            Me.Bottom = bottom
        End Sub

        <XmlIgnore()> Public ReadOnly Property Width As Single
            Get
                Return Left + Right
            End Get
        End Property

        <XmlIgnore()> Public ReadOnly Property Height As Single
            Get
                Return Top + Bottom
            End Get
        End Property
    End Class

    Public Class TextAlignment
        Public Enum HorizontalAlignment
            Left = 0
            Center = 1
            Centre = 1
            Right = 2
        End Enum

        Public Enum VerticalAlignment
            Top = 0
            Middle = 1
            Center = 1
            Centre = 1
            Bottom = 2
        End Enum

        Public Enum TextDirection
            [Default] = 0
            Horizontal = 0
            RotateLeft = 1
            RotateRight = 2
        End Enum

        Public VerticalJustification As VerticalAlignment = VerticalAlignment.Top
        Public HorizontalJustification As HorizontalAlignment = HorizontalAlignment.Left
        Public Direction As TextDirection = TextDirection.Default
        Public Margins As New Margins()

        Public Sub New()
        End Sub

        Public Sub New(ByVal vertical As VerticalAlignment, ByVal horizontal As HorizontalAlignment, ByVal margins As Margins)
            VerticalJustification = vertical
            HorizontalJustification = horizontal
            Me.Margins = margins
        End Sub

    End Class

    Public Class Border
        <Flags()> Public Enum BorderMode
            None = 0
            Left = 1
            Top = 2
            Right = 4
            Bottom = 8
            All = 15
        End Enum

        Public Mode As BorderMode
        Public Width As Single = 1
        Public Color As Color = Color.Black

        Public Sub New()
        End Sub

        Public Sub New(ByVal mode As BorderMode, ByVal width As Single, ByVal color As Color)
            Me.Mode = mode
            Me.Width = width
            Me.Color = color
        End Sub

    End Class

    Public Class TextStyle
        Public Font As New Font()
        Public Alignment As New TextAlignment()
        Public BackColor As New Color(System.Drawing.Color.White)
        Public Border As New Border()
    End Class

    Public Class Location
        Public X As Single
        Public Y As Single
        Public Width As Single
        Public Height As Single
        Public Visible As Boolean = True
    End Class

    Public Class TextFrameless
        Inherits Location
        Public Style As New TextStyle()
    End Class

    Public Class Filter
        Public Enum FilterType
            None = 0
            Equals = 1
            NotEquals = 2
            Contains = 3
            StartsWith = 4
            GreaterThan = 5
            LessThan = 6
        End Enum

        Public Type As FilterType = FilterType.None
        Public Value1 As String = ""
        Public Value2 As String = ""
    End Class

    Public Class Format
        Public Enum FormatType
            None = 0
            Text = 1
            Number = 2
            DateTime = 3
            ShortDate = 4
            LongDate = 5
            Hour = 6
        End Enum

        Public Type As FormatType = FormatType.None
    End Class

End Namespace
