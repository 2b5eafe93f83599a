Imports TelmeTia.Support
Imports DevExpress.XtraEditors.Repository
Imports System.ComponentModel
Imports Zalnevel.LockScreenHelper

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend NotInheritable Class FrmWaitlistEnrollment
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CBE_SecondImport As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents RIDateEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents RI2ndDateEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents ColChildrenPossibleDupicate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CE_ChildPossibleDuplicate As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents CE_SponsorPossibleDuplicate As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents ColSponsorPossibleDuplicate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Col2ndPossibleDup As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CE_Sponsor2_PossibleDuplicate As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnCancelMergeSponsors As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnChildSearchMerger As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnCancelMergeChild As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents LblMerge As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LblAlert As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BtnSearchMergeSponsor As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ChkHiddenAccounts As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LblLogging2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LblLogging1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblExistingAccount As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CE_Fred As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents picYellowDot As System.Windows.Forms.PictureBox

    Private _originalSchoolID As Integer
    Private _originalSchool As Support.School
    Private _sponsor As Support.Person
    Private _secondarySponsor As Support.Person
    ''' <summary>
    ''' This working list is a separate List from the one below. Adding to or removing from one does
    ''' not change the other's membership, although both may hold the same WaitlistChild objects.
    ''' </summary>
    Private _waitlistChildren As List(Of Support.WaitlistChild)

    ''' <summary>
    ''' This variable appears to be used for Merge Functions
    ''' </summary>
    Private _childRelID As Integer
    ''' <summary>
    ''' An Integer field starts at 0 until it is assigned.
    ''' </summary>
    Private _selectedTotal As Integer
    ''' <summary>
    ''' Holding this typed reference keeps the referenced form object reachable for as long as this
    ''' form is.
    ''' </summary>
    Private _parentFrm As FrmWaitListSchoolMaintenance

    ''' <summary>
    ''' Dictionary for the AR.Account of the Sponsors, who hold the listing of the AR.Account objects available to them.  The AR.Account
    ''' has and IsDisplay flag.  IsDisplay is used to remove logically removed accounts.
    ''' </summary>
    Private _accountDict As Dictionary(Of Integer, List(Of AR.AccountBriefReadOnlyItem))
    ''' <summary>
    ''' The account lists are plain List objects, so a combo box filled from them does not update
    ''' itself when either list changes afterward.
    ''' </summary>
    Private _acctComboListAll As List(Of Support.BasicItem)
    Private _acctComboListVisible As List(Of Support.BasicItem)
    Private _zalnevelUserID As Integer
    ''' <summary>
    ''' Color is a structure, so this field keeps its own copy. Later changes to a control's
    ''' BackColor do not alter the value stored here.
    ''' </summary>
    Private _originalBackColor As Color
    ''' <summary>
    ''' Dictionary catalog of BindingLists of found Duplicates during the search
    ''' </summary>
    ''' <remarks>The Value is a BindingList(Of Person) of found possible duplicates</remarks>
    Private _searchResultsDictionary As Dictionary(Of String, BindingList(Of Support.Person))
    Private _originalSponsor As Support.Person
    Private _originalSecondarySponsor As Support.Person
    ''' <summary>
    ''' Boolean fields start as False until they are set.
    ''' </summary>
    Private _showChildLabel As Boolean
    Private _showSponsorsLabel As Boolean

    Private _logTypeID As Integer
    ''' <summary>
    ''' Unless a comparer is supplied when the dictionary is created, keys are case-sensitive.
    ''' Reading an absent key through the indexer throws instead of returning Nothing.
    ''' </summary>
    Private _originals As Dictionary(Of String, String)

End Class
