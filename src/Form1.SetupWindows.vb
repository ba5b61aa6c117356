Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports System.Math
Imports System.Convert
Imports System.IO.Ports

Partial Public Class Form1

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds one reference per setup or status window, each declared WithEvents so that any Handles
    ''' clause in Form1 naming one of these fields is bound to whichever instance that field
    ''' currently holds.
    ''' </summary>
    WithEvents afrform As afr
    WithEvents connectingform As connecting
    WithEvents ctform As crankingtemp
    WithEvents rtform As runningtemp
    WithEvents atform As airtemp
    WithEvents pwmwarmupform As pwmwarmup
    WithEvents loadsensorform As loadsensor
    WithEvents oxysetupform As oxysetup
    WithEvents oxyfeedbackform  As oxyfeedback
    WithEvents revlimitform As revlimit
    WithEvents fanform As fan
    WithEvents shiftlightform As shiftlight
    WithEvents idlecontrolform As idlecontrol
    WithEvents ignidlecontrolform As ignidlecontrol
    WithEvents crankingidlevalveform As crankingidlevalve
    WithEvents valveidlecontrolform As valveidlecontrol
    WithEvents pwmfuelcorrform As pwmfuelcorr
    WithEvents cranksensorsetupform As cranksensorsetup
    ''' <summary>
    ''' Assigning a new instance to any of these fields moves those handlers from the old object to
    ''' the new one, and assigning Nothing detaches them; each field is Nothing until it is first
    ''' set.
    ''' </summary>
    WithEvents injectorstagingform As injectorstaging

    ''' <summary>
    ''' Private matches the default access of the other WithEvents fields here.
    ''' </summary>
    Private WithEvents inputstextform As InputsText

End Class
