' Stand-in for the DevExpress splash screen manager (DevExpress.XtraSplashScreen): shows a wait form of a given type non-modally over its owner form.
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

        Public Sub ShowWaitForm()
            If IsSplashFormVisible Then Throw New InvalidOperationException("The wait form is already shown.")
            _form = CType(Activator.CreateInstance(_formType), Form)
            If _owner IsNot Nothing AndAlso _owner.Visible Then
                _form.StartPosition = FormStartPosition.CenterParent
                _form.Show(_owner)
            Else
                _form.Show()
            End If
            _form.Refresh()
        End Sub

        Public Sub SetWaitFormDescription(ByVal description As String)
            If Not IsSplashFormVisible Then Return
            Dim setter As Reflection.MethodInfo = _form.GetType().GetMethod("SetDescription", New Type() {GetType(String)})
            If setter IsNot Nothing Then
                setter.Invoke(_form, New Object() {description})
            Else
                _form.Text = description
            End If
            _form.Refresh()
        End Sub

        ''' <summary>Repaints the wait form now (the caller may be keeping the UI thread busy).</summary>
        Public Sub Invalidate()
            If IsSplashFormVisible Then _form.Refresh()
        End Sub

        Public Sub CloseWaitForm()
            If _form Is Nothing Then Return
            _form.Close()
            _form.Dispose()
            _form = Nothing
            If _owner IsNot Nothing AndAlso Not _owner.IsDisposed AndAlso _owner.Visible Then _owner.Activate()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso _form IsNot Nothing Then _form.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
