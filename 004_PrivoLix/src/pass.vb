' Lets the user set a password and choose which of six areas it guards, keeping everything in
' My.Settings. On load, load_lng applies captions, control positions and menu-label fields from a
' language file, and the six protect flags are then copied onto the context-menu ticks. Each menu
' click flips its tick and writes its flag at once. Button1 stores a SHA-512 hash of the confirmed
' password and re-copies the ticks, while Button2 clears the password and resets every flag to
' True. The label fields are read only when the menu opens, so load_lng has already filled them by
' then.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

Public Class pass
    ''' <summary>
    ''' English defaults; load_lng overwrites any whose key appears in this form's language section,
    ''' and the last six become menu labels in ContextMenuStrip1_Opening.
    ''' </summary>
    Dim error1 As String = "The confirm password doesn't match with the new password."
    Dim error2 As String = "Cannot leave the password blank!"
    Dim scan As String = "Protect scan"
    Dim updateproc As String = "Protect update"
    Dim shields As String = "Protect shields"
    Dim history As String = "Protect history"
    Dim license As String = "Protect license"
    Dim settings As String = "Protect settings"

    ''' <summary>
    ''' Besides clearing the hash, this resets all six flags to True, so the next load shows every
    ''' menu item ticked.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Form1.CheckBox24.Checked = False
        My.Settings.passwordset = False
        My.Settings.password = ""
        My.Settings.protectupdate = True
        My.Settings.protectscan = True
        My.Settings.protectlicense = True
        My.Settings.protectshields = True
        My.Settings.protectsettings = True
        My.Settings.protecthistory = True
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Only TextBox1 is tested for blank; a mismatch with TextBox2 shows error1 and saves
        ' nothing.
        If TextBox1.Text <> "" Then
            If TextBox2.Text = TextBox1.Text Then
                Dim encoding As New UTF8Encoding
                Dim sha As New SHA512CryptoServiceProvider
                ' UTF-8 bytes are hashed into 64 bytes, so the Base64 text stored is always 88
                ' characters ending in ==.
                Dim hash As Byte() = sha.ComputeHash(encoding.GetBytes(TextBox2.Text))
                Dim encoded As String = Convert.ToBase64String(hash)
                My.Settings.password = encoded
                My.Settings.passwordset = True
                ' The six flags take what the menu shows, which the user may have unticked.
                My.Settings.protectscan = EnglishToolStripMenuItem.Checked
                My.Settings.protectupdate = PortuguêsToolStripMenuItem.Checked
                My.Settings.protectshields = EspañolToolStripMenuItem.Checked
                My.Settings.protectlicense = ProtectToolboxToolStripMenuItem.Checked
                My.Settings.protecthistory = ProtectHistoryToolStripMenuItem.Checked
                My.Settings.protectsettings = ProtectSettingsToolStripMenuItem.Checked
                Me.Close()
            Else
                MsgBox(error1, MsgBoxStyle.Information)
            End If
        ElseIf TextBox1.Text = "" Then
            MsgBox(error2, MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Character code 13 is Enter, so Enter in the confirm box runs the same check and save as
        ' Button1.
        If Asc(e.KeyChar) = 13 Then
            Button1.PerformClick()
        End If
    End Sub

    Private Sub pass_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        load_lng()
        ' Mapping kept by every handler: the English item is protectscan, Português is
        ' protectupdate and Español is protectshields.
        If My.Settings.protectscan = True Then
            EnglishToolStripMenuItem.Checked = True
        Else
            EnglishToolStripMenuItem.Checked = False
        End If
        If My.Settings.protectupdate = True Then
            PortuguêsToolStripMenuItem.Checked = True
        Else
            PortuguêsToolStripMenuItem.Checked = False
        End If
        If My.Settings.protectshields = True Then
            EspañolToolStripMenuItem.Checked = True
        Else
            EspañolToolStripMenuItem.Checked = False
        End If
        If My.Settings.protecthistory = True Then
            ProtectHistoryToolStripMenuItem.Checked = True
        Else
            ProtectHistoryToolStripMenuItem.Checked = False
        End If
        If My.Settings.protectlicense = True Then
            ProtectToolboxToolStripMenuItem.Checked = True
        Else
            ProtectToolboxToolStripMenuItem.Checked = False
        End If
        If My.Settings.protectsettings = True Then
            ProtectSettingsToolStripMenuItem.Checked = True
        Else
            ProtectSettingsToolStripMenuItem.Checked = False
        End If
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' The offset is relative to Button3, so the menu's top-left sits at the button's
        ' bottom-left corner.
        ContextMenuStrip1.Show(Button3, 0, Button3.Height)
    End Sub

    ''' <summary>
    ''' Each of the six handlers writes its flag to My.Settings immediately, so the change stands
    ''' even if the dialog closes without Button1.
    ''' </summary>
    Private Sub EnglishToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnglishToolStripMenuItem.Click
        If EnglishToolStripMenuItem.Checked = True Then
            EnglishToolStripMenuItem.Checked = False
            My.Settings.protectscan = False
        Else
            EnglishToolStripMenuItem.Checked = True
            My.Settings.protectscan = True
        End If
    End Sub

    Private Sub PortuguêsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PortuguêsToolStripMenuItem.Click
        ' sender is typed Object, so Checked is resolved by late binding on the clicked item.
        If sender.Checked = True Then
            sender.Checked = False
            My.Settings.protectupdate = False
        Else
            sender.Checked = True
            My.Settings.protectupdate = True
        End If
    End Sub

    Private Sub EspañolToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EspañolToolStripMenuItem.Click
        If sender.Checked = True Then
            sender.Checked = False
            My.Settings.protectshields = False
        Else
            sender.Checked = True
            My.Settings.protectshields = True
        End If
    End Sub

    Private Sub ProtectHistoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProtectHistoryToolStripMenuItem.Click
        If sender.Checked = True Then
            sender.Checked = False
            My.Settings.protecthistory = False
        Else
            sender.Checked = True
            My.Settings.protecthistory = True
        End If
    End Sub

    Private Sub ProtectToolboxToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProtectToolboxToolStripMenuItem.Click
        If sender.Checked = True Then
            sender.Checked = False
            My.Settings.protectlicense = False
        Else
            sender.Checked = True
            My.Settings.protectlicense = True
        End If
    End Sub

    Private Sub ProtectSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProtectSettingsToolStripMenuItem.Click
        If sender.Checked = True Then
            sender.Checked = False
            My.Settings.protectsettings = False
        Else
            sender.Checked = True
            My.Settings.protectsettings = True
        End If
    End Sub

    Private Sub load_lng()
        Dim placement As String
        Dim ok As String
        ' The open is outside the Try, so a missing file raises into pass_Load instead of being
        ' ignored.
        Dim source As New StreamReader(Application.StartupPath + "\language\" + My.Settings.lang + ".lng")
        Dim lines As String = source.ReadToEnd()
        source.Close()
        Try
            ' ok marks being inside this form's text section and placement inside its _placement
            ' section; both are strings holding 1 or 0, compared against the number 1.
            For Each line As String In lines.Split(vbCrLf)

                ' A literal backslash-n in the file becomes a real line break, letting captions
                ' span lines.
                line = line.Trim().Replace("\n", vbCrLf)

                If (line.Length <> 0) Then

                    If ok <> 1 Then
                        If line.Contains("[") Then
                            If line.ToLower().Contains(Me.Name.ToLower()) Then
                                ok = 1
                            Else
                                ok = 0
                            End If
                        Else
                            ok = 0
                        End If
                    End If

                    If placement <> 1 Then
                        If line.Contains("[") Then
                            If line.ToLower() = "[" + Me.Name.ToLower() + "_placement]" Then
                                placement = 1
                                ok = 0
                            Else
                                placement = 0
                            End If
                        Else
                            placement = 0
                        End If
                    End If

                    ' Order matters: [pass_placement] also contains the name pass, so this block
                    ' sets ok to 1 and the next must clear it. With Name pass, [pass] gives ok=1,
                    ' placement=0; [pass_placement] gives ok=0, placement=1; [Form1] gives both 0.
                    ' Any header merely containing the name turns ok on.
                    If line.Contains("[") Then
                        If line.ToLower().Contains(Me.Name.ToLower()) Then
                            ok = 1
                        Else
                            ok = 0
                        End If
                    End If

                    If line.Contains("[") Then
                        If line.ToLower() = "[" + Me.Name.ToLower() + "_placement]" Then
                            placement = 1
                            ok = 0
                        Else
                            placement = 0
                        End If
                    End If

                    If placement = 1 Then
                        If line.ToLower() <> "[" + Me.Name.ToLower() + "_placement]" Then
                            ' Lines read name=x,y: Button1=12,40 moves Button1, searched in nested
                            ' containers too, to (12, 40). A name matching zero or several
                            ' controls is skipped; a line lacking = or a comma throws, and the
                            ' Catch then silently ends parsing of all later lines.
                            Dim parts() As String = line.Split("=")
                            Dim section() As Control = Controls.Find(parts(0), True)
                            Dim coord() As String = parts(1).Split(",")
                            If section.Count = 1 Then
                                section(0).Location = New Point(coord(0), coord(1))
                            End If
                        End If
                    End If

                    If ok = 1 Then
                        ' Only text before a second = is kept, so error2=A=B stores A. The header
                        ' line passes harmlessly because values(1) is read only after a key match.
                        ' Label1 also becomes the window title.
                        Dim values() As String = line.Split("=")
                        Dim section() As Control = Controls.Find(values(0), True)
                        If section.Count = 1 Then
                            section(0).Text = values(1)
                        End If
                        If values(0) = "error1" Then
                            error1 = values(1)
                        End If
                        If values(0) = "error2" Then
                            error2 = values(1)
                        End If
                        If values(0) = "scan" Then
                            scan = values(1)
                        End If
                        If values(0) = "update" Then
                            updateproc = values(1)
                        End If
                        If values(0) = "shields" Then
                            shields = values(1)
                        End If
                        If values(0) = "history" Then
                            history = values(1)
                        End If
                        If values(0) = "license" Then
                            license = values(1)
                        End If
                        If values(0) = "settings" Then
                            settings = values(1)
                        End If
                        If values(0) = "Label1" Then
                            Me.Text = values(1)
                        End If
                    End If
                End If
            Next
        Catch exp As Exception
        End Try
    End Sub

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' Menu items are ToolStripItems, not Controls, so Controls.Find in load_lng cannot reach
        ' them; their labels come from the fields on every opening.
        EnglishToolStripMenuItem.Text = scan
        PortuguêsToolStripMenuItem.Text = updateproc
        EspañolToolStripMenuItem.Text = shields
        ProtectHistoryToolStripMenuItem.Text = history
        ProtectToolboxToolStripMenuItem.Text = license
        ProtectSettingsToolStripMenuItem.Text = settings
    End Sub
End Class
