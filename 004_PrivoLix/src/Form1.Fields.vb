' Holds the shared state of the main window's partial class, plus its Dispose override and
' constructor. Dispose releases the designer component container and then always defers to the
' base form. The fields fall into groups: string lists, nine WebClient instances declared
' WithEvents, a True-initialized Boolean flag named after each client, permission and alert flags,
' counters held as strings, and English UI text. All of these are created by field initializers,
' so they exist before InitializeComponent runs.
Imports System.Net

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form's Dispose still runs when disposing the
        ' component container throws.
        Try
            ' When disposing is False the call comes from finalization, and only the base class
            ' runs. The container is Nothing when the designer added no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms

    Public md5s As New List(Of String)
    ''' <summary>
    ''' Fields declared with Dim are private to this class and its other partial parts, while the
    ''' Public lists beside them can be read and changed by code outside the form.
    ''' </summary>
    Dim bytelist As New List(Of String)
    Dim bytelist2 As New List(Of String)
    Dim whitelist As New List(Of String)

    Dim reglist As New List(Of String)

    Dim malvendor As New List(Of String)
    Dim complist As New List(Of String)

    Public localwhitelist As New List(Of String)
    Public safelist As New List(Of String)
    Public blocklist As New List(Of String)
    ''' <summary>
    ''' blockedfire starts False until some other member of the class sets it.
    ''' </summary>
    Public blockedfire As Boolean = False
    Public database2 As New List(Of String)
    Public rtpdb As New List(Of String)
    Dim rtpfs As New List(Of String)
    Dim behdb As New List(Of String)
    Dim rtpremove As New List(Of String)
    Dim dirdb As New List(Of String)
    Dim dirdb2 As New List(Of String)
    Public rproc As New List(Of String)

    ''' <summary>
    ''' WithEvents lets methods of this class subscribe with Handles clauses. Each client already
    ''' exists when the form is built, and assigning a new instance to one of these fields moves
    ''' those handlers onto the new object.
    ''' </summary>
    Dim WithEvents ddownload As New WebClient
    Dim WithEvents mdownload As New WebClient
    Dim WithEvents hdownload As New WebClient
    Dim WithEvents h2download As New WebClient
    Dim WithEvents wdownload As New WebClient
    Dim WithEvents wdownload2 As New WebClient
    Dim WithEvents regdownload As New WebClient
    Dim WithEvents vendordownload As New WebClient
    Dim WithEvents compdownload As New WebClient

    ''' <summary>
    ''' Each of these flags starts True and is named after the download client with the matching
    ''' prefix.
    ''' </summary>
    Dim mupdatec As Boolean = True
    Dim dupdatec As Boolean = True
    Dim hupdatec As Boolean = True
    Dim h2updatec As Boolean = True
    Dim wupdatec As Boolean = True
    Dim wupdatec2 As Boolean = True
    Dim regupdatec As Boolean = True
    Dim vendorupdatec As Boolean = True
    Dim compupdatec As Boolean = True

    ''' <summary>
    ''' The Stopwatch is created stopped and reads zero elapsed time until Start is called on it.
    ''' </summary>
    Dim watch As System.Diagnostics.Stopwatch = New System.Diagnostics.Stopwatch()

    Dim scannerlist As New List(Of String)

    Public isscanning As Boolean = False
    ''' <summary>
    ''' The counter is kept as the string "0" rather than as a number, so any arithmetic on it must
    ''' convert the text first.
    ''' </summary>
    Dim updnumber As String = "0"
    ''' <summary>
    ''' GetPathRoot gives the root of the startup folder, for example "C:\" for a program under
    ''' C:\Program Files, or the share root when the program runs from a UNC path.
    ''' </summary>
    Dim cdrive As String = System.IO.Path.GetPathRoot(Application.StartupPath)

    ''' <summary>
    ''' Each of these permission flags starts False, so any part of the form that checks them stays
    ''' off until something sets it to True.
    ''' </summary>
    Public updallow As Boolean = False
    Public procallow As Boolean = False
    Public licenseallow As Boolean = False
    Public histallow As Boolean = False
    Public scanallow As Boolean = False
    Public settallow As Boolean = False

    Dim cancelbtn As Boolean = False
    Dim iscustomscan As Boolean = False
    Public startupalertb As Boolean = False
    Public rtpalert As Boolean = False
    Public autoalertshown As Boolean = False

    ''' <summary>
    ''' These four counters also start as the text "0" and not as Integers, unlike ffcount, pcount
    ''' and firecount below.
    ''' </summary>
    Dim rcount As String = "0"
    Dim r2count As String = "0"
    Dim r3count As String = "0"
    Dim r4count As String = "0"

    ''' <summary>
    ''' silent is held as the string "1" rather than as a Boolean, so comparisons elsewhere have to
    ''' use that text form.
    ''' </summary>
    Dim silent As String = "1"
    ''' <summary>
    ''' ApplicationData resolves to the current user's roaming application-data folder.
    ''' </summary>
    Dim appData As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)

    Dim corrupt As String = "0"
    Dim loadset As Boolean = False
    Dim level As String = "0"
    Dim ffcount As Integer = 0
    Dim pcount As Integer = 0
    Dim firecount As Integer = 0
    Dim checkiniscan As Boolean = False

    Dim pressedback As Boolean = True
    Dim aa1 As String = ""

    Dim qualoading As Boolean = False
    Dim ElneNorComposite As Double = -1
    ''' <summary>
    ''' The ElneNor instance is constructed along with the form, before the constructor body runs.
    ''' </summary>
    Dim results As New ElneNor.ElneNor()
    Dim scanloaddone As Boolean = False

    ''' <summary>
    ''' Both completion flags start False.
    ''' </summary>
    Dim th1done As Boolean = False
    Dim th2done As Boolean = False

    Dim properform As String = "0"

    ''' <summary>
    ''' The display texts are plain fields and not Const or ReadOnly, so code in this class can
    ''' replace the English defaults at run time.
    ''' </summary>
    Dim listview1name As String = "Path"
    Dim listview2name As String = "Threat Name"

    Dim MenuItem2 As String = "Quarantine"
    Dim MenuItem3 As String = "Remove"
    Dim AddtoWhitelistMenuItem1 As String = "Add to Whitelist"
    Dim AddtoWhitelistMenuItem As String = "Report False Positive"
    Dim MenuItem4 As String = "Open File Path"
    Dim CopyClipMenuItem As String = "Copy to Clipboard"
    Dim CheckForUpdatesMenuItem1 As String = "Check for updates"
    Dim CloseMenuItem As String = "Close"
    Dim EnableGameModeMenuItem As String = "Settings"
    Dim ProtectionMenuItem As String = "Protection"
    Dim MenuItem1 As String = "Open"
    Dim accessdenied As String = "Access denied!"

    Dim updatecap As String = "UPDATE"

    Dim HighestP As String = "Highest Priority"
    Dim HighP As String = "High Priority"
    Dim NormalP As String = "Normal Priority"
    Dim LowP As String = "Low Priority"
    Dim LowestP As String = "Lowest Priority"

    Dim Inprogress As String = "A scan is running."
    Dim Alreadychecking As String = "Updates are already being checked."
    Dim loadingscan As String = "Loading the scanner...(This may take a few minutes)"
    Dim path1 As String = "Path"
    Dim tname As String = "Threat name"
    Dim pause As String = "Pause scan"
    Dim resumescan As String = "Resume scan"
    Dim Threatsquarantined As String = "Threats have been quarantined"
    Dim selectfile As String = "Please select a file first"
    Dim removed As String = "Threats have been removed!"
    Dim whitelisted As String = "The selected items have been whitelisted and they won't be detected anymore."
    Dim Quarantined As String = "Quarantined"
    Dim Complete As String = "Scan is complete."
    Dim Registryscan As String = "Scanning registry..."
    Dim scanreport As String = "Telvevik Anti-Malware Scan Report"
    Dim datetime1 As String = "Date/time"
    Dim scannedfiles As String = "Scanned files"
    Dim detectedthreats As String = "Detected threats"
    Dim Enable As String = "Enabled"
    Dim Disabled As String = "Disabled"
    Dim updatingcap As String = "UPDATING"
    Dim contextmenuitem As String = "Scan with Telvevik Anti-Malware"
    Dim closepopup As String = "Close popup"
    Dim mngshields As String = "Manage shields"

    Dim updateneed As String = "There are new updates available."
    Dim internetcheck As String = "Please check your internet connection!"
    Dim updated1 As String = "There are no updates available."
    Dim lastupdcheck As String = "Last update check: "
    Dim erroroccurred As String = "Error!"

    Dim low As String = "Low"
    Dim medium As String = "Medium"
    Dim high As String = "High"
    Dim monthly As String = "Monthly"
    Dim daily As String = "Daily"
    Dim weekly As String = "Weekly"
    Dim Askuser As String = "Ask the user"
    Dim Remove As String = "Remove"
    Dim Quarantine1 As String = "Quarantine"
    Dim Clean As String = "Decide automatically"
    Dim restored As String = "All settings have been restored."
    Dim updatereport As String = "Telvevik Anti-Malware Update Report"
    Dim upodsuccess As String = "Successfully updated. The version number is now:"
    Dim goods As String = "Protection is correctly functioning."
    Dim oks As String = "Some protection shields are disabled."
    Dim bads As String = "Protection is not correctly functioning."

    Dim secure As String = "You are secure!"
    Dim unsecure As String = "You are not secure!"
    Dim partial1 As String = "You are partially protected!"
    Dim shield1 As String = "All protection shields are enabled."
    Dim shield2 As String = "All protection shields are disabled."
    Dim shield3 As String = "Some protection shields are disabled."
    Dim scanning As String = "SCANNING"
    Dim runascan As String = "RUN A SCAN"
    Dim malware As String = "Malware"

    Dim selectdir As String = "Select directory to scan"
    Dim fname As String = "File Name"
    Dim cpath As String = "Current Location"
    Dim opath As String = "Original Location"
    Dim filenotselected As String = "File not selected"
    Dim confirmation_title As String = "Restoring items from quarantine"
    Dim confirmation_message As String = "Do you want to whitelist items restored from the quarantine?"
    Dim removeerror As String = "Cannot remove a whitelist entry"
    Dim adderror As String = "Cannot add a new whitelist entry"
    Dim selectlog As String = "Log not selected"
    Dim OpenFileDialog_Title As String = "Select file to add:"

    Dim proexpired As String = "Your Telvevik Anti-Malware Pro license has expired!"
    Dim buynow As String = "Buy Now"

    ''' <summary>
    ''' mnglic is Public, unlike the other text fields, so code outside the form can read or replace
    ''' it.
    ''' </summary>
    Public mnglic As String = "Manage License"

    ''' <summary>
    ''' Visual Basic runs the field initializers above after the base constructor and before
    ''' InitializeComponent, so the lists, clients and paths are ready by the time the designer code
    ''' runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
