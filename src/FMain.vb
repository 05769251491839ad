' Declares the main form's shared fields, native Win32 entry points and event-bound control
' references, all as members of one partial Windows Forms class. Option Strict Off lets code in
' this class use late binding and implicit narrowing conversions without compile errors.
Option Strict Off
Option Explicit On

Imports System.Linq.Expressions
Imports System.Windows
Imports System
Imports System.Threading
Imports COMPASS.BaseFunction
Imports COMPASS.FMain

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FMain
    Inherits System.Windows.Forms.Form

#Region "Declare"

    Public sAcquireButton As String
    Public sStopButton As String

    Private nTime As DateTime
    Private fm As FMessage
    Public msgButton As Integer
    Public msgRet As Integer

    Public IsMeasuring As Boolean

    Private components As System.ComponentModel.IContainer

#End Region


#Region "External Win32 API Declare"

    ''' <summary>
    ''' Per the winmm API, each timeBeginPeriod call raises the system timer resolution to the given
    ''' milliseconds and must be matched by a timeEndPeriod call with the same value.
    ''' </summary>
    Declare Function timeBeginPeriod Lib "winmm.dll" (ByVal uPeriod As Int32) As Int32
    Declare Function timeEndPeriod Lib "winmm.dll" (ByVal uPeriod As Int32) As Int32
    ''' <summary>
    ''' Flags passed here are bit values combined with Or; the call returns the previous execution
    ''' state, or zero if it fails.
    ''' </summary>
    Private Declare Auto Function SetThreadExecutionState Lib "kernel32.dll" (ByVal esFlags As Integer) As Integer

#End Region

    ''' <summary>
    ''' WithEvents lets methods bind to these controls' events through Handles clauses, and
    ''' assigning another control to a field moves those bindings to it.
    ''' </summary>
    Friend WithEvents lblPlusOut2 As Label
    Friend WithEvents lblPlusOut1 As Label
    Friend WithEvents lblPlusOut0 As Label
    Friend WithEvents lblPlusInTitle As Label
    Friend WithEvents lblErrorInformation As Label
    Friend WithEvents lblSdMode As Label
    Friend WithEvents lblTrigger As Label
    Friend WithEvents lblSdTitle As Label
    Friend WithEvents lblSdUsed As Label
    Friend WithEvents DownloadToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents pnlGraph As Panel
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents UploadToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents tlpPin As TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Label16 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents Label33 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents Label39 As Label
    ''' <summary>
    ''' The full name keeps Timer from clashing with System.Threading.Timer, which the Imports also
    ''' bring in; this timer raises Tick on the UI thread.
    ''' </summary>
    Friend WithEvents tmrState As System.Windows.Forms.Timer
    Friend WithEvents tmrLoggingStart As System.Windows.Forms.Timer
    Friend WithEvents lblFwVersion As Label
    Friend WithEvents cmbSensorFreq As ComboBox
    Friend WithEvents LblSensorFreq As Label
End Class
