' Applies a user-chosen interface language to the main form. It reads a .lng text file from the
' language folder, walks it line by line, and uses section headers to decide whether each
' key=value line sets a control's text or a field, or moves a control. The translated strings land
' in form fields that later steps reuse: combo box entries, list view headers, guard button
' captions and the Explorer context-menu caption. Stored settings keep fixed English names, so
' after the combo boxes are refilled those names are mapped back to the matching translated item.
Imports System.IO
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports System.Security.Permissions
Imports System.Linq
Imports System.Reflection
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Does all of its work only when loadtype equals "load"; any other value returns without
    ''' touching the form. It rebuilds the translated state from scratch, so it can be called again
    ''' after the language setting changes.
    ''' </summary>
    Private Sub load_lng(ByVal loadtype As String)
        Const LOAD1 As String = "load"
        If loadtype = LOAD1 Then
            If (CheckBox2.Checked = True) Then
                ' The context-menu keys are removed here and re-created near the end of this
                ' method with the new caption; passing False means a missing key is not an error.
                My.Computer.Registry.ClassesRoot.DeleteSubKeyTree("*\shell\telvevik_context", False)
                My.Computer.Registry.ClassesRoot.DeleteSubKeyTree("Folder\shell\telvevik_context", False)
            End If
            ' Only the combo boxes refilled further down are cleared; ComboBox1, ComboBox2 and
            ' ComboBox5 keep their items.
            ComboBox9.Items.Clear()
            ComboBox3.Items.Clear()
            ComboBox4.Items.Clear()
            ComboBox7.Items.Clear()
            ComboBox8.Items.Clear()
            ' Lookup order: the file named by My.Settings.lang, then English.lng, otherwise the
            ' application is asked to exit. If the language folder itself is missing, it is
            ' created before exiting, so the next start finds an empty folder.
            If Directory.Exists(Application.StartupPath + "\language") Then
                If File.Exists(Application.StartupPath + "\language\" + My.Settings.lang + ".lng") Then
                    ' A failed read is swallowed, so lngfile keeps whatever text it held before
                    ' this call.
                    Try
                        Dim langstream As System.IO.StreamReader
                        langstream = New System.IO.StreamReader(Application.StartupPath + "\language\" + My.Settings.lang + ".lng")
                        lngfile = langstream.ReadToEnd
                        langstream.Close()
                    Catch
                    End Try
                Else
                    If File.Exists(Application.StartupPath + "\language\English.lng") Then
                        Try
                            Dim langstream As System.IO.StreamReader
                            langstream = New System.IO.StreamReader(Application.StartupPath + "\language\English.lng")
                            lngfile = langstream.ReadToEnd
                            langstream.Close()
                        Catch
                        End Try
                    Else
                        Application.Exit()
                    End If
                End If
            Else
                Directory.CreateDirectory(Application.StartupPath + "\language")
                Application.Exit()
            End If
            ' Deleting first and then appending leaves currentlng.dat holding only the current
            ' language name, for example "English", rather than a growing list.
            If File.Exists(Application.StartupPath & "\currentlng.dat") Then File.Delete(Application.StartupPath & "\currentlng.dat")
            If File.Exists(Application.StartupPath & "\blocked.html") Then File.Delete(Application.StartupPath & "\blocked.html")
            File.AppendAllText(Application.StartupPath & "\currentlng.dat", My.Settings.lang)

            Dim propone = True
            ' Compares Button14's caption with resumescan as it stood before this call, because
            ' the parsing loop below may reassign resumescan.
            If Button14.Text = resumescan Then
                propone = False
            End If

            ' Any exception inside the loop, such as a line with no "=" in a placement section or
            ' a non-numeric coordinate, jumps to the empty Catch and skips every later line of the
            ' file. Entries already applied stay applied.
            Try
                ' Each resulting piece is trimmed below, so surrounding whitespace does not reach
                ' the key or the value.
                Dim langsep() As String = lngfile.Split(vbCrLf)
                Dim placement = 0
                For Each i In langsep
                    Dim langfiles As String = i
                    ' A literal \n in the file becomes a real line break, so "Line one\nLine two"
                    ' shows as two lines in a label.
                    langfiles = langfiles.Trim.Replace("\n", vbNewLine)
                    If Not langfiles.Length = 0 Then
                        ' Section state persists across lines. A bracketed line whose lowercase
                        ' text contains the form's name (for example "[form1]" or "[Form1]") opens
                        ' a text section. Any other bracketed line closes it. Plain lines keep the
                        ' current state.
                        If Not properform = 1 Then
                            If langfiles.Contains("[") Then
                                If langfiles.ToLower.Contains(Me.Name.ToLower) Then
                                    properform = 1
                                Else
                                    properform = 0
                                End If
                            Else
                                properform = 0
                            End If
                        End If

                        ' Placement needs an exact, case-sensitive match of "[Form1_placement]"
                        ' when the form is named Form1. Because that header also contains the form
                        ' name, properform is forced back to 0, so its lines move controls and
                        ' never set text.
                        If Not placement = 1 Then
                            If langfiles.Contains("[") Then
                                If langfiles = "[" & Me.Name & "_placement]" Then
                                    placement = 1
                                    properform = 0
                                Else
                                    placement = 0
                                End If
                            Else
                                placement = 0
                            End If
                        End If

                        ' The same header tests run again on every bracketed line even while a
                        ' section is open. A new header therefore always replaces the previous
                        ' section, whichever kind it was.
                        If langfiles.Contains("[") Then
                            If langfiles.ToLower.Contains(Me.Name.ToLower) Then
                                properform = 1
                            Else
                                properform = 0
                            End If
                        End If

                        If langfiles.Contains("[") Then
                            If langfiles = "[" & Me.Name & "_placement]" Then
                                placement = 1
                                properform = 0
                            Else
                                placement = 0
                            End If
                        End If

                        ' A placement line such as "Button6=120,45" finds Button6 anywhere in the
                        ' control tree and moves it to x 120, y 45. The header line itself is
                        ' skipped because it has no "=" part to read.
                        If placement = 1 Then
                            If Not langfiles = "[" & Me.Name & "_placement]" Then
                                Dim ritem() As String = langfiles.Split("=")
                                Dim plcs() As Control = Me.Controls.Find(ritem(0), True)
                                Dim pltags() As String = ritem(1).Split(",")
                                ' The move is applied only when exactly one control matches; zero
                                ' or several matches leave everything where it is.
                                If plcs.Count = 1 Then
                                    ' The coordinate strings are converted to integers implicitly;
                                    ' a value like "12a" throws and ends parsing through the outer
                                    ' Catch.
                                    plcs(0).Location = New Drawing.Point(pltags(0), pltags(1))
                                End If
                            End If
                        End If

                        ' Text section lines are handled in two ways. A key naming a control sets
                        ' that control's Text. A key naming a field stores the value for later
                        ' use. Only the text between the first and second "=" is taken as the
                        ' value. The header line itself matches no key and no control, so ritem(1)
                        ' is never read for it.
                        If properform = 1 Then
                            Dim ritem() As String = langfiles.Split("=")
                            Dim fnd() As Control = Me.Controls.Find(ritem(0), True)
                            If fnd.Count = 1 Then fnd(0).Text = ritem(1)
                            ' Label1's entry also becomes the window title, in addition to
                            ' Label1's own text set just above.
                            If ritem(0) = "Label1" Then Me.Text = ritem(1)
                            If ritem(0) = "listview1name" Then listview1name = ritem(1)
                            If ritem(0) = "listview2name" Then listview2name = ritem(1)
                            If ritem(0) = "MenuItem2" Then MenuItem2 = ritem(1)
                            If ritem(0) = "MenuItem3" Then MenuItem3 = ritem(1)
                            If ritem(0) = "AddtoWhitelistMenuItem1" Then AddtoWhitelistMenuItem1 = ritem(1)
                            If ritem(0) = "AddtoWhitelistMenuItem" Then AddtoWhitelistMenuItem = ritem(1)
                            If ritem(0) = "MenuItem4" Then MenuItem4 = ritem(1)
                            If ritem(0) = "CopyClipMenuItem" Then CopyClipMenuItem = ritem(1)
                            If ritem(0) = "CheckForUpdatesMenuItem1" Then CheckForUpdatesMenuItem1 = ritem(1)
                            If ritem(0) = "CloseMenuItem" Then CloseMenuItem = ritem(1)
                            If ritem(0) = "EnableGameModeMenuItem" Then EnableGameModeMenuItem = ritem(1)
                            If ritem(0) = "ProtectionMenuItem" Then ProtectionMenuItem = ritem(1)
                            If ritem(0) = "MenuItem1" Then MenuItem1 = ritem(1)
                            If ritem(0) = "accessdenied" Then accessdenied = ritem(1)
                            If ritem(0) = "updatecap" Then updatecap = ritem(1)
                            If ritem(0) = "HighestP" Then HighestP = ritem(1)
                            If ritem(0) = "HighP" Then HighP = ritem(1)
                            If ritem(0) = "NormalP" Then NormalP = ritem(1)
                            If ritem(0) = "LowP" Then LowP = ritem(1)
                            If ritem(0) = "LowestP" Then LowestP = ritem(1)
                            If ritem(0) = "Inprogress" Then Inprogress = ritem(1)
                            If ritem(0) = "Alreadychecking" Then Alreadychecking = ritem(1)
                            If ritem(0) = "loadingscan" Then loadingscan = ritem(1)
                            If ritem(0) = "path1" Then path1 = ritem(1)
                            If ritem(0) = "tname" Then tname = ritem(1)
                            If ritem(0) = "pause" Then pause = ritem(1)
                            If ritem(0) = "resumescan" Then resumescan = ritem(1)
                            If ritem(0) = "Threatsquarantined" Then Threatsquarantined = ritem(1)
                            If ritem(0) = "selectfile" Then selectfile = ritem(1)
                            If ritem(0) = "removed" Then removed = ritem(1)
                            If ritem(0) = "whitelisted" Then whitelisted = ritem(1)
                            If ritem(0) = "Quarantined" Then Quarantined = ritem(1)
                            If ritem(0) = "Complete" Then Complete = ritem(1)
                            If ritem(0) = "Registryscan" Then Registryscan = ritem(1)
                            If ritem(0) = "scanreport" Then scanreport = ritem(1)
                            If ritem(0) = "datetime1" Then datetime1 = ritem(1)
                            If ritem(0) = "scannedfiles" Then scannedfiles = ritem(1)
                            If ritem(0) = "detectedthreats" Then detectedthreats = ritem(1)
                            If ritem(0) = "Enable" Then Enable = ritem(1)
                            If ritem(0) = "Disabled" Then Disabled = ritem(1)
                            If ritem(0) = "updatingcap" Then updatingcap = ritem(1)

                            If ritem(0) = "contextmenuitem" Then contextmenuitem = ritem(1)

                            If ritem(0) = "closepopup" Then closepopup = ritem(1)
                            ' A few strings are pushed into their controls at once instead of
                            ' waiting for a later step, because nothing further down in this
                            ' method refreshes those controls.
                            If ritem(0) = "mngshields" Then
                                mngshields = ritem(1)
                                Label3.Text = mngshields
                            End If
                            If ritem(0) = "updateneed" Then updateneed = ritem(1)
                            If ritem(0) = "internetcheck" Then internetcheck = ritem(1)
                            If ritem(0) = "updated1" Then
                                updated1 = ritem(1)
                                Label42.Text = updated1
                            End If
                            If ritem(0) = "lastupdcheck" Then
                                lastupdcheck = ritem(1)
                                ' Joins the translated prefix with the stored last-check value, so
                                ' "Last check:" and a stored value give "Last check: " followed by
                                ' that value.
                                Label5.Text = lastupdcheck & " " & My.Settings.ls
                            End If
                            If ritem(0) = "erroroccurred" Then erroroccurred = ritem(1)
                            If ritem(0) = "low" Then low = ritem(1)
                            If ritem(0) = "medium" Then medium = ritem(1)
                            If ritem(0) = "high" Then high = ritem(1)
                            If ritem(0) = "monthly" Then monthly = ritem(1)
                            If ritem(0) = "daily" Then daily = ritem(1)
                            If ritem(0) = "weekly" Then weekly = ritem(1)
                            If ritem(0) = "Askuser" Then Askuser = ritem(1)
                            If ritem(0) = "Remove" Then Remove = ritem(1)
                            If ritem(0) = "Quarantine1" Then Quarantine1 = ritem(1)
                            If ritem(0) = "Clean" Then Clean = ritem(1)
                            If ritem(0) = "restored" Then restored = ritem(1)
                            If ritem(0) = "updatereport" Then updatereport = ritem(1)
                            If ritem(0) = "upodsuccess" Then upodsuccess = ritem(1)
                            If ritem(0) = "goods" Then goods = ritem(1)
                            If ritem(0) = "oks" Then oks = ritem(1)
                            If ritem(0) = "bads" Then bads = ritem(1)
                            If ritem(0) = "secure" Then secure = ritem(1)
                            If ritem(0) = "unsecure" Then unsecure = ritem(1)
                            If ritem(0) = "partial1" Then partial1 = ritem(1)
                            If ritem(0) = "scanning" Then scanning = ritem(1)
                            If ritem(0) = "shield1" Then shield1 = ritem(1)
                            If ritem(0) = "shield2" Then shield2 = ritem(1)
                            If ritem(0) = "shield3" Then shield3 = ritem(1)
                            If ritem(0) = "runascan" Then
                                runascan = ritem(1)
                                Button6.Text = runascan
                            End If
                            If ritem(0) = "malware" Then malware = ritem(1)
                            If ritem(0) = "selectdir" Then selectdir = ritem(1)
                            If ritem(0) = "filenotselected" Then filenotselected = ritem(1)
                            If ritem(0) = "confirmation_title" Then confirmation_title = ritem(1)
                            If ritem(0) = "OpenFileDialog_Title" Then
                                OpenFileDialog_Title = ritem(1)
                                OpenFileDialog1.Title = OpenFileDialog_Title
                            End If
                            If ritem(0) = "selectlog" Then selectlog = ritem(1)
                            If ritem(0) = "adderror" Then adderror = ritem(1)
                            If ritem(0) = "removeerror" Then removeerror = ritem(1)
                            If ritem(0) = "confirmation_message" Then confirmation_message = ritem(1)
                            If ritem(0) = "opath" Then opath = ritem(1)
                            If ritem(0) = "cpath" Then cpath = ritem(1)
                            If ritem(0) = "fname" Then fname = ritem(1)
                            If ritem(0) = "proexpired" Then proexpired = ritem(1)
                            If ritem(0) = "buynow" Then buynow = ritem(1)
                            If ritem(0) = "mnglic" Then mnglic = ritem(1)
                        End If
                    End If
                Next
            Catch ex As Exception

            End Try
            ' Translated captions can change control widths, so each combo box or button is placed
            ' right after its companion control and aligned to its top. For example, Label32 at
            ' Left 10 with Width 80 puts ComboBox1 at x 90.
            ComboBox1.Location = New System.Drawing.Point(Label32.Left + Label32.Width, Label32.Top)
            ComboBox7.Location = New System.Drawing.Point(CheckBox8.Left + CheckBox8.Width, CheckBox8.Top)
            ComboBox2.Location = New System.Drawing.Point(CheckBox5.Left + CheckBox5.Width, CheckBox5.Top)
            ComboBox3.Location = New System.Drawing.Point(CheckBox9.Left + CheckBox9.Width, CheckBox9.Top)
            ComboBox9.Location = New System.Drawing.Point(CheckBox26.Left + CheckBox26.Width, CheckBox26.Top)
            ComboBox8.Location = New System.Drawing.Point(CheckBox14.Left + CheckBox14.Width, CheckBox14.Top)
            ComboBox5.Location = New System.Drawing.Point(CheckBox13.Left + CheckBox13.Width, CheckBox13.Top)
            ComboBox4.Location = New System.Drawing.Point(Label21.Left + Label21.Width, Label21.Top)
            Button32.Location = New System.Drawing.Point(CheckBox16.Left + CheckBox16.Width, CheckBox16.Top)

            ' properform is a form field, so it is cleared here. Otherwise the next call would
            ' treat lines before the first header as belonging to the form's text section.
            properform = 0

            ' Each guard button shows the translated Enable or Disabled word chosen from its
            ' stored setting, so the captions match the new language.
            If My.Settings.fileguard = True Then
                Button19.Text = Enable
            Else
                Button19.Text = Disabled
            End If
            If My.Settings.behguard = True Then
                Button18.Text = Enable
            Else
                Button18.Text = Disabled
            End If
            If My.Settings.netguard = True Then
                Button12.Text = Enable
            Else
                Button12.Text = Disabled
            End If
            ' Pro users see the license-management caption; everyone else sees the buy caption.
            If My.Settings.pro = True Then
                Label14.Text = mnglic
            Else
                Label14.Text = buynow
            End If
            actioncentercheck()
            FolderBrowserDialog1.Description = selectdir
            ' Column headers come from fields filled by the loop. A key missing from the file
            ' leaves the header with the value from the previous language.
            ListView1.Columns.Item(0).Text = listview1name
            ListView1.Columns.Item(1).Text = listview2name
            ListView2.Columns.Item(0).Text = tname
            ListView2.Columns.Item(1).Text = fname
            ListView2.Columns.Item(2).Text = opath
            ListView2.Columns.Item(3).Text = cpath

            ListView3.Columns.Item(0).Text = path1
            ListView4.Columns.Item(0).Text = path1

            ' The key name stays telvevik_context while MUIVerb carries the translated caption, so
            ' the menu text follows the language. A key named after the caption itself is removed
            ' first when it exists.
            If CheckBox2.Checked = True Then
                ' Opens the Folder shell key for writing; this needs rights to write under
                ' HKEY_CLASSES_ROOT, and a failure here is not caught inside this method.
                Dim rkpath As RegistryKey = Registry.ClassesRoot.OpenSubKey("Folder\Shell\", True)
                If Not Registry.ClassesRoot.OpenSubKey("Folder\Shell\" & contextmenuitem) Is Nothing Then rkpath.DeleteSubKeyTree(contextmenuitem)
                rkpath.CreateSubKey("telvevik_context").Close()
                rkpath.Close()
                rkpath = Registry.ClassesRoot.OpenSubKey("Folder\Shell\telvevik_context", True)
                ' The icon path is the running executable, so Explorer shows the application's own
                ' icon beside the menu entry.
                rkpath.SetValue("Icon", [Assembly].GetEntryAssembly().Location)
                rkpath.SetValue("MUIVerb", contextmenuitem)
                rkpath.CreateSubKey("Command").Close()
                rkpath.Close()
                rkpath = Registry.ClassesRoot.OpenSubKey("Folder\Shell\telvevik_context\Command", True)
                ' Explorer replaces %1 with the path of the selected item; each path is quoted, so
                ' one with spaces stays one argument.
                rkpath.SetValue("", """" + Application.StartupPath + "\shellfolder.exe"" ""%1""")
                rkpath.Close()
                ' Repeats the folder steps for the "*" key, which applies to every file type, but
                ' points the command at shellfile.exe instead of shellfolder.exe.
                Dim rkfile As RegistryKey = Registry.ClassesRoot.OpenSubKey("*\Shell\", True)
                If Not Registry.ClassesRoot.OpenSubKey("*\Shell\" & contextmenuitem) Is Nothing Then rkfile.DeleteSubKeyTree(contextmenuitem)
                rkfile.CreateSubKey("telvevik_context").Close()
                rkfile.Close()
                rkfile = Registry.ClassesRoot.OpenSubKey("*\Shell\telvevik_context", True)
                rkfile.SetValue("Icon", [Assembly].GetEntryAssembly().Location)
                rkfile.SetValue("MUIVerb", contextmenuitem)
                rkfile.CreateSubKey("Command").Close()
                rkfile.Close()
                rkfile = Registry.ClassesRoot.OpenSubKey("*\Shell\telvevik_context\Command", True)
                rkfile.SetValue("", """" + Application.StartupPath + "\shellfile.exe"" ""%1""")
                rkfile.Close()
            End If
            ' Items are added in a fixed order, and each value is a translated string, so the
            ' settings below must be mapped to these strings rather than to positions.
            ComboBox9.Items.Add(daily)
            ComboBox9.Items.Add(weekly)
            ComboBox9.Items.Add(monthly)
            ComboBox4.Items.Add(Clean)
            ComboBox4.Items.Add(Quarantine1)
            ComboBox4.Items.Add(Remove)
            ComboBox4.Items.Add(Askuser)
            ComboBox3.Items.Add(HighestP)
            ComboBox3.Items.Add(HighP)
            ComboBox3.Items.Add(NormalP)
            ComboBox3.Items.Add(LowP)
            ComboBox3.Items.Add(LowestP)
            ComboBox7.Items.Add(high)
            ComboBox7.Items.Add(medium)
            ComboBox7.Items.Add(low)
            ComboBox8.Items.Add(high)
            ComboBox8.Items.Add(medium)
            ComboBox8.Items.Add(low)
            ' Settings hold fixed English names such as "Weekly". Each one selects the translated
            ' item that is equal to it, for example the French weekly string. A stored value
            ' matching none of the checks leaves the combo box with no selection, because its
            ' items were just cleared.
            If My.Settings.schetime = "Weekly" Then ComboBox9.SelectedItem = weekly
            If My.Settings.schetime = "Monthly" Then ComboBox9.SelectedItem = monthly
            If My.Settings.schetime = "Daily" Then ComboBox9.SelectedItem = daily
            ' The stored action "Ask the User" is spelled differently from the Askuser key, so
            ' each setting value is matched literally.
            If My.Settings.fgaction = "Ask the User" Then ComboBox4.SelectedItem = Askuser
            If My.Settings.fgaction = "Remove" Then ComboBox4.SelectedItem = Remove
            If My.Settings.fgaction = "Clean" Then ComboBox4.SelectedItem = Clean
            If My.Settings.fgaction = "Quarantine" Then ComboBox4.SelectedItem = Quarantine1
            ' Priority settings carry the word "Priority", as in "High Priority", while the combo
            ' box shows the translated HighP string.
            If My.Settings.scanprior = "High Priority" Then ComboBox3.SelectedItem = HighP
            If My.Settings.scanprior = "Normal Priority" Then ComboBox3.SelectedItem = NormalP
            If My.Settings.scanprior = "Low Priority" Then ComboBox3.SelectedItem = LowP
            If My.Settings.scanprior = "Highest Priority" Then ComboBox3.SelectedItem = HighestP
            If My.Settings.scanprior = "Lowest Priority" Then ComboBox3.SelectedItem = LowestP
            ' ComboBox7 and ComboBox8 share the same three translated strings, and each selects
            ' from its own setting, scanhlevel or fghlevel.
            If My.Settings.scanhlevel = "Low" Then ComboBox7.SelectedItem = low
            If My.Settings.scanhlevel = "Medium" Then ComboBox7.SelectedItem = medium
            If My.Settings.scanhlevel = "High" Then ComboBox7.SelectedItem = high
            If My.Settings.fghlevel = "Low" Then ComboBox8.SelectedItem = low
            If My.Settings.fghlevel = "Medium" Then ComboBox8.SelectedItem = medium
            If My.Settings.fghlevel = "High" Then ComboBox8.SelectedItem = high
        End If
    End Sub

End Class
