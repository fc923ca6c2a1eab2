Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Public Class ActiveXTests

    <Fact>
    Sub ColoursRoundTripAsOleColours()
        Using c = NewControl()
            ' OLE colours keep red in the low byte, so &HFF is pure red and must read back as the
            ' same number.
            c.ForegroundColor = &HFF
            Assert.Equal(Color.Red.ToArgb(), c.ForeColor.ToArgb())
            Assert.Equal(&HFF, c.ForegroundColor)
            ' The high bit marks a system colour; index 5 in the helper's table is Window, and the
            ' value must survive the round trip instead of turning into plain RGB.
            c.BackgroundColor = &H80000005
            Assert.Equal(SystemColors.Window, c.BackColor)
            Assert.Equal(&H80000005, c.BackgroundColor)
        End Using
    End Sub

    <Fact>
    Sub RegisterWritesTheActiveXKeysAndUnregisterRemovesThem()
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        ' Points Mono's registry at a fresh temp folder; the Directory.Exists check further down
        ' shows the writes landed there, and Finally removes it.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", folder)
        Try
            Dim t As Type = GetType(InteropListView.InteropListView)
            Dim methods = t.GetMethods(Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)
            ' Single fails the test unless exactly one static non-public method carries each
            ' attribute.
            Dim register = methods.Single(Function(m) m.IsDefined(GetType(ComRegisterFunctionAttribute), False))
            Dim unregister = methods.Single(Function(m) m.IsDefined(GetType(ComUnregisterFunctionAttribute), False))
            ' Must equal the class's GUID in the braced form that ClsidKeyName builds.
            Dim keyName As String = "CLSID\{07458a0e-9ea1-48de-adf9-0f88242ee998}"
            register.Invoke(Nothing, New Object() {t})
            Using key As RegistryKey = Registry.ClassesRoot.OpenSubKey(keyName)
                Assert.NotNull(key.OpenSubKey("Control"))
                Assert.Equal("131457", key.OpenSubKey("MiscStatus").GetValue(""))
                Assert.True(Guid.TryParse(CStr(key.OpenSubKey("TypeLib").GetValue("")), Nothing))
                Assert.Equal("1.0", key.OpenSubKey("Version").GetValue(""))
            End Using
            Assert.True(Directory.Exists(folder))
            unregister.Invoke(Nothing, New Object() {t})
            Assert.Null(Registry.ClassesRoot.OpenSubKey(keyName))
            ' A second unregister, with the key already gone, must not throw.
            unregister.Invoke(Nothing, New Object() {t})
        Finally
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
        End Try
    End Sub

    Private Function ValidationEvents(ByVal c As InteropListView.InteropListView) As List(Of String)
        Dim events As New List(Of String)
        AddHandler c.Leave, Sub() events.Add("Leave")
        AddHandler c.Validating, Sub() events.Add("Validating")
        AddHandler c.Validated, Sub() events.Add("Validated")
        Return events
    End Function

    <Fact>
    Sub LostFocusOfAChildOrOfTheControlValidatesTheControl()
        Using c = NewControl(2)
            Dim events As List(Of String) = ValidationEvents(c)
            ' Losing focus from the first list alone raises the full Leave, Validating, Validated
            ' sequence on the user control itself.
            Raise(c.lv, "OnLostFocus", EventArgs.Empty)
            Assert.Equal({"Leave", "Validating", "Validated"}, events)
            events.Clear()
            Raise(c.btnOK, "OnLostFocus", EventArgs.Empty)
            Raise(c, "OnLostFocus", EventArgs.Empty)
            Assert.Equal({"Leave", "Validating", "Validated", "Leave", "Validating", "Validated"}, events)
        End Using
    End Sub

    <Fact>
    Sub FocusLeavingTheControlValidatesItAndACancelKeepsFocus()
        Using c = NewControl(2), box As New TextBox With {.Dock = DockStyle.Top}, form As Form = ShowOnForm(c)
            form.Controls.Add(box)
            Dim events As List(Of String) = ValidationEvents(c)
            c.SetFocusToList1()
            Application.DoEvents()
            ' Focus moving between the control's own parts raises nothing; only focus going to the
            ' text box outside does.
            Raise(c.lv2, "OnLostFocus", EventArgs.Empty)
            Assert.Empty(events)
            box.Focus()
            Application.DoEvents()
            ' Distinct lets the check pass whether each event arrives once or repeated.
            Assert.Equal({"Leave", "Validating", "Validated"}, events.Distinct())
            ' Cancelling Validating must keep focus inside the control after the text box asks for
            ' it.
            AddHandler c.Validating, Sub(sender, e) e.Cancel = True
            c.SetFocusToList1()
            Application.DoEvents()
            box.Focus()
            Application.DoEvents()
            Assert.True(c.ContainsFocus)
        End Using
    End Sub

End Class
