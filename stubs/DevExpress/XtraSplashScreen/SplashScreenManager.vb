' Stand-in for the DevExpress splash screen manager (DevExpress.XtraSplashScreen): shows a wait form of a given type over its owner form, on its own thread.
Namespace DevExpress.XtraSplashScreen

    ''' <summary>
    ''' Shows, updates and closes one wait form. The form type is created by its parameterless constructor;
    ''' SetWaitFormDescription calls its SetDescription(String) when it has one, else sets its caption.
    ''' </summary>
    Public Class SplashScreenManager
        Inherits Component

        Private ReadOnly _owner As Form
        Private ReadOnly _formType As Type
        Private _form As Form

        Public Sub New(ByVal parentForm As Form, ByVal formType As Type, ByVal useFadeIn As Boolean, ByVal useFadeOut As Boolean)
            _owner = parentForm
            _formType = formType
        End Sub

        Public Property ClosingDelay As Integer

        Public ReadOnly Property IsSplashFormVisible As Boolean
            Get
                Return _form IsNot Nothing AndAlso Not _form.IsDisposed AndAlso _form.Visible
            End Get
        End Property

        ''' <summary>Shows the wait form on a thread of its own, as DevExpress does, so it keeps painting while the caller's UI thread is busy.</summary>
        Public Sub ShowWaitForm()
            If IsSplashFormVisible Then Throw New InvalidOperationException("The wait form is already shown.")
            Dim ownerBounds As Rectangle = If(_owner IsNot Nothing AndAlso _owner.Visible, _owner.Bounds, Rectangle.Empty)
            Dim shown As New Threading.ManualResetEvent(False)
            Dim formThread As New Threading.Thread(
                Sub()
                    Dim waitForm As Form = CType(Activator.CreateInstance(_formType), Form)
                    If Not ownerBounds.IsEmpty Then
                        waitForm.StartPosition = FormStartPosition.Manual
                        waitForm.Location = New Point(ownerBounds.X + (ownerBounds.Width - waitForm.Width) \ 2, ownerBounds.Y + (ownerBounds.Height - waitForm.Height) \ 2)
                    End If
                    AddHandler waitForm.Shown, Sub() shown.Set()
                    _form = waitForm
                    Application.Run(waitForm)
                End Sub) With {.IsBackground = True}
            formThread.SetApartmentState(Threading.ApartmentState.STA)
            formThread.Start()
            shown.WaitOne(10000)
        End Sub

        Public Sub SetWaitFormDescription(ByVal description As String)
            If Not IsSplashFormVisible Then Return
            Dim waitForm As Form = _form
            Dim setter As Reflection.MethodInfo = waitForm.GetType().GetMethod("SetDescription", New Type() {GetType(String)})
            waitForm.Invoke(New MethodInvoker(
                Sub()
                    If setter IsNot Nothing Then
                        setter.Invoke(waitForm, New Object() {description})
                    Else
                        waitForm.Text = description
                    End If
                    waitForm.Refresh()
                End Sub))
        End Sub

        ''' <summary>Repaints the wait form now.</summary>
        Public Sub Invalidate()
            If IsSplashFormVisible Then _form.Invoke(New MethodInvoker(AddressOf _form.Refresh))
        End Sub

        Public Sub CloseWaitForm()
            If _form Is Nothing Then Return
            Dim waitForm As Form = _form
            _form = Nothing
            ' Closing the form ends its thread's message loop, which disposes it.
            If Not waitForm.IsDisposed Then waitForm.Invoke(New MethodInvoker(AddressOf waitForm.Close))
            If _owner IsNot Nothing AndAlso Not _owner.IsDisposed AndAlso _owner.Visible Then _owner.Activate()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso _form IsNot Nothing AndAlso Not _form.IsDisposed Then _form.Invoke(New MethodInvoker(AddressOf _form.Close))
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
