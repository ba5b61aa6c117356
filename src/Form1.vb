' Serves as the application's main window and entry point: Main starts the Windows Forms message
' loop with a new Form1. The class holds references to several child forms, a menu, a toolbar and
' a status bar, all declared WithEvents so that handlers can attach to their events with Handles
' clauses. Only the connection form is created when Form1 is constructed; every other child-form
' field starts as Nothing.
Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Security.Cryptography
Imports System.Security.Cryptography.HashAlgorithm


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because this field is initialized at its declaration, the connection form exists as soon as
    ''' Form1 does. Assigning a new object to any WithEvents field moves its Handles-bound handlers
    ''' to that object.
    ''' </summary>
    Dim WithEvents connection As New Form3
    Dim WithEvents FuelMap1 As Form2
    Dim WithEvents RealTimeDisplay As running
    Dim WithEvents SparkMap1 As form4
    Dim WithEvents TimingMap1 As form6
    Dim WithEvents TTForm As Form8
    Dim WithEvents s2Form As spark2form
    Dim WithEvents RuntimeDisplay As AllRuntimeData
    Dim WithEvents ITGauge As Form5
    Friend WithEvents MenuItem48 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem40 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem39 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem33 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem32 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem31 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem28 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem27 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    ''' <summary>
    ''' These fields start at their defaults: t, FileName and sr as Nothing, and multipleburn as
    ''' False.
    ''' </summary>
    Dim t As Thread
    Private FileName As String
    Dim multipleburn As Boolean
    Dim sr As StreamReader
    ''' <summary>
    ''' Windows Forms requires a single-threaded apartment on the UI thread for COM-based features
    ''' such as common dialogs and the clipboard.
    ''' </summary>
    <STAThread()>
    Shared Sub Main()
        ' Application.Run blocks until this form closes, so Main returns only then.
        Application.Run(New Form1)
    End Sub
    Private components As System.ComponentModel.IContainer

End Class
