' Declares the controls that the Windows Forms designer builds for this form, together with the
' state its handlers share for one study. A single DataSet named "Study" holds six tables:
' occurrences, detections, unknowns, the tag list, receiver locations and frequencies. Around it
' sit the file names, stream handles, unit settings, counters and option flags. All of these are
' instance fields, so every method of the form reads and changes the same copies. Field
' initializers build the DataSet and its tables before the designer code runs, so the tables
' already exist when the controls are created.
Imports System
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Math
Imports System.Windows.Forms

Partial Public Class FormDPC
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        ' Instance field initializers, including the DataSet, its tables and the bitmap, run right
        ' after this base call and before InitializeComponent.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only a call from Dispose() passes True; a finalizer call passes False, and managed
        ' objects such as the component container must not be touched then.
        If disposing Then
            ' The container stays Nothing when the designer added no non-visual components, so it
            ' is checked before disposing.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths, so the form's window handle and controls are released
        ' even when disposing is False.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' InitializeComponent assigns each of these fields, and WithEvents lets methods declared with
    ''' Handles clauses attach to their events.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents Load_Tag_List As System.Windows.Forms.MenuItem
    Friend WithEvents Load_Raw_Files As System.Windows.Forms.MenuItem
    Friend WithEvents LabelSelected As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LabelDetections As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Export_Filter As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemDisplayGraphic As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents Menu_psi As System.Windows.Forms.MenuItem
    Friend WithEvents Menu_feet As System.Windows.Forms.MenuItem
    Friend WithEvents Menu_meters As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents Menu_degC As System.Windows.Forms.MenuItem
    Friend WithEvents Menu_degF As System.Windows.Forms.MenuItem
    Friend WithEvents Menu_SaltWater As System.Windows.Forms.MenuItem
    Friend WithEvents Menu_FreshWater As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemExportSURfile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemMore As System.Windows.Forms.MenuItem
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents LabelTags As System.Windows.Forms.Label
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents HelpMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents AboutMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents LaunchHelpMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ButtonSaveDetect As System.Windows.Forms.Button
    Friend WithEvents ButtonScan As System.Windows.Forms.Button
    Friend WithEvents LabelFilePrefix As System.Windows.Forms.Label
    Friend WithEvents LabelFileName As System.Windows.Forms.Label
    Friend WithEvents LabelTelem As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents MenuItemSetFolder As System.Windows.Forms.MenuItem
    Friend WithEvents LabelProjectFolder As System.Windows.Forms.Label
    Friend WithEvents Menu_AdvOptions As System.Windows.Forms.MenuItem
    Friend WithEvents MenuAppend As System.Windows.Forms.MenuItem
    Friend WithEvents DGVtags As System.Windows.Forms.DataGridView
    Friend WithEvents ButtonScanTelemetry As System.Windows.Forms.Button
    Friend WithEvents ButtonConfidence As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Menu_Redo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_TagListSave As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents Menu_Redo_KeepTL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DGVoccur As System.Windows.Forms.DataGridView
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MI_unk As System.Windows.Forms.MenuItem
    Friend WithEvents MI_rxlist As System.Windows.Forms.MenuItem
    Friend WithEvents MI_SaveOccur As System.Windows.Forms.MenuItem
    Friend WithEvents MI_LoadOccur As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents Menu_Graphic As System.Windows.Forms.ToolStripMenuItem
#End Region


    Public start_date As Date
    Public end_date As Date
    ''' <summary>
    ''' This field must stay above the table fields, because initializers run in declaration order;
    ''' moving it below them would leave it Nothing and throw when the first table is added.
    ''' </summary>
    Public study_dataset As DataSet = New DataSet("Study")

    ''' <summary>
    ''' Tables.Add(name) creates an empty table with no columns inside study_dataset; adding a
    ''' second table with the same name would throw.
    ''' </summary>
    Public occur_table As DataTable = study_dataset.Tables.Add("Occurrence")
    Public det_table As DataTable = study_dataset.Tables.Add("Detection")
    Public unk_table As DataTable = study_dataset.Tables.Add("Unknown")
    Public tag_table As DataTable = study_dataset.Tables.Add("TagList")
    Public RXloc_table As DataTable = study_dataset.Tables.Add("RXloc")
    Private LMCfreqs_table As DataTable = study_dataset.Tables.Add("LMCfreqs")

    ''' <summary>
    ''' One 768 by 176 ARGB bitmap is allocated when the form is created and lives as long as the
    ''' form.
    ''' </summary>
    Private outbitmap As New Bitmap(768, 176, Imaging.PixelFormat.Format32bppArgb)
    Private rootdirectorystring As String
    Private SaveFileName As String
    Private SaveFileName2 As String
    Private OpenFileName2 As String
    ''' <summary>
    ''' Only one writer and one reader can be held through these fields at a time; opening another
    ''' replaces the reference without closing the first.
    ''' </summary>
    Private sw As StreamWriter
    Private sr As StreamReader
    Private process_complete As Boolean
    Private file_error As Boolean
    ''' <summary>
    ''' All five dates start at the default Date value until something assigns them.
    ''' </summary>
    Private d0, d1, d2, d3, d4 As Date
    Private clr As Integer
    ''' <summary>
    ''' The multipliers start at zero because Decimal fields default to 0, while the offsets below
    ''' are set to 0 explicitly.
    ''' </summary>
    Private p_mult As Decimal
    Private t_mult As Decimal
    Private t_add As Decimal = 0
    Private p_add As Decimal = 0
    Private current_SUR_file As String
    Private currentRX As String = ""
    Private number_of_tags As Integer = 0
    Private current_file_index As Integer
    Private last_file_index As Integer
    Private current_tagname As String
    Private tagnamespacecntr As Integer
    Private tags_in_file_count As Integer
    Private total_records As Long
    ''' <summary>
    ''' VB gives the upper bound, so this array has 101 slots, indices 0 through 100.
    ''' </summary>
    Private fn(100) As String
    Private ExportFilter As String = ""
    Private teleMIN As Integer = 549
    Private teleMAX As Integer = 851
    'for tag event reconstruction
    Private MAXDELTA As Short = 500
    ''' <summary>
    ''' Likewise this array has 26 elements, indices 0 through 25.
    ''' </summary>
    Private possible(25) As Short
    Private interval_tolerance As Short '+/- self explanatory
    Private ConfMinutes As Integer
    Private MAXminutes As Integer
    'set by user:
    Private PI_div_2 As Integer
    ''' <summary>
    ''' These flags all start False, so nothing counts as loaded until code sets them.
    ''' </summary>
    Private justloaded As Boolean = False
    Private taglistfileloaded As Boolean = False
    Private surfileloaded As Boolean = False
    ''' <summary>
    ''' Unlike the other flags, this one starts True.
    ''' </summary>
    Private LatLonNSEW As Boolean = True
    Private isMiniSUR As Boolean = False
    Private isUSR As Boolean = False
    Private hasTelemetry As Boolean = False
    ''' <summary>
    ''' The three counters start at zero for each new form instance.
    ''' </summary>
    Private TelemCount As Integer = 0
    Private IdCount As Integer = 0
    Private DetCount As Integer = 0
    'Define Constants
    Private Const LOGERR = -1
    Private Const RC_CSUM = 4
    Private Const RC_BARE = 2   'seen this - does not conform to RCBx2
    Private Const RCBx2 = 3 'only this is expected in this app
    Private Const ACT_X2 = 5
    Private Const ACT_X1 = 2
    Private Const ACT_TELEM = 1
    Private Const ACT_TELEM_ERR = 0
    Private Const MINUTES_WINDOW = 60
    ''' <summary>
    ''' These strings start as "PSI" and "degC".
    ''' </summary>
    Private p_units As String = "PSI"
    Private t_units As String = "degC"
    Private NormalS256Telemetry As Boolean = True
    Private ConfidenceFilter As Integer = -1

    ''' <summary>
    ''' Application.StartupPath is the folder holding the running executable, read once when the
    ''' form is constructed; later changes to this field do not affect it.
    ''' </summary>
    Public StudyPath As String = Application.StartupPath

End Class
