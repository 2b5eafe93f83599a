' Stand-in for the DevExpress rich text editor (DevExpress.XtraRichEdit): a RichTextBox showing HTML put into HtmlText as readable text, with plain option objects.
Imports System.Text.RegularExpressions
Imports DevExpress.Portable
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls

Namespace DevExpress.XtraRichEdit

    Public Enum DocumentCapability
        [Default]
        Disabled
        Enabled
        Hidden
    End Enum

    Public Enum DocumentLayoutUnit
        Document
        Twip
        Pixel
    End Enum

    Public Enum RichEditBaseValueSource
        Auto
        Document
        Control
    End Enum

    Public Enum RichEditPageHorizontalAlignment
        Center
        Left
        Right
    End Enum

    Public Enum RichEditRulerVisibility
        Auto
        Visible
        Hidden
    End Enum

    Public Enum RichEditScrollbarVisibility
        Auto
        Visible
        Hidden
    End Enum

    Public Enum RichEditViewType
        PrintLayout
        Draft
        Simple
    End Enum

    Public Class DocumentCapabilitiesOptions
        Public Property HeadersFooters As DocumentCapability = DocumentCapability.Default
    End Class

    Public Class RichEditBehaviorOptions
        Public Property Copy As DocumentCapability = DocumentCapability.Default
        Public Property CreateNew As DocumentCapability = DocumentCapability.Default
        Public Property Cut As DocumentCapability = DocumentCapability.Default
        Public Property Drag As DocumentCapability = DocumentCapability.Default
        Public Property Drop As DocumentCapability = DocumentCapability.Default
        Public Property FontSource As RichEditBaseValueSource = RichEditBaseValueSource.Auto
        Public Property ForeColorSource As RichEditBaseValueSource = RichEditBaseValueSource.Auto
        Public Property Open As DocumentCapability = DocumentCapability.Default
        Public Property Paste As DocumentCapability = DocumentCapability.Default
        Public Property Printing As DocumentCapability = DocumentCapability.Default
        Public Property Save As DocumentCapability = DocumentCapability.Default
        Public Property SaveAs As DocumentCapability = DocumentCapability.Default
        Public Property ShowPopupMenu As DocumentCapability = DocumentCapability.Default
        Public Property Zooming As DocumentCapability = DocumentCapability.Default
    End Class

    Public Class HorizontalRulerOptions
        Public Property Visibility As RichEditRulerVisibility = RichEditRulerVisibility.Auto
    End Class

    Public Class VerticalRulerOptions
        Public Property Visibility As RichEditRulerVisibility = RichEditRulerVisibility.Auto
    End Class

    Public Class HorizontalScrollbarOptions
        Public Property Visibility As RichEditScrollbarVisibility = RichEditScrollbarVisibility.Auto
    End Class

    Public Class MhtDocumentImporterOptions
        Public Property AutoDetectEncoding As Boolean = True
    End Class

    Public Class PlainTextDocumentImporterOptions
        Public Property AutoDetectEncoding As Boolean = True
    End Class

    Public Class RichEditDocumentImportOptions
        Public ReadOnly Property Mht As New MhtDocumentImporterOptions()
        Public ReadOnly Property PlainText As New PlainTextDocumentImporterOptions()
    End Class

    Public Class RichEditControlOptions
        Public ReadOnly Property Behavior As New RichEditBehaviorOptions()
        Public ReadOnly Property DocumentCapabilities As New DocumentCapabilitiesOptions()
        Public ReadOnly Property HorizontalRuler As New HorizontalRulerOptions()
        Public ReadOnly Property HorizontalScrollbar As New HorizontalScrollbarOptions()
        Public ReadOnly Property Import As New RichEditDocumentImportOptions()
        Public ReadOnly Property VerticalRuler As New VerticalRulerOptions()
    End Class

    Public Class DraftView
        Public Property Padding As PortablePadding
    End Class

    Public Class SimpleView
        Public Property Padding As PortablePadding
    End Class

    Public Class PrintLayoutView
        Public Property PageHorizontalAlignment As RichEditPageHorizontalAlignment = RichEditPageHorizontalAlignment.Center
    End Class

    Public Class RichEditViewRepository
        Public ReadOnly Property DraftView As New DraftView()
        Public ReadOnly Property PrintLayoutView As New PrintLayoutView()
        Public ReadOnly Property SimpleView As New SimpleView()
    End Class

    Public Class RichEditAppearance
        Public ReadOnly Property Text As New AppearanceObject()
    End Class

    ''' <summary>
    ''' A rich text box. HtmlText set to HTML shows it as readable text: tags are dropped, line breaks come from
    ''' br (also </br>), p, div, li, headings and table rows, cells are separated by tabs, entities are decoded
    ''' (&nbsp also without its ;). HtmlText reads back the HTML set, unless the text was changed since.
    ''' </summary>
    Public Class RichEditControl
        Inherits RichTextBox

        Private _html As String = ""
        Private _htmlShownText As String = ""
        Private _borderStyle As BorderStyles = BorderStyles.Default

        Public Sub New()
            AddHandler Appearance.Text.Changed, AddressOf AppearanceChanged
        End Sub

        ''' <summary>
        ''' ActiveViewType, LayoutUnit, Options and Views only store values in this stub, and
        ''' nothing here reads them. In DevExpress they change the layout and which commands the
        ''' control allows.
        ''' </summary>
        Public Property ActiveViewType As RichEditViewType = RichEditViewType.PrintLayout
        Public ReadOnly Property Appearance As New RichEditAppearance()
        Public Property LayoutUnit As DocumentLayoutUnit = DocumentLayoutUnit.Document
        Public ReadOnly Property Options As New RichEditControlOptions()
        Public ReadOnly Property Views As New RichEditViewRepository()

        Public Shadows Property BorderStyle As BorderStyles
            Get
                Return _borderStyle
            End Get
            Set(value As BorderStyles)
                _borderStyle = value
                MyBase.BorderStyle = If(value = BorderStyles.NoBorder, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property

        Public Property HtmlText As String
            Get
                ' DevExpress exports the current document as a full HTML page with its own markup
                ' and styles. This stub instead returns the HTML exactly as it was set, or wraps
                ' edited text in one p element with br at line breaks.
                If Text = _htmlShownText Then Return _html
                Return "<p>" & System.Net.WebUtility.HtmlEncode(Text).Replace(vbLf, "<br>").Replace(vbCr, "") & "</p>"
            End Get
            Set(value As String)
                _html = If(value, "")
                _htmlShownText = HtmlToText(_html)
                Text = _htmlShownText
                _htmlShownText = Text
            End Set
        End Property

        ''' <summary>Readable text of HTML; text without tags is taken as plain text.</summary>
        Public Shared Function HtmlToText(ByVal html As String) As String
            If String.IsNullOrEmpty(html) Then Return ""
            If Not Regex.IsMatch(html, "<[A-Za-z/!]") Then Return html
            Dim s As String = Regex.Replace(html, "<(head|style|script)[^>]*>.*?</\1\s*>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            s = Regex.Replace(s, "<!--.*?-->", "", RegexOptions.Singleline)
            s = Regex.Replace(s, "\s+", " ")
            s = Regex.Replace(s, "</?br\s*/?>", vbLf, RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "</?(p|div|tr|li|h[1-6]|table|ul|ol)(\s[^>]*)?>", vbLf, RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "</t[dh]\s*>", vbTab, RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "<[^>]*>", "")
            s = Regex.Replace(s, "&nbsp(?!;)", "&nbsp;", RegexOptions.IgnoreCase)
            s = System.Net.WebUtility.HtmlDecode(s)
            Dim lines As New List(Of String)
            For Each line As String In s.Split(ControlChars.Lf)
                lines.Add(line.Trim(" "c, ControlChars.Tab))
            Next
            s = String.Join(vbLf, lines)
            s = Regex.Replace(s, "\n{3,}", vbLf & vbLf)
            Return s.Trim(ControlChars.Lf)
        End Function

        Private Sub AppearanceChanged(ByVal sender As Object, ByVal e As EventArgs)
            Appearance.Text.ApplyTo(Me)
        End Sub
    End Class

End Namespace
