Namespace Support.UI
    ''' <summary>
    ''' Class used to allow comboboxs to set their datasource compatible objects for display to the uses
    ''' </summary>
    Public NotInheritable Class ComboBoxItem
        Implements IComparable

        ''' <summary>
        ''' Text storage
        ''' </summary>
        Private _text As String
        ''' <summary>
        ''' Target value storage
        ''' </summary>
        Private _targetValue As String

        ''' <summary>
        ''' Default constructor
        ''' </summary>
        Public Sub New()
            ' Going through the Text property here applies the Trim in its setter.
            Text = ""
            TargetValue = ""
        End Sub

        ''' <summary>
        ''' Parameterized constructor
        ''' </summary>
        ''' <param name="textIn">Combobox item text</param>
        ''' <param name="targetValueIn">underlying target value</param>
        Public Sub New(ByVal textIn As String, ByVal targetValueIn As String)
            ' Fields are written directly, so textIn is not trimmed and may keep leading or
            ' trailing spaces. A Nothing textIn is stored as is.
            _text = textIn
            _targetValue = targetValueIn
        End Sub

        ''' <summary>
        ''' ComboBoxItem Text Property
        ''' </summary>
        ''' <value>Text to display</value>
        ''' <returns>Text currently displayed</returns>
        Public Property Text As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                'Us TRIM on the input text string
                _text = value.Trim()
            End Set
        End Property

        ''' <summary>
        ''' ComboBoxItem TargetValue Property
        ''' </summary>
        ''' <value>Underlaying target value</value>
        ''' <returns>Underlaying target value</returns>
        Public Property TargetValue As String
            Get
                Return _targetValue
            End Get
            Set(ByVal value As String)
                _targetValue = value
            End Set
        End Property

        ''' <summary>
        ''' Overriden string conversion function
        ''' </summary>
        ''' <returns>String representation of the object</returns>
        ''' <remarks>Returns the value of the text property</remarks>
        Public Overrides Function ToString() As String
            Return Text
        End Function

        ''' <summary>
        ''' CompareTo override to allow SORTING of objects
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            If TypeOf obj Is ComboBoxItem Then
                Dim compareItem As ComboBoxItem = CType(obj, ComboBoxItem)
                ' Sorting uses only the displayed Text, through culture-sensitive
                ' String.CompareTo; TargetValue is ignored. A non-ComboBoxItem argument, including
                ' Nothing, throws ArgumentException.
                Return Text.CompareTo(compareItem.Text)
            Else
                Throw New ArgumentException("object is not a ComboBoxItem")
            End If
        End Function

    End Class
End Namespace
