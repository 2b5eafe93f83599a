Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Namespace Support.UI
''' <summary>
''' Wraps the process-wide Application.UseWaitCursor. Constructing turns the wait cursor on and
''' Dispose turns it off. The flag is shared, so disposing any instance clears it even while another
''' instance is still alive.
''' </summary>
Public NotInheritable Class HourglassHelper
    Implements IDisposable

#Region "Local Variables"

    Private disposedValue As Boolean = False   ' To detect redundant calls

#End Region

#Region "Constructor"

    Public Sub New()
        Enabled = True
    End Sub

#End Region

#Region "External Calls"

    <DllImport("user32")> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wp As IntPtr, ByVal lp As IntPtr) As Integer
    End Function

#End Region

#Region "Public Methods"

    Public Property Enabled() As Boolean
        Get
            Return Application.UseWaitCursor
        End Get
        Set(ByVal value As Boolean)
            ' Acts only on a change, so setting the current value sends nothing.
            If value <> Application.UseWaitCursor Then
                Application.UseWaitCursor = value

                Dim f As Form = Form.ActiveForm
                ' May be closing, try another form
                If f Is Nothing AndAlso Application.OpenForms.Count > 0 Then
                    f = Application.OpenForms(0)
                End If

                ' The message is sent only from the form's own thread and only when the form has a
                ' window handle.
                If f IsNot Nothing AndAlso Not f.InvokeRequired AndAlso f.Handle <> IntPtr.Zero Then
                    SendMessage(f.Handle, &H20, f.Handle, New IntPtr(1))
                End If
            End If
        End Set
    End Property

#End Region

#Region "Protected/Private Methods"

    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' No additional resources to clean up themselves, thus there is no distinct behavior depending on the flag 'disposing'

            Enabled = False
        End If
        ' Set on every call, but only the first call switches the cursor off.
        Me.disposedValue = True
    End Sub

#End Region

#Region " IDisposable Support "

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
End Namespace
