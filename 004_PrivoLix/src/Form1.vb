' Declares the state of a Windows Forms window as one part of the partial class Form1:
' designer-built controls, several worker thread references, string and flag fields, and native
' entry points for deferring file moves to reboot, suspending threads and ending processes. Every
' field here is at class level, so any member of Form1, in whichever partial part, shares the same
' instances. InteropServices supplies the attributes on the ntdll import, and Threading supplies
' the Thread type.
Imports System.Runtime.InteropServices
Imports System.Net
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls through Handles clauses, and assigning a
    ''' new object to one of these fields moves those handlers to it.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents AddToWhitelistToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents AddToWhitelistToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripMenuItem
    Friend WithEvents CopyClipToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label11 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents settingstab As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Panel18 As Panel
    Friend WithEvents Label12 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents procsettab As Panel
    Friend WithEvents Panel19 As Panel
    Friend WithEvents Panel20 As Panel
    Friend WithEvents Label18 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Panel21 As Panel
    Friend WithEvents Label20 As Label
    Friend WithEvents fguardset As Panel
    Friend WithEvents CheckBox25 As CheckBox
    Friend WithEvents ComboBox8 As ComboBox
    Friend WithEvents Label21 As Label
    Friend WithEvents ComboBox4 As ComboBox
    Friend WithEvents CheckBox12 As CheckBox
    Friend WithEvents CheckBox13 As CheckBox
    Friend WithEvents CheckBox14 As CheckBox
    Friend WithEvents CheckBox15 As CheckBox
    Friend WithEvents ComboBox5 As ComboBox
    Friend WithEvents usbguardset As Panel
    Friend WithEvents CheckBox11 As CheckBox
    Friend WithEvents CheckBox17 As CheckBox
    Friend WithEvents bguardtab As Panel
    Friend WithEvents CheckBox27 As CheckBox
    Friend WithEvents CheckBox23 As CheckBox
    Friend WithEvents CheckBox18 As CheckBox
    Friend WithEvents CheckBox19 As CheckBox
    Friend WithEvents CheckBox21 As CheckBox
    Friend WithEvents gensettab As Panel
    Friend WithEvents CheckBox22 As CheckBox
    Friend WithEvents CheckBox24 As CheckBox
    Friend WithEvents Button21 As Button
    Friend WithEvents CheckBox4 As CheckBox
    Friend WithEvents CheckBox3 As CheckBox
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents Panel8 As Panel
    Friend WithEvents Button20 As Button
    Friend WithEvents Button22 As Button
    Friend WithEvents Button25 As Button
    Friend WithEvents ListView2 As ListView
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents Panel9 As Panel
    Friend WithEvents Button26 As Button
    Friend WithEvents Button27 As Button
    Friend WithEvents Button28 As Button
    Friend WithEvents ListView4 As ListView
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents resulttab As Panel
    Friend WithEvents Button29 As Button
    Friend WithEvents Button30 As Button
    Friend WithEvents Button31 As Button
    Friend WithEvents ListView3 As ListView
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents FolderBrowserDialog2 As FolderBrowserDialog
    ''' <summary>
    ''' System.Threading is imported above, so the bare name Timer would be ambiguous; the full name
    ''' selects the Forms timer, whose Tick event runs on the form's UI thread.
    ''' </summary>
    Friend WithEvents Timer5 As System.Windows.Forms.Timer
    Friend WithEvents Button32 As Button
    Friend WithEvents Button33 As Button
    Friend WithEvents CheckBox20 As CheckBox
    Friend WithEvents CheckBox28 As CheckBox
    Friend WithEvents Timer6 As System.Windows.Forms.Timer

    ''' <summary>
    ''' Each Thread field starts as Nothing until code assigns a started or created thread to it.
    ''' </summary>
    Private firewallth As Thread
    Private behaviorguard As Thread
    Private fileguard As Thread
    Private updatework As Thread
    Private fixdb As Thread
    Private byt As String
    ''' <summary>
    ''' The A alias is the ANSI entry point, and a Declare without Unicode or Auto also marshals
    ''' String as ANSI, so both sides agree; a nonzero return means the call succeeded.
    ''' </summary>
    Declare Function MoveFileEx Lib "kernel32" Alias "MoveFileExA" (ByVal lpExistingFileName As String, ByVal lpNewFileName As String, ByVal dwFlags As Integer) As Integer
    ''' <summary>
    ''' Passed as dwFlags, this value makes MoveFileEx record the move and perform it at the next
    ''' restart instead of immediately.
    ''' </summary>
    Public Const MOVEFILE_DELAY_UNTIL_REBOOT = &H4
    ''' <summary>
    ''' Returns a thread handle, or IntPtr.Zero on failure; any handle obtained must be released
    ''' with CloseHandle.
    ''' </summary>
    Declare Function OpenThread Lib "kernel32.dll" (ByVal dwDesiredAccess As askalert.ThreadAccess, ByVal bInheritHandle As Boolean, ByVal dwThreadId As UInt32) As IntPtr
    ''' <summary>
    ''' Returns the thread's previous suspend count, or UInt32.MaxValue on failure; each call raises
    ''' the count by one, and the thread runs again only once the count is back to zero.
    ''' </summary>
    Declare Function SuspendThread Lib "kernel32.dll" (ByVal hThread As IntPtr) As UInt32
    Declare Function CloseHandle Lib "kernel32.dll" (ByVal hHandle As IntPtr) As Boolean
    ''' <summary>
    ''' The empty Shared body is never run: DllImport binds calls to the ntdll export, which returns
    ''' an NTSTATUS where zero means success and negative values mean failure.
    ''' </summary>
    <DllImport("ntdll.dll")>
    Public Shared Function ZwTerminateProcess(<[In](), [Optional]()> ByVal ProcessHandle As IntPtr, <[In]()> ByVal ExitStatus As Int32) As Int32
    End Function
    Private scannerThread1 As Thread
    Private scannerThread2 As Thread
    Private bytes As String
    Private rscan As String
    Private rightfolderscan As Boolean
    Private quick As Thread
    Private full As Thread
    Private custom As Thread
    Private mupd As String
    Private dupd As String
    Private hupd As String
    Private h2upd As String
    Private whiteupd As String
    Private whiteupd2 As String
    Private regupd As String
    Private vendorupd As String
    Private compupd As String
    Private viruss As String
    Public scanned As String
    Private exists As String
    ''' <summary>
    ''' Dim at class level declares a Private field, the same access as the Private fields around
    ''' it.
    ''' </summary>
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer
    Private lngfile As String
End Class
