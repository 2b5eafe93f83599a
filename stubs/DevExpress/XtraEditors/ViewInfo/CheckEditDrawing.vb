' Stand-in for the DevExpress editor view-info and painter classes: draws a check box glyph for a RepositoryItemCheckEdit without a control.
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors.ViewInfo

    ''' <summary>Wraps a Graphics for painters; Dispose leaves the Graphics itself alone.</summary>
    Public Class GraphicsCache
        Implements IDisposable

        Public Sub New(ByVal g As Graphics)
            Graphics = g
        End Sub

        Public ReadOnly Property Graphics As Graphics

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>What an editor shows in a rectangle: its settings, value and bounds.</summary>
    Public Class BaseEditViewInfo
        Public Sub New(ByVal item As RepositoryItem)
            Me.Item = item
        End Sub

        Public ReadOnly Property Item As RepositoryItem
        Public Property EditValue As Object
        Public Property Bounds As Rectangle

        ''' <summary>
        ''' Empty in this stub, so a plain BaseEditViewInfo never computes anything. DevExpress view
        ''' infos compute their layout here.
        ''' </summary>
        Public Overridable Sub CalcViewInfo(ByVal g As Graphics)
        End Sub
    End Class

    Public Class CheckEditViewInfo
        Inherits BaseEditViewInfo

        Public Sub New(ByVal item As RepositoryItemCheckEdit)
            MyBase.New(item)
        End Sub

        ''' <summary>The state worked out from EditValue by CalcViewInfo.</summary>
        Public Property CheckState As CheckState
        ''' <summary>The glyph rectangle worked out by CalcViewInfo: a square centred in Bounds.</summary>
        Public Property CheckBounds As Rectangle

        Public Overrides Sub CalcViewInfo(ByVal g As Graphics)
            Dim item As RepositoryItemCheckEdit = CType(Me.Item, RepositoryItemCheckEdit)
            If TypeOf EditValue Is Boolean AndAlso Not TypeOf item.ValueChecked Is Boolean Then
                CheckState = If(CBool(EditValue), CheckState.Checked, CheckState.Unchecked)
            Else
                CheckState = item.GetCheckState(EditValue)
            End If
            Dim side As Integer = Math.Max(0, Math.Min(Math.Min(Bounds.Width, Bounds.Height), 13))
            CheckBounds = New Rectangle(Bounds.Left + (Bounds.Width - side) \ 2, Bounds.Top + (Bounds.Height - side) \ 2, side, side)
        End Sub
    End Class

    Public Class ControlGraphicsInfoArgs
        Public Sub New(ByVal viewInfo As BaseEditViewInfo, ByVal cache As GraphicsCache, ByVal bounds As Rectangle)
            Me.ViewInfo = viewInfo
            Me.Cache = cache
            Me.Bounds = bounds
        End Sub

        Public ReadOnly Property ViewInfo As BaseEditViewInfo
        Public ReadOnly Property Cache As GraphicsCache
        Public ReadOnly Property Bounds As Rectangle
    End Class

    Public MustInherit Class BaseEditPainter
        Public MustOverride Sub Draw(ByVal info As ControlGraphicsInfoArgs)
    End Class

    ''' <summary>Draws the check glyph (or the item's state picture when CheckStyle is UserDefined).</summary>
    Public Class CheckEditPainter
        Inherits BaseEditPainter

        Public Overrides Sub Draw(ByVal info As ControlGraphicsInfoArgs)
            Dim vi As CheckEditViewInfo = CType(info.ViewInfo, CheckEditViewInfo)
            Dim item As RepositoryItemCheckEdit = CType(vi.Item, RepositoryItemCheckEdit)
            Dim g As Graphics = info.Cache.Graphics
            If vi.CheckBounds.Width <= 0 Then Return
            If item.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined Then
                Dim picture As Image = item.PictureUnchecked
                If vi.CheckState = CheckState.Checked Then picture = item.PictureChecked
                If vi.CheckState = CheckState.Indeterminate Then picture = item.PictureGrayed
                If picture IsNot Nothing Then
                    g.DrawImage(picture, vi.CheckBounds)
                    Return
                End If
            End If
            Dim state As ButtonState = ButtonState.Normal
            If vi.CheckState = CheckState.Checked Then state = ButtonState.Checked
            If vi.CheckState = CheckState.Indeterminate Then state = ButtonState.Checked Or ButtonState.Inactive
            If item.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio Then
                ControlPaint.DrawRadioButton(g, vi.CheckBounds, state)
            Else
                ControlPaint.DrawCheckBox(g, vi.CheckBounds, state Or ButtonState.Flat)
            End If
        End Sub
    End Class

End Namespace
