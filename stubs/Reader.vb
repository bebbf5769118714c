' STAND-IN for an RFID reader plugged in by USB: writes the registry keys Windows keeps for a
' connected reader (Enum\<bus>\VID_xxxx&PID_yyyy\<instance>, FriendlyName, ParentIdPrefix and
' Device Parameters\PortName) and removes them again. Under Mono the registry lies in files
' (/etc/mono/registry, or MONO_REGISTRY_PATH). The port must be one this machine opens.
Imports Microsoft.Win32

Public Module Reader
    Private Const Klic As String = "SYSTEM\CurrentControlSet\Enum\FTDIBUS\VID_0403+PID_6001+STANDIN0A"

    Sub Plug(port As String)
        Using inst = Registry.LocalMachine.CreateSubKey(Klic & "\0000")
            inst.SetValue("FriendlyName", $"USB Serial Port ({port})")
            inst.SetValue("ParentIdPrefix", "STANDIN0A")
            inst.CreateSubKey("Device Parameters").SetValue("PortName", port)
        End Using
        Console.WriteLine($"reader plugged in on {port}")
    End Sub

    Sub Unplug()
        Registry.LocalMachine.DeleteSubKeyTree(Klic, False)
        Console.WriteLine("reader unplugged")
    End Sub
End Module
