' Finds serial ports of known USB-serial adapters by scanning the Windows device registry for
' vendor and product ID pairs. DetectReaders calls AddReaders once per pair, passing the
' ReaderType to assign. AddReaders turns each port that GetComPortsByVidPid reads from a matching
' device instance into an RFIDReader. The collected list is then cut down to ports that can be
' opened right now, with one entry per port and type.
Imports System.IO.Ports
Imports System.Management
Imports System.Text.RegularExpressions
Imports Microsoft.Win32

Module RFID
    Public Class RFIDReader
        Enum ReaderType
            None
            Elatec
            FTDI
            Prolific
            Microchip
        End Enum

        Public Enum ReaderStatus
            Close
            Ready
            Open
        End Enum

        Public Property Port As String
        Public Property Typ As ReaderType
        Public Property FriendlyName As String
        Public Property SerialNumber As String

        ''' <summary>
        ''' Yields text such as "FTDI: COM3", joining the type and the port.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return $"{Typ}: {Port}"
        End Function
    End Class

    Public Function DetectReaders() As List(Of RFIDReader)
        Dim rs As New List(Of RFIDReader)
        AddReaders(rs, RFIDReader.ReaderType.Elatec, "09D8", "0420") 'Elatec
        AddReaders(rs, RFIDReader.ReaderType.Elatec, "09D8", "0421") 'Elatec
        AddReaders(rs, RFIDReader.ReaderType.Elatec, "09D8", "0422") 'Elatec
        AddReaders(rs, RFIDReader.ReaderType.Elatec, "09D8", "0423") 'Elatec
        AddReaders(rs, RFIDReader.ReaderType.Elatec, "09D8", "0424") 'Elatec
        AddReaders(rs, RFIDReader.ReaderType.FTDI, "0403", "6001") 'FTDI
        AddReaders(rs, RFIDReader.ReaderType.FTDI, "0403", "6010") 'FTDI
        AddReaders(rs, RFIDReader.ReaderType.FTDI, "0403", "6011") 'FTDI
        AddReaders(rs, RFIDReader.ReaderType.FTDI, "0403", "6014") 'FTDI
        AddReaders(rs, RFIDReader.ReaderType.FTDI, "0403", "6015") 'FTDI
        AddReaders(rs, RFIDReader.ReaderType.Prolific, "067B", "2303") 'Prolific
        AddReaders(rs, RFIDReader.ReaderType.Prolific, "067B", "23A3") 'Prolific
        AddReaders(rs, RFIDReader.ReaderType.Prolific, "067B", "23B3") 'Prolific
        AddReaders(rs, RFIDReader.ReaderType.Prolific, "067B", "23C3") 'Prolific
        AddReaders(rs, RFIDReader.ReaderType.Prolific, "067B", "23D3") 'Prolific
        AddReaders(rs, RFIDReader.ReaderType.FTDI, "1A86", "7523") 'WCH
        AddReaders(rs, RFIDReader.ReaderType.FTDI, "10C4", "EA60") 'Silicon Labs
        AddReaders(rs, RFIDReader.ReaderType.FTDI, "10C4", "EA70") 'Silicon Labs
        AddReaders(rs, RFIDReader.ReaderType.FTDI, "10C4", "EA71") 'Silicon Labs
        AddReaders(rs, RFIDReader.ReaderType.Microchip, "04D8", "000A") 'Microchip
        AddReaders(rs, RFIDReader.ReaderType.Microchip, "04D8", "0053") 'Microchip
        AddReaders(rs, RFIDReader.ReaderType.Microchip, "04D8", "F372") 'Microchip
        AddReaders(rs, RFIDReader.ReaderType.Microchip, "04D8", "FC27") 'Microchip

        ' IsPortAlive runs on every collected entry, duplicates included, before grouping. The key
        ' joins port and type, so COM4 listed twice as FTDI keeps only its first entry, while COM4
        ' listed as both FTDI and Elatec stays as two readers.
        Return rs.Where(Function(r) IsPortAlive(r.Port)).ToList().GroupBy(Function(r) r.Port & "|" & r.Typ.ToString).Select(Function(g) g.First()).ToList()
    End Function

    Private Function IsPortAlive(portName As String) As Boolean
        Try
            ' Opens with default settings and closes at once. Any exception, such as the port
            ' being held by another program or not existing, counts as not alive.
            Using sp As New SerialPort(portName)
                sp.Open()
            End Using
            Return True
        Catch
            Return False
        End Try
    End Function

    Private Sub AddReaders(list As List(Of RFIDReader), typ As RFIDReader.ReaderType, vid As String, pid As String)
        For Each p In GetComPortsByVidPid(vid, pid)
            ' SerialNumber takes the instance's ParentIdPrefix value, which is Nothing when that
            ' value is missing.
            list.Add(New RFIDReader With {.Port = p.Item1, .Typ = typ, .SerialNumber = p.Item2, .FriendlyName = p.Item3})
        Next
    End Sub

    Private Function GetComPortsByVidPid(VID As String, PID As String) As List(Of (String, String, String))
        ' The dot matches any one character between the IDs and only the start is anchored, so a
        ' key like VID_0403&PID_6001&MI_00 also matches. IgnoreCase lets lowercase hex in key
        ' names match.
        Dim pattern = $"^VID_{VID}.PID_{PID}"
        Dim regex = New Regex(pattern, RegexOptions.IgnoreCase)
        Dim result As New List(Of (String, String, String))

        ' Any exception, such as denied access to a subkey, ends the whole scan and returns the
        ' ports collected so far.
        Try
            ' Device instances sit three levels down, as Enum\bus\device ID\instance, with the
            ' port name in that instance's Device Parameters subkey.
            Dim enumKey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Enum")
            If enumKey Is Nothing Then Return result

            For Each busName In enumKey.GetSubKeyNames()
                Dim busKey = enumKey.OpenSubKey(busName)
                If busKey Is Nothing Then Continue For

                For Each deviceIdName In busKey.GetSubKeyNames()
                    If Not regex.IsMatch(deviceIdName) Then Continue For

                    Dim deviceKey = busKey.OpenSubKey(deviceIdName)
                    If deviceKey Is Nothing Then Continue For

                    For Each instanceName In deviceKey.GetSubKeyNames()
                        Dim instanceKey = deviceKey.OpenSubKey(instanceName)
                        If instanceKey Is Nothing Then Continue For

                        Dim deviceParamsKey = instanceKey.OpenSubKey("Device Parameters")
                        If deviceParamsKey Is Nothing Then Continue For

                        Dim portName = TryCast(deviceParamsKey.GetValue("PortName"), String)
                        Dim parentIdPrefix = TryCast(instanceKey.GetValue("ParentIdPrefix"), String)
                        Dim description = TryCast(instanceKey.GetValue("FriendlyName"), String)
                        ' Instances without a PortName value are skipped, so only instances that
                        ' declare a port are returned.
                        If Not String.IsNullOrEmpty(portName) Then
                            result.Add((portName, parentIdPrefix, description))
                        End If
                    Next
                Next
            Next

        Catch ex As Exception
        End Try

        Return result
    End Function
End Module
