' Stand-in for the DevExpress appearance, format and option classes (DevExpress.Utils): plain values the controls keep and read.
Namespace DevExpress.Utils

    Public Enum DefaultBoolean
        [True] = 0
        [False] = 1
        [Default] = 2
    End Enum

    Public Enum FormatType
        None
        Numeric
        DateTime
        Custom
    End Enum

    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum

    Public Enum VertAlignment
        [Default]
        Top
        Center
        Bottom
    End Enum

    Public Enum WordWrap
        [Default]
        Wrap
        NoWrap
    End Enum

    ''' <summary>
    ''' Only Default is defined in this stub, while DevExpress's ToolTipAnchor also has Object and
    ''' Cursor.
    ''' </summary>
    Public Enum ToolTipAnchor
        [Default]
    End Enum

    Public Class AppearanceOptions
        Public Property UseBackColor As Boolean
        Public Property UseBorderColor As Boolean
        Public Property UseFont As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseImage As Boolean
        Public Property UseImageAlign As Boolean
        Public Property UseTextOptions As Boolean
    End Class

    Public Class TextOptions
        Public Property HAlignment As HorzAlignment = HorzAlignment.Default
        Public Property VAlignment As VertAlignment = VertAlignment.Default
        Public Property WordWrap As WordWrap = WordWrap.Default
    End Class

    ''' <summary>Colours, font and text options of an element. Setting BackColor, ForeColor or Font raises Changed so a control can apply them.</summary>
    Public Class AppearanceObject
        Private _backColor As Color = Color.Empty
        Private _foreColor As Color = Color.Empty
        Private _font As Font

        Public Event Changed As EventHandler

        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(value As Color)
                _backColor = value
                Options.UseBackColor = Not value.IsEmpty
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return _foreColor
            End Get
            Set(value As Color)
                _foreColor = value
                Options.UseForeColor = Not value.IsEmpty
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Font As Font
            Get
                Return _font
            End Get
            Set(value As Font)
                _font = value
                Options.UseFont = value IsNot Nothing
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property BorderColor As Color = Color.Empty
        Public Property Image As Image
        Public Property ImageAlign As ContentAlignment = ContentAlignment.MiddleCenter
        Public ReadOnly Property Options As New AppearanceOptions()
        Public ReadOnly Property TextOptions As New TextOptions()

        ''' <summary>Gives a control the font and colours this appearance uses (a back colour the control cannot show is left out).</summary>
        Public Sub ApplyTo(ByVal target As Control)
            If Options.UseFont AndAlso _font IsNot Nothing Then target.Font = _font
            If Options.UseForeColor AndAlso Not _foreColor.IsEmpty Then target.ForeColor = _foreColor
            If Options.UseBackColor AndAlso Not _backColor.IsEmpty Then
                Try
                    target.BackColor = _backColor
                Catch ex As ArgumentException
                End Try
            End If
        End Sub

        ''' <summary>The font set here, or the default control font.</summary>
        Public Function GetFont() As Font
            If _font IsNot Nothing Then Return _font
            Return Control.DefaultFont
        End Function
    End Class

    Public Class SerializableAppearanceObject
        Inherits AppearanceObject
    End Class

    ''' <summary>How a value is turned into display text: FormatString is a .NET format string ("d", "MM/dd/yyyy", "{0:c}" ...).</summary>
    Public Class FormatInfo
        Public Property FormatString As String = ""
        Public Property FormatType As FormatType = FormatType.None

        ''' <summary>Formats a value with FormatString; Nothing and DBNull give "".</summary>
        Public Function GetDisplayText(ByVal value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            If FormatType = FormatType.None OrElse String.IsNullOrEmpty(FormatString) Then Return Convert.ToString(value)
            Try
                If FormatString.Contains("{") Then Return String.Format(FormatString, value)
                If TypeOf value Is IFormattable Then Return CType(value, IFormattable).ToString(FormatString, Nothing)
            Catch ex As FormatException
            End Try
            Return Convert.ToString(value)
        End Function
    End Class

    Public Class KeyShortcut
        Public Sub New(ByVal key As Keys)
            Me.Key = key
        End Sub

        Public ReadOnly Property Key As Keys
    End Class

    Public Class MenuAppearances
        Public ReadOnly Property Normal As New AppearanceObject()
    End Class

    ''' <summary>What a painter draws: the target Graphics, the bounds, and the caption (a column header in the grid).</summary>
    Public Class ObjectInfoArgs
        Public Property Graphics As Graphics
        Public Property Bounds As Rectangle
        Public Property Caption As String = ""
        Public Property Appearance As New AppearanceObject()
    End Class

    ''' <summary>Draws a header-like box: background, border and caption.</summary>
    Public Class ObjectPainter
        Public Overridable Sub DrawObject(ByVal info As ObjectInfoArgs)
            If info Is Nothing OrElse info.Graphics Is Nothing Then Return
            Dim r As Rectangle = info.Bounds
            Dim back As Color = If(info.Appearance.BackColor.IsEmpty, SystemColors.Control, info.Appearance.BackColor)
            Using b As New SolidBrush(back)
                info.Graphics.FillRectangle(b, r)
            End Using
            ControlPaint.DrawBorder(info.Graphics, r, SystemColors.ControlDark, ButtonBorderStyle.Solid)
            If Not String.IsNullOrEmpty(info.Caption) Then
                Dim fore As Color = If(info.Appearance.ForeColor.IsEmpty, SystemColors.ControlText, info.Appearance.ForeColor)
                TextRenderer.DrawText(info.Graphics, info.Caption, info.Appearance.GetFont(), r, fore, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
            End If
        End Sub
    End Class

End Namespace
