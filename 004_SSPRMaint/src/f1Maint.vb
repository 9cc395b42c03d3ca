Imports System.Data.SqlClient
Imports System.DirectoryServices
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Resources
Imports System.DirectoryServices.AccountManagement
Imports MimeKit
Imports ucAMCfg
Imports System.ServiceProcess
Imports System.ServiceProcess.ServiceController
Imports System.Configuration.Install
Imports log4net
Imports log4net.Repository.Hierarchy
Imports log4net.Appender
Imports log4net.Layout

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class f1Maint
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Can stay Nothing when the form has no component needing a container. Disposal code must test
    ''' it before calling Dispose.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    ''' <summary>
    ''' An OpenFileDialog keeps FileName between calls to ShowDialog. Reusing one of these dialogs
    ''' starts from the previous choice unless FileName is cleared.
    ''' </summary>
    Friend WithEvents ofdDisable As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ofdEMRemove As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ofdEMDelQs As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ckbEMDisabled As System.Windows.Forms.CheckBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents ckbEMEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents CkbEMDelQs As System.Windows.Forms.CheckBox
    Friend WithEvents tbEMDelQFN As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents tbEMDelQsSubj As System.Windows.Forms.TextBox
    Friend WithEvents ckbEMRemove As System.Windows.Forms.CheckBox
    Friend WithEvents tbEMRemFN As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents tbEMRemoveSubj As System.Windows.Forms.TextBox

    ''' <summary>
    ''' The value is in seconds. If it feeds Timer.Interval, which takes milliseconds, it must be
    ''' multiplied by 1000, so 3 becomes 3000.
    ''' </summary>
    Private Const SplashSeconds As Integer = 3
    Friend Const STS_EMAIL_SENT As String = "Email sent"
    ''' <summary>
    ''' Protected Friend makes this context reachable from other forms in the assembly and from
    ''' derived classes. Code that reads this field works against the same tracked, unsaved changes
    ''' as this form.
    ''' </summary>
    Protected Friend DB1Ents As Database1Entities
    Private blDBConfigFull As BindingList(Of Config)        '   used for CBs on Config tab
    Private blvUAV As BindingListView(Of UAV)
    ''' <summary>
    ''' Protected Friend and Nothing until assigned. Code outside this form must check it before
    ''' reading members.
    ''' </summary>
    Protected Friend _license As License
    ''' <summary>
    ''' These are two independent flags, one per file kind. Clearing one leaves the other set. Both
    ''' start False.
    ''' </summary>
    Private CustomTabSFDirty As Boolean
    Private CustomTabCFDirty As Boolean
    ''' <summary>
    ''' Nothing until assigned, so test it before calling String methods on it.
    ''' </summary>
    Private v2ImportEMTo As String
    ''' <summary>
    ''' Starts at 0 until assigned.
    ''' </summary>
    Private _uid As Integer
    Private _ur As DB.UserRec
    ''' <summary>
    ''' Being Shared, one value serves every f1Maint instance and outlives any single form object in
    ''' the process. It reads 0 until assigned.
    ''' </summary>
    Private Shared _oldDbVers As Integer        '   set when User logs in during App Init - so code can tell if it's older than 3.2.002


    '   used to track row add/update/delete - clear on save/discard edits
    Private displayOrderChanged As Boolean
    ''' <summary>
    ''' All three start at 0, so a 0 here can also mean no value has been recorded yet.
    ''' </summary>
    Private ndo, cdo, cid As Integer        '   displayOrder New/Current, and ID Current
    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Private disabledRow As Boolean
    Protected Friend f2AddQ As f2AddQ     '   form for add new QA [create then Show()]
    ''' <summary>
    ''' A form shown with Show() is disposed when it closes. Showing it again after that needs a new
    ''' instance assigned here.
    ''' </summary>
    Protected Friend f2AddD As f2AddDomain
    Protected Friend f2AddDA As f2AddDA
    ''' <summary>
    ''' Starts as DialogResult.None, which lets a check tell "no result stored yet" apart from OK or
    ''' Cancel.
    ''' </summary>
    Private f2LocateDBdr As DialogResult
    Private formLoadedOK As Boolean         '   set at end of Form_Load() - don't attempt to Close() if failed - will cause Closing event processing to abort
    Private _noShowUI As Boolean               '   "grey-out" (disable) all UI items - they would see this with user prev logged in
    ''' <summary>
    ''' Shared and Public, so any code in the process can set it, and every instance of this form
    ''' sees the same value. It starts False.
    ''' </summary>
    Public Shared _attachDB As Boolean    ' to enable Create/attach if NO configDB - and not caught during config changes...
    ''' <summary>
    ''' Nothing until assigned, so test it before display or comparison.
    ''' </summary>
    Private dbServer As String
    Protected Friend _newFailed As Boolean ' 20171001-ish - set true on failed New init to avoid second Closing event (and msgBox())
    ''' <summary>
    ''' Starts False and stays so until set explicitly. Nothing in the Form type sets it.
    ''' </summary>
    Private f1Shown As Boolean

    ''' <summary>
    ''' Starts False, so whatever warning it guards runs until this is set True.
    ''' </summary>
    Private userBackupWarningDone As Boolean
    ''' <summary>
    ''' String fields start as Nothing, not "". Concatenation treats Nothing as empty, but calling a
    ''' String method on it throws.
    ''' </summary>
    Private EMDelQBody As String
    Private EMRemBody As String


End Class
