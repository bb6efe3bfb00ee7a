Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' 004_PrivoLix: the password gate (login) as Form1 calls it (the purchase offer: GuardTests).
' login grants the program's main window, Form1's default instance, so the tests use that one.
Public Class FormsTests
    Implements IDisposable

    Private Shared ReadOnly Kept As String() = {"passwordset", "password", "protectscan", "protectupdate", "protectshields", "protectlicense", "protecthistory", "protectsettings"}
    Private ReadOnly saved As New Dictionary(Of String, Object)
    Private ReadOnly frm As PrivoLix.Form1

    Public Sub New()
        For Each key As String In Kept
            saved(key) = PrivoLix.My.Settings(key)
        Next
        frm = PrivoLix.My.MyProject.Forms.Form1
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
        For Each key As String In Kept
            PrivoLix.My.Settings(key) = saved(key)
        Next
        PrivoLix.My.Settings.Save()
        PrivoLix.My.MyProject.Forms.Form1 = Nothing
    End Sub

    ' Sets a password the way the password form makes it: opened, typed twice and created.
    Private Shared Sub CreatePassword(password As String)
        Dim form As New PrivoLix.pass()
        form.Show()
        form.TextBox1.Text = password
        form.TextBox2.Text = password
        Handler(form, "Button1_Click")
    End Sub

    ' Runs the job while a timer types the password into each login that opens and closes each
    ' message box. Returns what opened: "login <formw>" or the message's text.
    Private Shared Function Answering(password As String, job As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If Not f.Modal Then Continue For
                                       Dim gate As PrivoLix.login = TryCast(f, PrivoLix.login)
                                       If gate IsNot Nothing Then
                                           texts.Add("login " & gate.formw)
                                           gate.TextBox1.Text = password
                                           Handler(gate, "Button1_Click")
                                       Else
                                           Dim body = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                           texts.Add(If(body Is Nothing, f.Name, CStr(body.GetValue(f))))
                                           f.DialogResult = DialogResult.OK
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            job()
        Finally
            timer.Dispose()
        End Try
        Return texts
    End Function

    Private Function AtFront(tab As Control) As Boolean
        Return tab.Parent.Controls.GetChildIndex(tab) = 0
    End Function

    <Fact>
    Public Sub TheSettingsGateRefusesAWrongPasswordAndLetsTheRightOneThroughOnce()
        CreatePassword("Gate-Pass 1")
        Assert.True(PrivoLix.My.Settings.protectsettings)
        frm.settingstab.SendToBack()

        Assert.Equal({"login settings", "Access denied!"}, Answering("wrong", Sub() Handler(frm, "Button7_Click")))
        Assert.False(AtFront(frm.settingstab))

        Assert.Equal({"login settings"}, Answering("Gate-Pass 1", Sub() Handler(frm, "Button7_Click")))
        Assert.True(AtFront(frm.settingstab))
        Assert.False(frm.settallow)

        ' The grant was used up: the next opening asks again.
        frm.settingstab.SendToBack()
        Assert.Equal({"login settings", "Access denied!"}, Answering("", Sub() Handler(frm, "Button7_Click")))
        Assert.False(AtFront(frm.settingstab))
    End Sub

    <Fact>
    Public Sub TheShieldsGateGrantsTheShieldsAreaAlone()
        CreatePassword("Gate-Pass 2")
        frm.shieldstab.SendToBack()
        Assert.Equal({"login shield"}, Answering("Gate-Pass 2", Sub() Handler(frm, "Label3_Click")))
        Assert.True(AtFront(frm.shieldstab))
        Assert.False(frm.procallow Or frm.settallow Or frm.scanallow Or frm.updallow Or frm.histallow Or frm.licenseallow)
    End Sub

    ' The password form's menu chooses the areas the password guards, and Create keeps them.
    <Fact>
    Public Sub CreatingAPasswordKeepsTheAreaUntickedInTheMenu()
        PrivoLix.My.Settings.protectscan = True
        Dim form As New PrivoLix.pass()
        form.Show()
        form.EnglishToolStripMenuItem.PerformClick()
        form.TextBox1.Text = "Menu-Pass 1"
        form.TextBox2.Text = "Menu-Pass 1"
        Click(form.Button1)
        Assert.True(PrivoLix.My.Settings.passwordset)
        Assert.False(PrivoLix.My.Settings.protectscan)
    End Sub

    ' The vault lists a file whose folder and name hold commas by its whole paths.
    <Fact>
    Public Sub TheVaultListsAFileWhosePathHoldsCommasWhole()
        Dim list As String = IO.Path.Combine(Folder, "vault.xdb")
        Dim kept As String = If(IO.File.Exists(list), IO.File.ReadAllText(list), Nothing)
        Dim original As String = "/home/user/Smith, J/report, final.txt"
        Dim copy As String = Folder & "\vault\report, final.txt2-5-2025-14-30-05-120.vault"
        IO.File.WriteAllText(list, original & "," & copy & vbCrLf)
        Try
            Dim form As New PrivoLix.vault()
            form.Show()
            Assert.Equal(original, form.Listview1.Items(0).Text)
            Assert.Equal(copy, form.Listview1.Items(0).SubItems(2).Text)
        Finally
            If kept Is Nothing Then IO.File.Delete(list) Else IO.File.WriteAllText(list, kept)
        End Try
    End Sub
End Class
