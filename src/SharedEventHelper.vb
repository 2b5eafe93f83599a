' Relays progress messages and completion counts through shared events. Code outside the assembly
' can subscribe but cannot raise them, because the On... raisers are Friend. The events are
' Shared, so a handler stays attached to the type until it is removed, not to any instance.
Option Strict On


Public Class SharedEventHelper

#Region " Messages "

    Public Shared Event MessageSent(ByVal message As String)

    Friend Shared Sub OnMessageSent(ByVal message As String)
        RaiseEvent MessageSent(message)
    End Sub


#End Region

#Region " Batch "

    ''' <summary>
    ''' Passes the count sent so far, the total to send and a status id, so subscribers can show
    ''' progress such as 40 of 100.
    ''' </summary>
    Public Shared Event BatchCompleted(ByVal numberSent As Int32, ByVal totalNumberToSend As Int32, ByVal crmStatusID As Integer)

    Friend Shared Sub OnBatchCompleted(ByVal numberSent As Int32, ByVal totalNumberToSend As Int32, ByVal crmStatusID As Integer)
        RaiseEvent BatchCompleted(numberSent, totalNumberToSend, crmStatusID)
    End Sub

#End Region

#Region " Centers "

    Public Shared Event CentersCompleted(ByVal numberSent As Int32)

    Friend Shared Sub OnCentersCompleted(ByVal numberSent As Int32)
        RaiseEvent CentersCompleted(numberSent)
    End Sub

#End Region

#Region " Classrooms "

    ''' <summary>
    ''' Passes the classroom count together with the center id it belongs to.
    ''' </summary>
    Public Shared Event ClassroomsCompleted(ByVal numberSent As Int32, ByVal crmCenterId As Int32)

    Friend Shared Sub OnClassroomsCompleted(ByVal numberSent As Int32, ByVal crmCenterId As Int32)
        RaiseEvent ClassroomsCompleted(numberSent, crmCenterId)
    End Sub

#End Region

End Class
