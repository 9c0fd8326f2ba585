' Stand-in for the scanner maker's SDK: it reaches no device. Each scanner in range is a text
' file <serial>.txt in the folder named by SCANNER_DEVICES ("devices" when unset); README.md
' describes its lines.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Threading

Namespace Microvision.BarCodeScanner

    Public Delegate Function EventCallback(ByVal pvParam As IntPtr, ByVal eventType As Scanner.EventType, ByVal pEvent As IntPtr) As UInteger

    Public Class Scanner
        Public Const ENUM_CONNECTION_AUTO_NOTIFY As UInt32 = &H1UI
        Public Const ENUM_CONNECTION_BLUETOOTH As UInt32 = &H2UI
        Public Const ENUM_CONNECTION_FENRATRA_CLASS As UInt32 = &H4UI
        Public Const ENUM_CONNECTION_DISCOVERABLE As UInt32 = &H8UI
        Public ReadOnly FENRATRA_SDK_VERSION As String = "stand-in"

        Public Enum EventType
            BarCodes = 1
        End Enum

        Public Structure ConnectionInfo
            Public name As String
            Public classofDevice As UInt32

            Public Overrides Function ToString() As String
                Return name
            End Function
        End Structure

        Public Delegate Function ConnectionCallback(ByVal param As IntPtr, ByRef connectionInfo As ConnectionInfo) As Integer
        Public Delegate Function BarCodeCallback(ByVal pvParam As IntPtr, ByVal symbology As String, ByVal timeStamp As String, ByVal timeType As String,
                                                 ByVal barCode As String, ByVal cchBarCode As Integer, ByVal downloadInfo As Integer) As UInteger

        ' Serial number of the open connection, Nothing while none is open.
        Dim m_device As String
        Dim m_eventCallback As EventCallback
        Dim m_timer As Timer

        Private Shared Function Folder() As String
            Dim name As String = Environment.GetEnvironmentVariable("SCANNER_DEVICES")
            Return If(String.IsNullOrEmpty(name), "devices", name)
        End Function

        Private Shared Function DevicePath(ByVal device As String) As String
            Return Path.Combine(Folder(), device & ".txt")
        End Function

        Private Shared Function ReadLines(ByVal device As String) As List(Of String)
            ' Shared for writing, so the event timer's reads never lock out a write.
            Using reader As New StreamReader(New FileStream(DevicePath(device), FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                Dim lines As New List(Of String)
                Do While reader.Peek() >= 0
                    lines.Add(reader.ReadLine())
                Loop
                Return lines
            End Using
        End Function

        Private Shared Function IsCode(ByVal line As String) As Boolean
            Return line.Contains(vbTab)
        End Function

        Private Shared Function PropIndex(ByVal lines As List(Of String), ByVal name As String) As Integer
            Return lines.FindIndex(Function(line) Not IsCode(line) AndAlso line.StartsWith(name & "="))
        End Function

        Private Shared Function PropOf(ByVal lines As List(Of String), ByVal name As String) As String
            Dim i As Integer = PropIndex(lines, name)
            Return If(i < 0, "", lines(i).Substring(name.Length + 1))
        End Function

        ' Writes the property, or drops it when value is Nothing.
        Private Shared Sub Store(ByVal device As String, ByVal name As String, ByVal value As Object)
            Dim lines As List(Of String) = ReadLines(device)
            Dim i As Integer = PropIndex(lines, name)
            If i >= 0 Then lines.RemoveAt(i) Else i = lines.Count
            If value IsNot Nothing Then lines.Insert(i, name & "=" & Convert.ToString(value, CultureInfo.InvariantCulture))
            File.WriteAllLines(DevicePath(device), lines)
        End Sub

        Private Function OpenDevice() As String
            If m_device Is Nothing Then Throw New InvalidOperationException("No scanner connection is open")
            Return m_device
        End Function

        Public Sub EnumConnections(ByVal hwnd As IntPtr, ByVal callback As ConnectionCallback, ByVal options As UInt32)
            Dim files As String() = Directory.GetFiles(Folder(), "*.txt")
            Array.Sort(files, StringComparer.Ordinal)
            For Each devicePath As String In files
                Dim info As New ConnectionInfo()
                info.name = Path.GetFileNameWithoutExtension(devicePath)
                Dim lines As List(Of String) = ReadLines(info.name)
                If (options And ENUM_CONNECTION_DISCOVERABLE) <> 0 OrElse PropOf(lines, "Paired") = "True" Then
                    Dim deviceClass As String = PropOf(lines, "Class")
                    info.classofDevice = If(deviceClass = "", 1280UI, UInt32.Parse(deviceClass))
                    callback(hwnd, info)
                End If
            Next
        End Sub

        Public Sub OpenConnection(ByVal connectionInfo As ConnectionInfo, ByVal pvParam As IntPtr, ByVal callback As EventCallback, ByVal flags As UInt32)
            If m_device IsNot Nothing Then Throw New InvalidOperationException("A scanner connection is already open")
            Store(connectionInfo.name, "Paired", True)
            m_device = connectionInfo.name
            m_eventCallback = callback
            m_timer = New Timer(AddressOf Poll, pvParam, 1000, 1000)
        End Sub

        ' Raises the event while the scanner holds codes and sends them on its own.
        Private Sub Poll(ByVal pvParam As Object)
            Dim device As String = m_device
            Dim callback As EventCallback = m_eventCallback
            If device Is Nothing Then Return
            Try
                Dim lines As List(Of String) = ReadLines(device)
                If PropOf(lines, "Autodownload") = "True" AndAlso lines.Exists(AddressOf IsCode) Then
                    callback(CType(pvParam, IntPtr), EventType.BarCodes, IntPtr.Zero)
                End If
            Catch ex As IOException
                ' The file is gone or being written: the next tick tries again.
            End Try
        End Sub

        Public Function IsConnected() As Boolean
            Return m_device IsNot Nothing
        End Function

        Public Sub CloseConnection()
            OpenDevice()
            m_timer.Dispose()
            m_device = Nothing
            m_eventCallback = Nothing
        End Sub

        Public Sub RemoveConnection(ByVal connectionInfo As ConnectionInfo)
            Store(connectionInfo.name, "Paired", Nothing)
        End Sub

        ' Calls back each stored code from first on (-1, -1: all); flags other than 0 acknowledge
        ' the download, which removes the delivered codes.
        Public Sub GetBarCodes(ByVal first As Integer, ByVal count As Integer, ByVal callback As BarCodeCallback, ByRef nReceived As Integer, ByVal flags As UInt32)
            Dim device As String = OpenDevice()
            Dim lines As List(Of String) = ReadLines(device)
            Dim codes As List(Of String) = lines.FindAll(AddressOf IsCode)
            first = Math.Max(first, 0)
            If count < 0 OrElse first + count > codes.Count Then count = Math.Max(codes.Count - first, 0)
            nReceived = count
            For Each line As String In codes.GetRange(first, count)
                ' symbology, timestamp, code
                Dim part As String() = line.Split(CChar(vbTab))
                callback(IntPtr.Zero, part(0), part(1), "", part(2), part(2).Length, 0)
                If flags <> 0 Then lines.Remove(line)
            Next
            If flags <> 0 Then File.WriteAllLines(DevicePath(device), lines)
        End Sub

        Public Function GetBarCodeCount() As Integer
            Return ReadLines(OpenDevice()).FindAll(AddressOf IsCode).Count
        End Function

        Public Sub Command(ByVal name As String, ByVal value As Object, ByVal flags As UInt32)
            Dim device As String = OpenDevice()
            Select Case name
                Case "ClearBarCodes"
                    Dim lines As List(Of String) = ReadLines(device)
                    lines.RemoveAll(AddressOf IsCode)
                    File.WriteAllLines(DevicePath(device), lines)
                Case "RestoreFactorySettings"
                    For Each setting As String In {"UserId", "Time", "BCDataAck", "Autodownload"}
                        Store(device, setting, Nothing)
                    Next
                Case Else
                    Throw New ArgumentException("Unknown command " & name)
            End Select
        End Sub

        Public Sub SetProp(ByVal name As String, ByVal value As Object)
            Store(OpenDevice(), name, value)
        End Sub

        Public Function GetProp(ByVal name As String) As String
            Dim device As String = OpenDevice()
            If name = "SystemSN" Then Return device
            Return PropOf(ReadLines(device), name)
        End Function
    End Class
End Namespace
