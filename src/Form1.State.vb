' Holds the main window's shared state: references to child windows, Boolean flags recording which
' windows are showing, and the counters and settings used alongside them. The constructor builds
' the base form and then the designer controls. On disposal the form first asks whether to save
' the calibration when changedcalib is -1, then closes logout, releases components and finally
' disposes the base form.
Imports Microsoft.Win32
Imports System.IO.Ports
Imports System.Globalization
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' WithEvents lets methods with Handles clauses in this class receive these windows' events;
    ''' each field is Nothing until a window is assigned to it.
    ''' </summary>
    Private WithEvents outputstextform As outputstext
    Private WithEvents rescaleform As rescale
    Private WithEvents mappingform As Mapping
    Private WithEvents fbgraphicsform As FeedbackGraphics
    Private WithEvents coolantgaugesform As coolantgauges
    Private WithEvents fup As FirmwareUpdate
    Private WithEvents primingform As priming
    Private WithEvents crankdiagnosticsform As crankdiagnostics
    Private WithEvents pleasewaitform As pleasewait
    Private WithEvents mspbform As mspb
    Private WithEvents crankingrpmform As crankingrpm
    Private WithEvents transientrpmform As transientrpm
    Private WithEvents transientsensorform As transientsensor
    Private WithEvents fuelcutform As fuelcut
    Private WithEvents excelform As excel
    Private WithEvents passwordsetupform As passwordsetup
    Private WithEvents passwordentryform As passwordenter
    Private WithEvents syncform As sync
    Private WithEvents transientadvanceform As transientadvance
    Private WithEvents seqcutform As seqcut
    Private WithEvents launchcontrolform As launchcontrol

    Dim m_IsModemFound As Boolean = False
    Dim m_ModemPort As Int32 = 0
    Dim comport As Int16 = 1
    ''' <summary>
    ''' The program's folder, e.g. "C:\Tools\" for "C:\Tools\app.exe"; the files beside it are
    ''' found with Path.Combine, which also works where the separator is not a backslash.
    ''' </summary>
    Dim path As String = AppDomain.CurrentDomain.BaseDirectory
    Public CheckConnection As Int16 = 0
    Dim control As Int16 = 99
    ''' <summary>
    ''' VB arrays are declared by upper bound, so this holds 46 values, indices 0 through 45.
    ''' </summary>
    Dim nbtable(45) As Double
    Public progStatus As Int16 = 0 'to check the correct software to be updated is entered
    Dim uploadpending As Boolean = False
    Dim TuningF1 As Boolean = False
    Dim TuningS1 As Boolean = False
    Dim TuningT1 As Boolean = False
    Dim ShowingITG As Boolean = False
    Dim page As Int32 = 0
    Dim showingTT As Boolean = False
    Dim showings2 As Boolean = False
    Dim showingconnectingform As Boolean = False
    Dim loggingformopened As Boolean = False
    Dim logratectr As Int32 = 0
    Dim showingpriming As Boolean = False
    Dim showingdwell As Boolean = False
    Dim showingctps As Boolean = False
    Dim showingcrankingpw As Boolean = False
    Dim showingase As Boolean = False
    Dim showingaccn As Boolean = False
    Dim showingf2 As Boolean = False
    Dim showingct As Boolean = False
    Dim showingrt As Boolean = False
    Dim showingat As Boolean = False
    Dim showingpwarmup As Boolean = False
    Dim showingload As Boolean = False
    Dim showingoxysetup As Boolean = False
    Dim showingoxfb As Boolean = False
    Dim showingafrtarget As Boolean = False
    Dim showingrevlim As Boolean = False
    Dim showingfan As Boolean = False
    Dim showingshift As Boolean = False
    Dim showingidlecont As Boolean = False
    Dim showingignidle As Boolean = False
    Dim showingciv As Boolean = False
    Dim showingvic As Boolean = False
    Dim showingpfc As Boolean = False
    Dim showingafr As Boolean = False
    Dim showingstatic As Boolean = False
    Dim showingstaging As Boolean = False
    Dim showingloadsites As Boolean = False
    Dim showinglog As Boolean = False
    Dim showinglogopt As Boolean = False
    Dim showinginjop As Boolean = False
    Dim showingspeedsites As Boolean = False
    Dim showingallout As Boolean = False
    Dim showingallfb As Boolean = False
    Dim showingdiagnostics As Boolean = False
    Dim showingstatus As Boolean = False
    Dim showingdiagout As Boolean = False
    Dim showingdiagin As Boolean = False
    Dim showingabout As Boolean = False
    Dim showingpwmmap As Boolean = False
    Dim showinginputtxt As Boolean = False
    Dim showingoutputtxt As Boolean = False
    Dim showingruntime As Boolean = False
    Dim showingrescale As Boolean = False
    Dim showingeasymap As Boolean = False
    Dim showingfbgraphics As Boolean = False
    Dim showingtemps As Boolean = False
    Dim showingdash As Boolean = False
    Dim showingfup As Boolean = False
    Dim showingcrankdiagnostics As Boolean = False
    Dim showingpleasewait As Boolean = False
    Dim showingmspb As Boolean = False
    Dim showingcrankingrpm As Boolean = False
    Dim showingtransientrpm As Boolean = False
    Dim showingtransientsensor As Boolean = False
    Dim showingfuelcut As Boolean = False
    Dim showingexcel As Boolean = False
    Dim showingpasswordsetup As Boolean = False
    Dim showingpasswordentry As Boolean = False
    Dim showingsync As Boolean = False
    Dim showingtransientadvance As Boolean = False
    Dim showingseqcut As Boolean = False
    Dim showinglaunchcontrol As Boolean = False
    Dim currentpage As Int16 = 10
    ''' <summary>
    ''' Dispose offers to save only when this is -1; any other value, including the initial 0,
    ''' closes without asking.
    ''' </summary>
    Dim changedcalib As Int16 = 0
    Public forcedentry As Boolean = False

    ''' <summary>
    ''' A newly constructed NumberFormatInfo carries invariant defaults, such as "." as the decimal
    ''' separator, whatever the PC's regional settings are.
    ''' </summary>
    Dim separatorFormat As NumberFormatInfo = New NumberFormatInfo

    Public Sub New()
        ' The base Form must exist before InitializeComponent adds the designer's controls to it.
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The question is asked before any disposal, so savesettings still runs against a fully
        ' live form and its controls.
        If changedcalib = -1 Then
            If MsgBox("Do you want to save these settings to your PC?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Save calibration?") = MsgBoxResult.Yes Then
                savesettings()
            End If
        End If
        ' Any exception from Close is discarded, so disposal always goes on to release components
        ' and the base form.
        Try
            logout.Close()
        Catch b As Exception
        End Try
        ' Components are released only on an explicit Dispose, not on the finalizer path, and only
        ' if the designer created a container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
