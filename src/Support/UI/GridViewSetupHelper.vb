' Applies one fixed look and behavior to a DevExpress grid view: row focus, always-visible editor
' buttons, white rows with black text, printing with every detail expanded, and no user sorting,
' filtering, grouping, moving or resizing of columns or their menus. The flag separates the main
' view, which manages master-detail expansion, from nested views, which never scroll. Column
' headers are made bold in a loop over the columns present at call time, so the columns must
' already exist when this runs.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils

Namespace Support.UI
Public Class GridViewSetupHelper

    Public Shared Sub SetupGridView(ByVal gridView As GridView, ByVal isMainView As Boolean)
        gridView.FocusRectStyle = DrawFocusRectStyle.RowFocus
        gridView.RowHeight = 22

        gridView.ShowButtonMode = ShowButtonModeEnum.ShowAlways
        gridView.ScrollStyle = ScrollStyleFlags.LiveVertScroll
        gridView.VertScrollVisibility = ScrollVisibility.Auto

        ' Editors open when the mouse button is released, and their text is not all selected on
        ' entry.
        gridView.OptionsBehavior.AutoSelectAllInEditor = False
        gridView.OptionsBehavior.EditorShowMode = EditorShowMode.MouseUp
        gridView.OptionsCustomization.AllowColumnMoving = False
        gridView.OptionsCustomization.AllowFilter = False
        gridView.OptionsCustomization.AllowGroup = False
        gridView.OptionsCustomization.AllowSort = False
        gridView.OptionsCustomization.AllowColumnResizing = False

        ' Only the main view gets the detail rules: empty details can still be expanded, opening
        ' one master row collapses the other, and the tabs above a detail are hidden.
        If (isMainView) Then
            gridView.OptionsDetail.AllowExpandEmptyDetails = True
            gridView.OptionsDetail.AllowOnlyOneMasterRowExpanded = True
            gridView.OptionsDetail.ShowDetailTabs = False
        Else
            ' nested gridViews will always be a fixed size - no scroll bar
            gridView.VertScrollVisibility = ScrollVisibility.Never
        End If

        gridView.OptionsFilter.AllowFilterEditor = False
        gridView.OptionsMenu.EnableColumnMenu = False
        gridView.OptionsMenu.EnableFooterMenu = False
        gridView.OptionsMenu.EnableGroupPanelMenu = False

        gridView.OptionsPrint.ExpandAllDetails = True
        gridView.OptionsPrint.PrintDetails = True

        gridView.OptionsView.RowAutoHeight = True
        gridView.OptionsView.ShowFilterPanelMode = ShowFilterPanelMode.Never
        gridView.OptionsView.ShowGroupPanel = False

        ' Focused and focused-cell backgrounds match normal rows, so focus shows only through the
        ' row focus rectangle set above.
        gridView.Appearance.Row.BackColor = Drawing.Color.White
        gridView.Appearance.FocusedRow.BackColor = Drawing.Color.White
        gridView.Appearance.HideSelectionRow.BackColor = Drawing.Color.White
        gridView.Appearance.FocusedCell.BackColor = Drawing.Color.White

        gridView.Appearance.Row.ForeColor = Drawing.Color.Black
        gridView.Appearance.FocusedRow.ForeColor = Drawing.Color.Black
        gridView.Appearance.SelectedRow.ForeColor = Drawing.Color.Black
        gridView.Appearance.FocusedCell.ForeColor = Drawing.Color.Black
        gridView.Appearance.HideSelectionRow.ForeColor = Drawing.Color.Black

        'Changes each Grid Column headers font to bold
        For i = 0 To gridView.Columns.Count - 1
            ' New Font(font, Bold) copies the header's current family and size with only the style
            ' replaced; a column added after this call keeps its regular header font.
            Dim font As Drawing.Font = gridView.Columns(i).AppearanceHeader.Font
            gridView.Columns(i).AppearanceHeader.Font = New Drawing.Font(font, Drawing.FontStyle.Bold)
        Next

    End Sub

End Class
End Namespace
