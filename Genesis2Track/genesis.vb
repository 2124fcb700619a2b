<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Genesis
    Inherits System.Windows.Forms.Form

    'declaration of objects used in Main file
    Public MyZoneController As New ZoneController            'controller object used for active controller
    ''' <summary>
    ''' This is its own instance, separate from MyZoneController, so changes made in edit mode land
    ''' on this object rather than on the active controller's object.
    ''' </summary>
    Public EditController As New ZoneController              'controller object used for edit mode
    ''' <summary>
    ''' This is a third separate instance, so a previewed configuration can be shown and discarded
    ''' without touching the active or edit objects.
    ''' </summary>
    Public PreviewController As New ZoneController           'controller object used for preview feature
    Public LogicMethods As New LogicMethods                  'class handles zone control logic calculations
    Public TrackLogicMethods As New TrackLogicMethods        'class handles track synchronization calculations
    Public ConfigFiles As New ConfigFiles                    'class handles saving/loading config files

    'utility variables
    Private ReturnBytes() As Byte                            'returnbytes buffer used to store bytes from config files before controller is initialized and before com messages arrive

    ''' <summary>
    ''' Defaults to False until set. It is Public so that child forms can read it through this form.
    ''' </summary>
    Public EditMode As Boolean                               'auto configure variable which lets child forms know ptoperty page is being used automatically
    ''' <summary>
    ''' Defaults to False, so the form starts outside preview mode.
    ''' </summary>
    Public PreviewMode As Boolean                            'preview features is being displayed

    'temp storage for controller description byte array to load from config file. Used to store data before controller object is initialized, and pass data between forms
    Public TempReturn() As Byte

    ''' <summary>
    ''' Like the other logic strings below, this holds Nothing until assigned. VB string comparison
    ''' treats Nothing as equal to an empty string, but calling a String method on it throws.
    ''' </summary>
    Public MySpecialLogicText As String                      'string stores special logic code to display in advanced settings
    Public EditSpecialLogicText As String                    'temp store for special logic string
    Public PreviewSpecialLogicText As String                 'temp store for Preview IOP special logic text display
    Public MyTrackingLogicText As String                     'string stores tracking logic code to display in advanced settings
    Public EditTrackingLogicText As String                   'temp store for tracking logic string
    Public PreviewTrackingLogictext As String                'temp store for preview IOP tracking logic text display

    ''' <summary>
    ''' Defaults to False until the wizard assigns it.
    ''' </summary>
    Public WizardExitStatus As Boolean                       'Tracks status of tracking wizard- Cancel vs ok
    ''' <summary>
    ''' Holds Nothing until assigned, so UBound or a loop over it fails before a file has been read.
    ''' </summary>
    Public MyFileBytes() As Byte                             'used to get config file data and pass to wizard

    'connection address variables
    Public LocalAddress As Integer                           'holds Address of device to map i.e. local device
    ''' <summary>
    ''' Both addresses start at 0 until set.
    ''' </summary>
    Public RemoteAddress As Integer                          'holds address of device used to map remote device
    ''' <summary>
    ''' Defaults to False, so anything that checks it treats the form as not ready until it is set
    ''' to True.
    ''' </summary>
    Public GenesisFirstLoad As Boolean                       'flag used to validate that all modules are start and ready to receive messages from COM port

    'constants
    Public Const REMOTETIMEERROR As Byte = 131               'error code for timing out on a remote device
    ''' <summary>
    ''' These two codes must stay distinct so that a local timeout can be told apart from a remote
    ''' one. Both must fit in a Byte. Public Const values are copied into the code that uses them,
    ''' so any callers must be rebuilt after a change.
    ''' </summary>
    Public Const LOCALTIMEERROR As Byte = 130                'error code for timing out on local device

    'has an Enhanced zone controller been removed from the controller
    Public IsEnhanced As Boolean

    'has a tracking controller been removed from configuration
    Public IsTracking As Boolean

    'Password aquired in splash screen switched this boolean to true if on then Tracking logic will show
    Public Password As Boolean = False

    'Checking for serial port data on incoming message.
    Public MyMessageControl As Boolean = False

    'let other forms know that the Tracking wizard is active.
    Public TrackingWizardActive As Boolean = False

    ' Array of the additional Address menuitem(first array overcomes the 0-255 Address range).
    Public AddressMenuItem(800) As ToolStripMenuItem

    ''' <summary>
    ''' Field initializers, including the three ZoneController objects, run before
    ''' InitializeComponent, so those objects already exist while the designer code builds the
    ''' controls. Without the InitializeComponent call, every WithEvents control below stays
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' The debugger steps over this method instead of stopping inside it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from the finalizer, and other managed objects may
        ' already be finalized, so components is released only on an explicit Dispose. components
        ' is Nothing if nothing was ever added to the container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed last, after the components this form owns have been released.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Dispose releases whatever has been added to this container, together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblDivertIDLabel As System.Windows.Forms.Label
    Friend WithEvents lblTrackLogicLabel As System.Windows.Forms.Label
    Friend WithEvents lbl_DivertID As System.Windows.Forms.Label
    Friend WithEvents lbl_TrackFunction As System.Windows.Forms.Label
    Friend WithEvents lbl_Speed As System.Windows.Forms.Label
    Friend WithEvents lbl_ZoneLength As System.Windows.Forms.Label
    ''' <summary>
    ''' These tracking clone buttons are distinct from the clone buttons above, so their state is
    ''' set separately.
    ''' </summary>
    Friend WithEvents TrackCloneBothToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents TrackCloneUpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents TrackCloneDownToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents AdvancedSettingsMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This is a second dialog instance, so its filter and file name are kept apart from those of
    ''' SaveFileDialog1.
    ''' </summary>
    Friend WithEvents SaveFileDialog2 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents LorririaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrackingLogicToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveModelDefaultsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpecialLogicToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsl_RemoteStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CloneTrackingUpstreamToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloneTrackingDownstreamToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloneTrackingBothDirectionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The preview labels below are separate controls from the main parameter labels, so the
    ''' preview and the current settings can be shown side by side without overwriting each other.
    ''' </summary>
    Friend WithEvents gbxPreview As System.Windows.Forms.GroupBox
    Friend WithEvents pnlPreview As System.Windows.Forms.Panel
    Friend WithEvents lblDivertIDPreview As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblTrackFunctionPreview As System.Windows.Forms.Label
    Friend WithEvents lblAuxOutModePreview As System.Windows.Forms.Label
    Friend WithEvents lblAuxInModePreview As System.Windows.Forms.Label
    Friend WithEvents lblSpeedPreview As System.Windows.Forms.Label
    Friend WithEvents lblSpecialLogicPreview As System.Windows.Forms.Label
    Friend WithEvents lblZoneLengthPreview As System.Windows.Forms.Label
    Friend WithEvents lblUnloadZonePreview As System.Windows.Forms.Label
    Friend WithEvents lblLoadZonePreview As System.Windows.Forms.Label
    Friend WithEvents lblAccumDelayPreview As System.Windows.Forms.Label
    Friend WithEvents lblZoneStopModePreview As System.Windows.Forms.Label
    Friend WithEvents lblSensorConfigPreview As System.Windows.Forms.Label
    Friend WithEvents lblZoneOperatingModePreview As System.Windows.Forms.Label
    Friend WithEvents lblDiffusePreview As System.Windows.Forms.Label
    Friend WithEvents lblJamProtectionPreview As System.Windows.Forms.Label
    Friend WithEvents lblZoneOutModePreview As System.Windows.Forms.Label
    Friend WithEvents lblSingulateSlugPreview As System.Windows.Forms.Label
    Friend WithEvents lblSleepTimerPreview As System.Windows.Forms.Label
    Friend WithEvents TimingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
#End Region


End Class
