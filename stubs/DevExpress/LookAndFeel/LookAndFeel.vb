' Stand-in for the DevExpress look-and-feel settings (DevExpress.LookAndFeel, DevExpress.UserSkins, DevExpress.Portable): the skin names set are kept and read back; nothing is restyled.
Namespace DevExpress.LookAndFeel

    ''' <summary>A skin setting. The Shared Default is the application-wide one that DefaultLookAndFeel sets.</summary>
    Public Class UserLookAndFeel
        Private Shared ReadOnly _default As New UserLookAndFeel()

        Public Shared ReadOnly Property [Default] As UserLookAndFeel
            Get
                Return _default
            End Get
        End Property

        Public Property SkinName As String = "DevExpress Style"
        Public Property UseWindowsXPTheme As Boolean

        ''' <summary>The skin in use: SkinName.</summary>
        Public ReadOnly Property ActiveSkinName As String
            Get
                Return SkinName
            End Get
        End Property

        ''' <summary>Takes over the settings of another look and feel.</summary>
        Public Sub Assign(ByVal source As UserLookAndFeel)
            If source Is Nothing Then Return
            SkinName = source.SkinName
            UseWindowsXPTheme = source.UseWindowsXPTheme
        End Sub
    End Class

    ''' <summary>The designer component that sets the application-wide look and feel (UserLookAndFeel.Default).</summary>
    Public Class DefaultLookAndFeel
        Inherits Component

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property LookAndFeel As UserLookAndFeel
            Get
                Return UserLookAndFeel.Default
            End Get
        End Property
    End Class

    Public NotInheritable Class LookAndFeelHelper
        Private Sub New()
        End Sub

        ''' <summary>Tells the open forms the look and feel changed: they are repainted.</summary>
        Public Shared Sub ForceDefaultLookAndFeelChanged()
            For Each f As Form In Application.OpenForms
                f.Invalidate(True)
            Next
        End Sub
    End Class

End Namespace

Namespace DevExpress.UserSkins

    ''' <summary>Registers the extra skins; the skin names are accepted without registration here.</summary>
    Public NotInheritable Class BonusSkins
        Private Sub New()
        End Sub

        Public Shared Sub Register()
        End Sub
    End Class

End Namespace

Namespace DevExpress.Portable

    Public Class PortablePadding
        Public Sub New(ByVal all As Integer)
            Me.New(all, all, all, all)
        End Sub

        Public Sub New(ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer)
            Me.Left = left
            Me.Top = top
            Me.Right = right
            Me.Bottom = bottom
        End Sub

        Public ReadOnly Property Left As Integer
        Public ReadOnly Property Top As Integer
        Public ReadOnly Property Right As Integer
        Public ReadOnly Property Bottom As Integer
    End Class

End Namespace
