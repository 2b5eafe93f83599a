' Draws a check box the way a DevExpress check editor would, onto any Graphics surface, without
' creating an editor control.
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraEditors.Drawing
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.ViewInfo
Imports System.Drawing

Namespace Support.UI
Friend NotInheritable Class PaintHelper

#Region "Constructor"

    Public Sub New()
    End Sub

#End Region

#Region "Friend Methods"

    Friend Shared Sub DrawCheckBox(ByVal g As Graphics, ByVal edit As RepositoryItemCheckEdit, ByVal r As Rectangle, ByVal [checked] As Boolean)
        ' A new view info and painter come from the repository item on each call; CalcViewInfo
        ' runs only after value and bounds are set.
        Dim vi As CheckEditViewInfo = CType(edit.CreateViewInfo(), CheckEditViewInfo)
        Dim painter As CheckEditPainter = CType(edit.CreatePainter(), CheckEditPainter)
        vi.EditValue = [checked]
        vi.Bounds = r
        vi.CalcViewInfo(g)
        Dim e As New ControlGraphicsInfoArgs(vi, New GraphicsCache(g), r)
        painter.Draw(e)
        e.Cache.Dispose()
    End Sub

#End Region

End Class
End Namespace
