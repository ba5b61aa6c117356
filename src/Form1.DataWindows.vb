' Opens and tracks the MDI child windows of the main form, and turns their events into numeric
' requests. Each menu handler follows one pattern: a Boolean showing flag decides whether to build
' a new child form, parent it to this form and show it, or just bring the open instance to the
' front. The child's closed event clears that flag so the next click builds a fresh window. Burn,
' write, read, fetch and upload events from the children do no work here; they only store a
' numeric code in the shared control field, sometimes after setting a companion flag such as
' multipleburn. Change events from the load-site, speed-site and load-sensor windows are passed on
' to every open map window so that its axis sites are reloaded.
Imports System.Threading 'for thread control functions sleep etc...
Imports System
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Math


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses below can bind to each child form's custom
    ''' events; the field is given a new instance each time its window is reopened, and Handles
    ''' rebinds to it.
    ''' </summary>
    Private WithEvents accnform As accn
    Private WithEvents f2form As fuel2form
    Private WithEvents afrtargetform As afrtargetmap
    Private WithEvents loadsitesform As loadsites
    Private WithEvents loggingoptionsform As loggingoptions
    Private WithEvents injectoropeningform As injectoropening
    Private WithEvents speedsitesform As speedsites
    Private WithEvents AllOutputDataForm As AllOutputData
    Private WithEvents AllRuntimeFBForm As AllRuntimeFB
    Private WithEvents DiagnosticsForm As Diagnostics
    Private WithEvents statusbitsform As StatusBits
    Private WithEvents DiagnosticsOutForm As DiagnosticsOut
    Private WithEvents DiagnosticsInForm As DiagnosticsIn
    Private WithEvents AboutForm As About
    Private WithEvents pwmmapform As pwmmap


    ''' <summary>
    ''' The flag, not the form field, decides whether a window exists: while showinglogopt is True a
    ''' click only calls BringToFront on the current instance, so at most one logging options window
    ''' is open at a time through this handler.
    ''' </summary>
    Private Sub MenuItem60_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem60.Click

        If showinglogopt = False Then
            loggingoptionsform = New loggingoptions
            loggingoptionsform.MdiParent = Me
            loggingoptionsform.Show()
            showinglogopt = True
        Else
            loggingoptionsform.BringToFront()
        End If

    End Sub

    ''' <summary>
    ''' Clearing the flag on the child's closedform event is what lets the next menu click create a
    ''' new instance; if this event never fired, later clicks would keep calling BringToFront on the
    ''' old instance instead.
    ''' </summary>
    Private Sub closedlogopt() Handles loggingoptionsform.closedform

        showinglogopt = False

    End Sub


    ''' <summary>
    ''' Same single-instance pattern for the injector opening window, guarded by showinginjop.
    ''' </summary>
    Private Sub MenuItem38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If showinginjop = False Then
            injectoropeningform = New injectoropening
            injectoropeningform.MdiParent = Me
            injectoropeningform.Show()
            showinginjop = True
        Else
            injectoropeningform.BringToFront()
        End If

    End Sub

    Private Sub closedinjop() Handles injectoropeningform.closedform

        showinginjop = False

    End Sub


    ''' <summary>
    ''' Burn from this window stores 33 and write stores 32, the same pair used by the priming, accn
    ''' and fuel cut windows, so the value of control alone does not show which window raised the
    ''' request.
    ''' </summary>
    Private Sub injectoropeningburn() Handles injectoropeningform.burn

        control = 33

    End Sub

    Private Sub injectoropeningwrite() Handles injectoropeningform.write

        control = 32

    End Sub


    ''' <summary>
    ''' Single-instance pattern for the speed sites window; a change of its sites is picked up by
    ''' speedsiteschanged further down.
    ''' </summary>
    Private Sub MenuItem29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem29.Click

        If showingspeedsites = False Then
            speedsitesform = New speedsites
            speedsitesform.MdiParent = Me
            speedsitesform.Show()
            showingspeedsites = True
        Else
            speedsitesform.BringToFront()
        End If

    End Sub

    Private Sub closedspeedsites() Handles speedsitesform.closedform

        showingspeedsites = False

    End Sub

    ''' <summary>
    ''' Code 23 is shared with the burn events of the cranking rpm, password setup, transient
    ''' advance, seqcut and launch control windows.
    ''' </summary>
    Private Sub speedsitesburn() Handles speedsitesform.burn

        control = 23

    End Sub


    ''' <summary>
    ''' Single-instance pattern for the all output data window, guarded by showingallout.
    ''' </summary>
    Private Sub MenuItem61_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem61.Click

        If showingallout = False Then
            AllOutputDataForm = New AllOutputData
            AllOutputDataForm.MdiParent = Me
            AllOutputDataForm.Show()
            showingallout = True
        Else
            AllOutputDataForm.BringToFront()
        End If

    End Sub

    Private Sub closedallout() Handles AllOutputDataForm.closedform

        showingallout = False

    End Sub


    ''' <summary>
    ''' Single-instance pattern for the all runtime feedback window; its closed handler is
    ''' closedarfb.
    ''' </summary>
    Private Sub MenuItem62_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If showingallfb = False Then
            AllRuntimeFBForm = New AllRuntimeFB
            AllRuntimeFBForm.MdiParent = Me
            AllRuntimeFBForm.Show()
            showingallfb = True
        Else
            AllRuntimeFBForm.BringToFront()
        End If

    End Sub

    Private Sub closedarfb() Handles AllRuntimeFBForm.closedform

        showingallfb = False

    End Sub


    ''' <summary>
    ''' Single-instance pattern for the diagnostics window.
    ''' </summary>
    Private Sub MenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem24.Click

        If showingdiagnostics = False Then
            DiagnosticsForm = New Diagnostics
            DiagnosticsForm.MdiParent = Me
            DiagnosticsForm.Show()
            showingdiagnostics = True
        Else
            DiagnosticsForm.BringToFront()
        End If

    End Sub

    Private Sub closeddiagnostics() Handles DiagnosticsForm.closedform

        showingdiagnostics = False

    End Sub


    ''' <summary>
    ''' Single-instance pattern for the status bits window, guarded by showingstatus.
    ''' </summary>
    Private Sub MenuItem63_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If showingstatus = False Then
            statusbitsform = New StatusBits
            statusbitsform.MdiParent = Me
            statusbitsform.Show()
            showingstatus = True
        Else
            statusbitsform.BringToFront()
        End If

    End Sub

    Private Sub closedstats() Handles statusbitsform.closedform

        showingstatus = False

    End Sub


    ''' <summary>
    ''' Single-instance pattern for the outgoing diagnostics window.
    ''' </summary>
    Private Sub MenuItem57_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem57.Click

        If showingdiagout = False Then
            DiagnosticsOutForm = New DiagnosticsOut
            DiagnosticsOutForm.MdiParent = Me
            DiagnosticsOutForm.Show()
            showingdiagout = True
        Else
            DiagnosticsOutForm.BringToFront()
        End If

    End Sub

    Private Sub closeddiagout() Handles DiagnosticsOutForm.closedform

        showingdiagout = False

    End Sub


    ''' <summary>
    ''' Single-instance pattern for the incoming diagnostics window.
    ''' </summary>
    Private Sub MenuItem64_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem64.Click

        If showingdiagin = False Then
            DiagnosticsInForm = New DiagnosticsIn
            DiagnosticsInForm.MdiParent = Me
            DiagnosticsInForm.Show()
            showingdiagin = True
        Else
            DiagnosticsInForm.BringToFront()
        End If

    End Sub

    Private Sub closeddiagin() Handles DiagnosticsInForm.closedform

        showingdiagin = False

    End Sub


    ''' <summary>
    ''' Single-instance pattern for the about window, shown as an MDI child rather than as a modal
    ''' dialog.
    ''' </summary>
    Private Sub MenuItem54_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem54.Click

        If showingabout = False Then
            AboutForm = New About
            AboutForm.MdiParent = Me
            AboutForm.Show()
            showingabout = True
        Else
            AboutForm.BringToFront()
        End If

    End Sub

    Private Sub closedabout() Handles AboutForm.closedform

        showingabout = False

    End Sub


    ''' <summary>
    ''' Opens the PDF manual with whatever program the shell associates with the file; any exception
    ''' from Process.Start, such as a missing file or no associated viewer, is caught and reported
    ''' in a message box instead of being thrown.
    ''' </summary>
    Private Sub MenuItem65_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem65.Click

        Try
            ' The file is looked for in a help folder under the directory held in path, so moving
            ' the manual or changing path changes what is found.
            System.Diagnostics.Process.Start(IO.Path.Combine(path, "help", "ignition_manual_v2_14.pdf"))
        Catch
            MsgBox("Could not find Dralatec manual")
        End Try

    End Sub

    ''' <summary>
    ''' Single-instance pattern for the inputs text window, guarded by showinginputtxt.
    ''' </summary>
    Private Sub MenuItem67_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem67.Click

        If showinginputtxt = False Then
            inputstextform = New InputsText
            inputstextform.MdiParent = Me
            inputstextform.Show()
            showinginputtxt = True
        Else
            inputstextform.BringToFront()
        End If

    End Sub

    Private Sub closedinputtxt() Handles inputstextform.closedform

        showinginputtxt = False

    End Sub



    ''' <summary>
    ''' Single-instance logic for the outputs text window is kept in its own method; the menu
    ''' handler below only calls it.
    ''' </summary>
    Private Sub showoutputstextform()

        If showingoutputtxt = False Then
            outputstextform = New outputstext
            outputstextform.MdiParent = Me
            outputstextform.Show()
            showingoutputtxt = True
        Else
            outputstextform.BringToFront()
        End If

    End Sub

    Private Sub MenuItem68_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem68.Click

        showoutputstextform()


    End Sub

    Private Sub closedoutputtxt() Handles outputstextform.closedform

        showingoutputtxt = False

    End Sub

    ''' <summary>
    ''' Creates the AllRuntimeData window into the RuntimeDisplay field, or brings the open one
    ''' forward; MenuItem30 reaches it through this method.
    ''' </summary>
    Private Sub showruntimedisplay()

        If showingruntime = False Then
            RuntimeDisplay = New AllRuntimeData
            RuntimeDisplay.MdiParent = Me
            RuntimeDisplay.Show()
            showingruntime = True
        Else
            RuntimeDisplay.BringToFront()
        End If


    End Sub

    Private Sub MenuItem30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem30.Click

        showruntimedisplay()

    End Sub

    Private Sub closedruntime() Handles RuntimeDisplay.closedform

        showingruntime = False

    End Sub

    ''' <summary>
    ''' Single-instance pattern for the rescale window.
    ''' </summary>
    Private Sub MenuItem76_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If showingrescale = False Then
            rescaleform = New rescale
            rescaleform.MdiParent = Me
            rescaleform.Show()
            showingrescale = True
        Else
            rescaleform.BringToFront()
        End If

    End Sub

    ''' <summary>
    ''' A rescale burn first sets multipleburn and then stores code 3, the same pair used by the
    ''' mspb burn.
    ''' </summary>
    Private Sub rescaleburn() Handles rescaleform.burn

        ' multipleburn is set before control, so it is already True at the moment control takes
        ' the value 3.
        multipleburn = True
        control = 3

    End Sub

    Private Sub closedrescale() Handles rescaleform.closedform

        showingrescale = False

    End Sub

    ''' <summary>
    ''' Single-instance pattern for the mapping window, guarded by showingeasymap.
    ''' </summary>
    Private Sub MenuItem77_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem77.Click

        If showingeasymap = False Then
            mappingform = New Mapping
            mappingform.MdiParent = Me
            mappingform.Show()
            showingeasymap = True
        Else
            mappingform.BringToFront()
        End If

    End Sub


    Private Sub closedeasymap() Handles mappingform.closedform

        showingeasymap = False

    End Sub

    ''' <summary>
    ''' Single-instance pattern for the feedback graphics window.
    ''' </summary>
    Private Sub MenuItem69_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If showingfbgraphics = False Then
            fbgraphicsform = New FeedbackGraphics
            fbgraphicsform.MdiParent = Me
            fbgraphicsform.Show()
            showingfbgraphics = True
        Else
            fbgraphicsform.BringToFront()
        End If

    End Sub

    Private Sub closedfbgraphics() Handles fbgraphicsform.closedform

        showingfbgraphics = False

    End Sub


    ''' <summary>
    ''' Single-instance pattern for the coolant gauges window, tracked by the showingtemps flag.
    ''' </summary>
    Private Sub MenuItem79_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If showingtemps = False Then
            coolantgaugesform = New coolantgauges
            coolantgaugesform.MdiParent = Me
            coolantgaugesform.Show()
            showingtemps = True
        Else
            coolantgaugesform.BringToFront()
        End If
    End Sub

    Private Sub closedtemps() Handles coolantgaugesform.closedform

        showingtemps = False

    End Sub

    ''' <summary>
    ''' The dashboard is built as a running form and held in RealTimeDisplay; showingdash guards it
    ''' the same way as the other windows.
    ''' </summary>
    Private Sub ShowDash()

        If showingdash = False Then
            RealTimeDisplay = New running
            RealTimeDisplay.MdiParent = Me
            RealTimeDisplay.Show()
            showingdash = True
        Else
            RealTimeDisplay.BringToFront()
        End If
    End Sub

    Private Sub MenuItem72_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem72.Click
        ShowDash()
    End Sub

    Private Sub closedrtd() Handles RealTimeDisplay.closedform

        showingdash = False

    End Sub

    ''' <summary>
    ''' Runs on both the load sites and the speed sites change events, and asks each map window that
    ''' is open to re-read its axis sites through copyaxissitesin.
    ''' </summary>
    Private Sub speedsiteschanged() Handles loadsitesform.changedloadsites, speedsitesform.changedspeedsites

        ' Each window is touched only when its showing or tuning flag is True, so a closed window
        ' is skipped and is not recreated here.
        If TuningF1 = True Then
            FuelMap1.copyaxissitesin()
        End If
        If showingf2 = True Then
            f2form.copyaxissitesin()
        End If
        If TuningT1 = True Then
            TimingMap1.copyaxissitesin()
        End If
        If TuningS1 = True Then
            SparkMap1.copyaxissitesin()
        End If

        If showings2 = True Then
            s2Form.copyaxissitesin()
        End If

        If showingafrtarget = True Then
            afrtargetform.copyaxissitesin()
        End If

        If showingpwmmap = True Then
            pwmmapform.copyaxissitesin()
        End If

    End Sub

    ''' <summary>
    ''' Runs when the load sensor window reports a change; it refreshes the same map windows as
    ''' speedsiteschanged and also the load sites window.
    ''' </summary>
    Private Sub loadsensorchanged() Handles loadsensorform.changeloadsensor


        If TuningF1 = True Then
            FuelMap1.copyaxissitesin()
        End If
        If showingf2 = True Then
            f2form.copyaxissitesin()
        End If
        ' The timing map is refreshed with loadtheform here, rather than copyaxissitesin as in
        ' speedsiteschanged, so it goes through its full load path on a sensor change.
        If TuningT1 = True Then
            TimingMap1.loadtheform()
        End If
        If TuningS1 = True Then
            SparkMap1.copyaxissitesin()
        End If

        If showings2 = True Then
            s2Form.copyaxissitesin()
        End If

        If showingafrtarget = True Then
            afrtargetform.copyaxissitesin()
        End If

        If showingpwmmap = True Then
            pwmmapform.copyaxissitesin()
        End If

        ' The load sites window is refreshed here but not in speedsiteschanged, which runs on that
        ' window's own change event.
        If showingloadsites = True Then
            loadsitesform.copyaxissitesin()
        End If


    End Sub

    ''' <summary>
    ''' Single-instance pattern for the firmware update window, held in fup.
    ''' </summary>
    Private Sub MenuItem23_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If showingfup = False Then
            fup = New FirmwareUpdate
            fup.MdiParent = Me
            fup.Show()
            showingfup = True
        Else
            fup.BringToFront()
        End If

    End Sub

    ''' <summary>
    ''' Closing the firmware update window clears the showing flag and also the pending upload
    ''' state.
    ''' </summary>
    Private Sub closedfup() Handles fup.closedform

        showingfup = False
        ' uploadpending is cleared and cancelledupload is set, so closing the window marks any
        ' upload that was waiting as cancelled.
        uploadpending = False
        cancelledupload = True

    End Sub

    Private Sub uploadfup() Handles fup.upload

        ' An upload request from the firmware window is passed on only as code 666 in control.
        control = 666

    End Sub

    ''' <summary>
    ''' Single-instance pattern for the PWM map window; while it is open, speedsiteschanged and
    ''' loadsensorchanged also refresh its axis sites.
    ''' </summary>
    Private Sub MenuItem50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If showingpwmmap = False Then
            pwmmapform = New pwmmap
            pwmmapform.MdiParent = Me
            pwmmapform.Show()
            showingpwmmap = True
        Else
            pwmmapform.BringToFront()
        End If

    End Sub

    Private Sub closedpwmmap() Handles pwmmapform.ClosedForm

        showingpwmmap = False

    End Sub

    ''' <summary>
    ''' The PWM map has its own three codes: 42 for write, 43 for burn and 44 for writing one byte.
    ''' </summary>
    Private Sub Writepwmmap() Handles pwmmapform.Write

        control = 42

    End Sub

    Private Sub Burnpwmmap() Handles pwmmapform.Burn

        control = 43

    End Sub

    ''' <summary>
    ''' Raised by the PWM map window's writepwmbyte event, separate from its full write, and stored
    ''' as code 44.
    ''' </summary>
    Private Sub writepwmbyte() Handles pwmmapform.writepwmbyte

        control = 44

    End Sub

    ''' <summary>
    ''' Single-instance pattern for the priming window; its closed event is named closedpriming
    ''' instead of closedform.
    ''' </summary>
    Private Sub MenuItem18_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If showingpriming = False Then
            primingform = New priming
            primingform.MdiParent = Me
            primingform.Show()
            showingpriming = True
        Else
            primingform.BringToFront()
        End If

    End Sub

    ''' <summary>
    ''' Priming write and burn use 32 and 33, the same codes as the injector opening window.
    ''' </summary>
    Private Sub Writepriming() Handles primingform.Write

        control = 32

    End Sub

    Private Sub Burnpriming() Handles primingform.Burn

        control = 33

    End Sub

    Private Sub closedpriming() Handles primingform.closedpriming

        showingpriming = False

    End Sub

    ''' <summary>
    ''' Single-instance pattern for the crank diagnostics window.
    ''' </summary>
    Private Sub MenuItem23_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If showingcrankdiagnostics = False Then
            crankdiagnosticsform = New crankdiagnostics
            crankdiagnosticsform.MdiParent = Me
            crankdiagnosticsform.Show()
            showingcrankdiagnostics = True
        Else
            crankdiagnosticsform.BringToFront()
        End If

    End Sub

    Private Sub closedcrankdiagnostics() Handles crankdiagnosticsform.closedform

        showingcrankdiagnostics = False

    End Sub

    ''' <summary>
    ''' A read request from crank diagnostics is stored as code 90.
    ''' </summary>
    Private Sub readcrankdiagnostics() Handles crankdiagnosticsform.read

        control = 90

    End Sub

    ''' <summary>
    ''' Single-instance pattern for the mspb window; its closed event is closedmspb.
    ''' </summary>
    Private Sub MenuItem23_Click_3(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If showingmspb = False Then
            mspbform = New mspb
            mspbform.MdiParent = Me
            mspbform.Show()
            showingmspb = True
        Else
            mspbform.BringToFront()
        End If

    End Sub

    Private Sub closedmspb() Handles mspbform.closedmspb

        showingmspb = False

    End Sub

    ''' <summary>
    ''' Same as rescaleburn: multipleburn is set to True before control takes code 3.
    ''' </summary>
    Private Sub Burnmspb() Handles mspbform.Burn

        multipleburn = True
        control = 3

    End Sub

    ''' <summary>
    ''' Single-instance pattern for the cranking rpm window.
    ''' </summary>
    Private Sub MenuItem53_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem53.Click

        If showingcrankingrpm = False Then
            crankingrpmform = New crankingrpm
            crankingrpmform.MdiParent = Me
            crankingrpmform.Show()
            showingcrankingrpm = True
        Else
            crankingrpmform.BringToFront()
        End If

    End Sub

    Private Sub closedcrankingrpm() Handles crankingrpmform.closedform

        showingcrankingrpm = False

    End Sub

    Private Sub Burncrankingrpm() Handles crankingrpmform.burn

        control = 23

    End Sub

    ''' <summary>
    ''' Single-instance pattern for the accn window; its write and burn use codes 32 and 33.
    ''' </summary>
    Private Sub MenuItem36_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If showingaccn = False Then
            accnform = New accn
            accnform.MdiParent = Me
            accnform.Show()
            showingaccn = True
        Else
            accnform.BringToFront()
        End If

    End Sub

    Private Sub Writeaccn() Handles accnform.Write

        control = 32

    End Sub

    Private Sub Burnaccn() Handles accnform.Burn

        control = 33

    End Sub

    Private Sub closedaccn() Handles accnform.closedform

        showingaccn = False

    End Sub

    ''' <summary>
    ''' Single-instance pattern for the transient rpm window, which raises only burn, stored as 33.
    ''' </summary>
    Private Sub MenuItem74_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If showingtransientrpm = False Then
            transientrpmform = New transientrpm
            transientrpmform.MdiParent = Me
            transientrpmform.Show()
            showingtransientrpm = True
        Else
            transientrpmform.BringToFront()
        End If

    End Sub

    Private Sub Burntransientrpm() Handles transientrpmform.burn

        control = 33

    End Sub

    Private Sub closedtransientrpm() Handles transientrpmform.closedform

        showingtransientrpm = False

    End Sub

    ''' <summary>
    ''' Single-instance pattern for the fuel cut window; its closed event is closedfuelcut.
    ''' </summary>
    Private Sub MenuItem81_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If showingfuelcut = False Then
            fuelcutform = New fuelcut
            fuelcutform.MdiParent = Me
            fuelcutform.Show()
            showingfuelcut = True
        Else
            fuelcutform.BringToFront()
        End If

    End Sub

    Private Sub Writefuelcut() Handles fuelcutform.Write

        control = 32

    End Sub

    Private Sub Burnfuelcut() Handles fuelcutform.Burn

        control = 33

    End Sub

    Private Sub closefuelcut() Handles fuelcutform.closedfuelcut

        showingfuelcut = False

    End Sub

    ''' <summary>
    ''' Single-instance pattern for the excel window; it raises no write or burn, only ClosedForm.
    ''' </summary>
    Private Sub MenuItem82_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem82.Click

        If showingexcel = False Then
            excelform = New excel
            excelform.MdiParent = Me
            excelform.Show()
            showingexcel = True
        Else
            excelform.BringToFront()
        End If

    End Sub

    Private Sub closeexcel() Handles excelform.ClosedForm

        showingexcel = False

    End Sub

    ''' <summary>
    ''' Single-instance pattern for the password setup window; a burn from it stores code 23.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click

        If showingpasswordsetup = False Then
            passwordsetupform = New passwordsetup
            passwordsetupform.MdiParent = Me
            passwordsetupform.Show()
            showingpasswordsetup = True
        Else
            passwordsetupform.BringToFront()
        End If

    End Sub

    Private Sub closedpasswordsetup() Handles passwordsetupform.closedform

        showingpasswordsetup = False

    End Sub

    Private Sub Burnpasswordsetup() Handles passwordsetupform.burn

        control = 23

    End Sub

    ''' <summary>
    ''' Single-instance pattern for the sync window.
    ''' </summary>
    Private Sub MenuItem4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click

        If showingsync = False Then
            syncform = New sync
            syncform.MdiParent = Me
            syncform.Show()
            showingsync = True
        Else
            syncform.BringToFront()
        End If

    End Sub

    Private Sub closesync() Handles syncform.closedform

        showingsync = False

    End Sub

    ''' <summary>
    ''' gotcranksensor is cleared before control is set to 386, so the flag is already False when
    ''' the fetch request is raised and any later True value can only come after this request.
    ''' </summary>
    Private Sub fetchsync() Handles syncform.fetchtimes

        gotcranksensor = False
        control = 386

    End Sub

    ''' <summary>
    ''' Single-instance pattern for the transient advance window.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click

        If showingtransientadvance = False Then
            transientadvanceform = New transientadvance
            transientadvanceform.MdiParent = Me
            transientadvanceform.Show()
            showingtransientadvance = True
        Else
            transientadvanceform.BringToFront()
        End If

    End Sub

    ''' <summary>
    ''' Transient advance writes with code 22, not 32, and burns with 23, so it uses the 22/23 pair
    ''' rather than the 32/33 pair of the injector opening and fuel cut windows.
    ''' </summary>
    Private Sub Writetransientadvance() Handles transientadvanceform.Write

        control = 22

    End Sub

    Private Sub Burntransientadvance() Handles transientadvanceform.Burn

        control = 23

    End Sub

    Private Sub closetransientadvance() Handles transientadvanceform.closedtransientadvance

        showingtransientadvance = False

    End Sub

    ''' <summary>
    ''' Single-instance pattern for the seqcut window.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        If showingseqcut = False Then
            seqcutform = New seqcut
            seqcutform.MdiParent = Me
            seqcutform.Show()
            showingseqcut = True
        Else
            seqcutform.BringToFront()
        End If

    End Sub

    Private Sub Burnseqcut() Handles seqcutform.burn

        control = 23

    End Sub

    Private Sub closeseqcut() Handles seqcutform.closedform

        showingseqcut = False

    End Sub

    ''' <summary>
    ''' Copies the first 256 entries of page0 over page1 and then raises code 13 with copymapsburn
    ''' set to 1; page1 is overwritten whether or not any later burn takes place.
    ''' </summary>
    Private Sub MenuItem8_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click

        Dim i As Integer

        ' Fixed range 0 to 255 copies 256 values, so both arrays must have at least 256 elements
        ' or the loop throws IndexOutOfRangeException partway through, leaving page1 only partly
        ' copied.
        For i = 0 To 255

            page1(i) = page0(i)

        Next

        ' control is set only after the copy loop finishes, so page1 already holds page0's values
        ' when the code 13 request appears.
        control = 13
        copymapsburn = 1

    End Sub

    ''' <summary>
    ''' Single-instance pattern for the launch control window.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        If showinglaunchcontrol = False Then
            launchcontrolform = New launchcontrol
            launchcontrolform.MdiParent = Me
            launchcontrolform.Show()
            showinglaunchcontrol = True
        Else
            launchcontrolform.BringToFront()
        End If

    End Sub

    ''' <summary>
    ''' Launch control burn stores code 23, the same as the other burn-only windows.
    ''' </summary>
    Private Sub Burnlaunchcontrol() Handles launchcontrolform.burn

        control = 23

    End Sub

    Private Sub closelaunchcontrol() Handles launchcontrolform.closedform

        showinglaunchcontrol = False

    End Sub

End Class
