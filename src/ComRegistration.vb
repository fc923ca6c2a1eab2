Imports Microsoft.Win32
Imports System.Runtime.InteropServices

''' <summary>
''' The registry entries, beside those regasm writes, that let a COM host such as a VB6 form
''' insert the class as an ActiveX control.
''' </summary>
Friend Module ComRegistration

    Sub RegisterControl(ByVal t As Type)
        Using key As RegistryKey = Registry.ClassesRoot.CreateSubKey(ClsidKeyName(t))
            key.CreateSubKey("Control").Close()
            Using miscStatus As RegistryKey = key.CreateSubKey("MiscStatus")
                miscStatus.SetValue("", "131457")
            End Using
            Using typeLib As RegistryKey = key.CreateSubKey("TypeLib")
                Dim typeLibId As New Guid(DirectCast(Attribute.GetCustomAttribute(t.Assembly, GetType(GuidAttribute)), GuidAttribute).Value)
                typeLib.SetValue("", typeLibId.ToString("B"))
            End Using
            Using version As RegistryKey = key.CreateSubKey("Version")
                Dim v As Version = t.Assembly.GetName().Version
                version.SetValue("", v.Major & "." & v.Minor)
            End Using
        End Using
    End Sub

    Sub UnregisterControl(ByVal t As Type)
        Registry.ClassesRoot.DeleteSubKeyTree(ClsidKeyName(t), False)
    End Sub

    Private Function ClsidKeyName(ByVal t As Type) As String
        Return "CLSID\" & t.GUID.ToString("B")
    End Function

End Module
