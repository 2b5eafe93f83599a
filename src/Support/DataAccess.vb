' Defines the data-access layer's exceptions: one base type that derives from Exception, and four
' subtypes for unique-constraint, login, foreign-key and deadlock failures. Each type offers the
' three usual constructors. Callers can therefore catch DataAccessLayerException to handle all of
' these failures at once, or catch a single subtype for one case.
Imports System.Data.SqlClient

Namespace Support
    Public Class DataAccessLayerException
        Inherits Exception
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(ByVal message As String, ByVal innerException As Exception)
            MyBase.New(message, innerException)
        End Sub
    End Class

    Public Class DataAccessLayerUniqueConstraintException
        Inherits DataAccessLayerException
        ''' <summary>
        ''' With no explicit MyBase.New, Visual Basic calls the base parameterless constructor
        ''' implicitly, so this behaves like the base type's empty constructor.
        ''' </summary>
        Public Sub New()
        End Sub
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
        ''' <summary>
        ''' Passing the inner exception keeps the original failure reachable through InnerException.
        ''' </summary>
        Public Sub New(ByVal message As String, ByVal innerException As Exception)
            MyBase.New(message, innerException)
        End Sub
    End Class

    Public Class DataAccessLayerLoginException
        Inherits DataAccessLayerException
        Public Sub New()
        End Sub
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(ByVal message As String, ByVal innerException As Exception)
            MyBase.New(message, innerException)
        End Sub
    End Class

    Public Class DataAccessLayerForeignKeyException
        Inherits DataAccessLayerException
        Public Sub New()
        End Sub
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(ByVal message As String, ByVal innerException As Exception)
            MyBase.New(message, innerException)
        End Sub
    End Class

    Public Class DataAccessLayerDeadLockException
        Inherits DataAccessLayerException
        Public Sub New()
        End Sub
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(ByVal message As String, ByVal innerException As Exception)
            MyBase.New(message, innerException)
        End Sub
    End Class

End Namespace
