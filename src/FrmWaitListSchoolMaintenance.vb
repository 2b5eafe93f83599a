' Designer-side part of a DevExpress form class: it declares the grid, tab, rich-edit, label and
' button controls as WithEvents fields, the private state fields, and the Dispose override that
' releases the designer's component container. The form's other code reads and writes these
' fields. It also attaches event handlers to the controls through the WithEvents bindings. The
' grid, its view, its columns and its repository editors are declared together here and have to
' stay consistent with each other.
Imports System.ComponentModel
Imports TelmeTia.Support
Imports TelmeTia.Support.TelmeTia
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTab
Imports Newtonsoft.Json
Imports Zalnevel.ExtrasAttribute
Imports Zalnevel.LockScreenHelper

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend NotInheritable Class FrmWaitListSchoolMaintenance
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose (disposing True), never on the
        ' finalizer path. The Nothing check covers a form whose designer created no container-held
        ' components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call always runs, whatever the value of disposing, so the form's own window
        ' resources are released in both paths.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods declared with Handles clauses bind to these controls' events.
    ''' Renaming or retyping a field breaks those bindings.
    ''' </summary>
    Friend WithEvents GC_Child As DevExpress.XtraGrid.GridControl
    Friend WithEvents GV_Child As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colChildID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSponsorID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFirstName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMI As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGender As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colRelationship As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDOB As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Lbl_Child As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BtnExit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents colComment As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents MemoComment As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents BtnEnroll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents colFullName As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' Repository items are reusable in-cell editors that a grid column can reference. They are not
    ''' standalone controls on the form.
    ''' </summary>
    Friend WithEvents LUE_Gender As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents LUE_Relationships As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents colDate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LblSponsor As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LblSchoolName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Age As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BtnCopyEmail As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnCopyPhone As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnCopyAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents TabSponsor As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Tab2ndSponsor As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Lbl2ndSponsor As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PNLCRMWL As DevExpress.XtraEditors.PanelControl
    Friend WithEvents RECParent As DevExpress.XtraRichEdit.RichEditControl
    Friend WithEvents RECChild As DevExpress.XtraRichEdit.RichEditControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BtnCRMCopy As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnExport As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnCrmMapping As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnReenterPassword As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents colIsAlreadyImported As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' A check-edit repository item, usable to render a Boolean column as a checkbox inside the
    ''' grid.
    ''' </summary>
    Friend WithEvents CE_Imported As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents LblAlreadyEnrolled As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BtnCrmStatusMapping As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents colIsMissingNameData As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CE_Missing As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents lblMissingData As DevExpress.XtraEditors.LabelControl

    ''' <summary>
    ''' Private state for one form instance. Integer fields start at 0, Boolean fields at False, and
    ''' object fields at Nothing until the form's code assigns them.
    ''' </summary>
    Private _schoolId As Integer
    Private _school As School
    Private _workDs As DataSet
    Private _loadComplete As Boolean
    Private _relationshipList As List(Of TypesTableReadOnly)
    ''' <summary>
    ''' Gives keyed lookup of TypesTableReadOnly items by Integer, alongside the ordered list above
    ''' that holds the same element type.
    ''' </summary>
    Private _relationshipDict As Dictionary(Of Integer, TypesTableReadOnly)
    Private _activeEnrollmentSponsor As Integer
    Private _isAuthenticated As Boolean
    Private _crmSchoolMapping As Support.TelmeTia.CRMSchoolMappingItem

    ''' <summary>
    ''' Shared, unlike the fields around it: one value is common to every instance of this form, so
    ''' assigning it from any instance changes what all the others see.
    ''' </summary>
    Public Shared _userID As Integer

    Private _zalnevelUser As ZalneVelUser
    Private _isSystemSupervisor As Boolean
    Private _hasUsernamePassword As Boolean

    Private _Logger As CRMLogManager
    Private _RefreshParent As Boolean

#Region " FormRetractor "
    ''' <summary>
    ''' Dim at class level declares a Private field. It starts False until it is assigned.
    ''' </summary>
    Dim isLocked As Boolean

    ''' <summary>
    ''' Stays Nothing until assigned, so code that uses it must first make sure it has been created.
    ''' </summary>
    Dim lockScreen As LockScreenHelper.LockSplash

    Dim _formLoop As LockScreenHelper.FormIterate

#End Region

End Class
