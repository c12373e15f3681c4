Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>006 SYVENOR as the program starts it: frmMain's default instance (the form the program's
''' code reaches as frmMain) shown in this process over fresh starter data beside SYVENOR.exe, and
''' closed as the user closes it.</summary>
Public Class SyvenorStartTests
    Friend Shared ReadOnly ExeDir As String = Path.GetDirectoryName(GetType(SYVENOR.frmMain).Assembly.Location)

    ''' <summary>A member of the program's objects by name, public or not.</summary>
    Friend Shared Function M(o As Object, name As String) As Object
        Const F = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim p = o.GetType().GetProperty(name, F)
        Return If(p IsNot Nothing, p.GetValue(o), o.GetType().GetField(name, F).GetValue(o))
    End Function

    ''' <summary>A field, property or method of the program's objects, or of its modules given by name.</summary>
    Friend Shared Function Run(o As Object, name As String, ParamArray args() As Object) As Object
        Const F = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim t = If(TypeOf o Is String, GetType(SYVENOR.frmMain).Assembly.GetType("SYVENOR." & o), o.GetType())
        o = If(TypeOf o Is String, Nothing, o)
        If t.GetField(name, F) IsNot Nothing Then Return t.GetField(name, F).GetValue(o)
        Return t.InvokeMember(name, F Or BindingFlags.InvokeMethod Or BindingFlags.GetProperty, Nothing, o, args)
    End Function

    ''' <summary>Runs open (which shows a modal dialog), then one step a tick on the form on top; a
    ''' Nothing step waits a tick. Message boxes are answered Yes; their texts are returned.</summary>
    Friend Shared Function Drive(open As Action, ParamArray steps() As Action(Of Form)) As List(Of String)
        Dim texts As New List(Of String), queue As New Queue(Of Action(Of Form))(steps)
        Dim t As New Timer With {.Interval = 300, .Enabled = True}
        AddHandler t.Tick, Sub()
                               Dim top = Application.OpenForms.Cast(Of Form)().Last()
                               If top.GetType().Name = "MessageBoxForm" Then
                                   texts.Add(CStr(M(top, "msgbox_text")))
                                   top.DialogResult = DialogResult.Yes
                               ElseIf queue.Count > 0 Then
                                   Dim s = queue.Dequeue()
                                   If s IsNot Nothing Then top.BeginInvoke(Sub() s(top))
                               End If
                           End Sub
        open()
        t.Dispose()
        Return texts
    End Function

    Friend Shared Sub Pump(seconds As Double)
        Dim t = Date.Now.AddSeconds(seconds)
        Do While Date.Now < t
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>Opens the main form; fresh = the starter data of 006 copied over the data beside the exe
    ''' (and then changed by prepare, when given).</summary>
    Friend Shared Function Open(fresh As Boolean, Optional prepare As Action = Nothing) As SYVENOR.frmMain
        ' A main form that an earlier test left open would be handed back without a new Load.
        For Each f In Application.OpenForms.OfType(Of SYVENOR.frmMain)().ToArray()
            f.Close()
        Next
        If fresh Then
            Dim src = Path.Combine(ExeDir, "..", "..", "006_SYVENOR", "src")
            For Each f In Directory.GetFiles(Path.Combine(src, "GeneralData"))
                File.Copy(f, Path.Combine(ExeDir, "GeneralData", Path.GetFileName(f)), True)
            Next
            File.Copy(Path.Combine(src, "World.plc"), Path.Combine(ExeDir, "World.plc"), True)
            File.Delete(Path.Combine(ExeDir, "Setting.txt"))
            If prepare IsNot Nothing Then prepare()
        End If
        Dim forms = GetType(SYVENOR.frmMain).Assembly.GetType("SYVENOR.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Dim frm As SYVENOR.frmMain = forms.GetType().GetProperty("frmMain").GetValue(forms)
        frm.Show()
        Pump(1)
        Return frm
    End Function

    ''' <summary>The events grid is on the second tab, loaded when the user opens it.</summary>
    Private Shared Sub ShowEvents(uc As SYVENOR.ucMain)
        CType(M(uc, "tc1"), TabControl).SelectedIndex = 1
        Pump(0.5)
    End Sub

    <Fact>
    Public Sub MainForm_LoadsTheStarterData_AndShowsTilesEventsGroupsAndCalendar()
        Dim frm = Open(True)
        Dim uc As SYVENOR.ucMain = M(frm, "ucMain1")
        Dim tiles As SYVENOR.ucRelayProperties() = M(uc, "ucRelays1")
        Assert.Equal({"Rel-0", "Rel-15"}, {tiles(0).prName, tiles(15).prName})
        Assert.Equal(16, tiles.Count(Function(t) t.Visible))
        ShowEvents(uc)
        Dim rules As DataView = CType(M(uc.ucRules1, "dgRules"), DataGridView).DataSource
        Assert.True(rules.Table.Columns.Contains("EventText"))
        Dim groups As DataGridView = M(uc.ucGroups(0), "dgGroups")
        Assert.Equal({"Default", "שם"}, {CStr(groups.Rows(0).Cells("Name").Value), groups.Columns("Name").HeaderText})
        Assert.StartsWith("SYVENOR - ", frm.Text)
        Assert.Equal(Date.Now.Month, uc.ucMonthlyCal1.conCivilDate.Month)
        Assert.Equal("Jerusalem", frm.prLocation.EngName)
        frm.Close()
    End Sub

    <Fact>
    Public Sub MainForm_WithTwentyRelays_ShowsTheThirdRowOfTiles()
        Open(True).Close()
        Dim setting = Path.Combine(ExeDir, "Setting.txt")
        File.WriteAllText(setting, File.ReadAllText(setting).Replace("RealysCount~Integer~16", "RealysCount~Integer~20"))
        Dim frm = Open(False)
        Dim tiles As SYVENOR.ucRelayProperties() = M(M(frm, "ucMain1"), "ucRelays1")
        Assert.Equal(20, tiles.Count(Function(t) t.Visible))
        Assert.InRange(tiles(16).Bottom, 1, tiles(16).Parent.Height)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ChangesThroughUcMain_AreSavedOnClose_AndThereAfterANewLoad()
        Dim frm = Open(True)
        Dim uc As SYVENOR.ucMain = M(frm, "ucMain1")
        uc.ucRelayName_Changed_Sub("Pump", "3")
        frm.prState = 0
        ShowEvents(uc)
        ' The editor of the new event opens modal: OK it as the user does.
        Dim ok As New Timer With {.Interval = 300, .Enabled = True}
        AddHandler ok.Tick, Sub() Application.OpenForms.OfType(Of SYVENOR.frmEditRule)().ToList().ForEach(Sub(f) CType(M(f, "btnOK"), Button).PerformClick())
        CType(M(uc.ucRules1, "tsbAddEvent"), ToolStripButton).PerformClick()
        ok.Dispose()
        frm.Close()

        frm = Open(False)
        uc = M(frm, "ucMain1")
        Assert.Equal("Pump", CType(M(uc, "ucRelays1"), SYVENOR.ucRelayProperties())(3).prName)
        ShowEvents(uc)
        Assert.Equal(1, CType(M(uc.ucRules1, "dgRules"), DataGridView).DataSource.Table.Rows.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub LicenceStatusCheck_EndsRefused_AndTurnsTheStatusRed()
        Dim frm = Open(True)
        Dim uc As SYVENOR.ucMain = M(frm, "ucMain1")
        Pump(2)
        Assert.Equal("Status_Off", uc.prClientStatus)
        Assert.Equal(Drawing.Color.Red, CType(M(uc, "lblStatus"), Label).BackColor)
        frm.Close()
    End Sub
End Class
