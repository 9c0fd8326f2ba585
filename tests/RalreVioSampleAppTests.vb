' One class, so the tests run one after another: the stand-in scanner reads SCANNER_DEVICES,
' which the whole process shares.
Public Class RalreVioSampleAppTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own folder under the temp path, because xUnit builds a new instance of
    ''' this class for every test and disposes it afterwards.
    ''' </summary>
    ReadOnly devices As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ReadOnly form As RalreVioSampleApp

    ' BT1 is a paired Bluetooth scanner holding two codes; CABLE is in range but not paired.
    Public Sub New()
        Directory.CreateDirectory(devices)
        File.WriteAllLines(Path.Combine(devices, "BT1.txt"), {"Paired=True", "SwVersion=2.1", "HwVersion=B", "UserId=OLD",
            "UPC-A" & vbTab & "2026-12-01 21:30:15" & vbTab & "111", "EAN-13" & vbTab & vbTab & "222"})
        File.WriteAllLines(Path.Combine(devices, "CABLE.txt"), {"Class=4294967295"})
        Environment.SetEnvironmentVariable("SCANNER_DEVICES", devices)
        form = New RalreVioSampleApp()
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' An open connection is closed first through the Deactivate button, as the
        ' Activate/Deactivate test checks, before the form and the device folder are removed.
        If form.btnActivate.Text = "Deactivate" Then form.btnActivate.PerformClick()
        form.Dispose()
        Directory.Delete(devices, True)
    End Sub

    ' What Activate does, without its prompt.
    Private Sub Connect()
        Assert.True(form.OpenConnection(False))
        form.UpdateControls(RalreVioSampleApp.DISPLAY_STATE.READY)
    End Sub

    Private Function BT1() As String
        Return File.ReadAllText(Path.Combine(devices, "BT1.txt"))
    End Function

    Private Function Listed(ByVal list As ListBox) As String()
        ' Items become strings so whole lists can be compared with Assert.Equal against string
        ' arrays.
        Return list.Items.Cast(Of Object).Select(Function(item) item.ToString()).ToArray()
    End Function

    Private Function StandardOutput(ByVal button As Button) As String
        Dim previous As TextWriter = Console.Out
        Dim written As New StringWriter()
        ' Console.Out is process-wide; the Finally restores it even when the click throws, so
        ' later output doesn't land in this StringWriter.
        Console.SetOut(written)
        Try
            button.PerformClick()
        Finally
            Console.SetOut(previous)
        End Try
        Return written.ToString()
    End Function

    <Fact>
    Public Sub LoadFillsFormatsAndListsPairedScanners()
        ' Five date choices, four of which the theory below uses: mm/dd/yy, mm/dd/yyyy, dd/mm/yy,
        ' dd/mm/yyyy and --none--.
        Assert.Equal(5, form.cboDate.Items.Count)
        Assert.Equal("mm/dd/yy", form.cboDate.Text)
        Assert.Equal("hh:mm:ss", form.cboTime.Text)
        ' Only BT1 is listed at load, because CABLE is unpaired and is listed only with the
        ' discoverable option.
        Assert.Equal({"BT1"}, Listed(form.lstConnection))
        Assert.Equal(0, form.lstConnection.SelectedIndex)
    End Sub

    <Fact>
    Public Sub AddListsEveryScannerInRangeAndRemoveIsOnlyForBluetooth()
        form.btnFind.PerformClick()
        Assert.Equal({"BT1", "CABLE"}, Listed(form.lstConnection))
        Assert.True(form.btnRemove.Enabled)
        form.lstConnection.SelectedIndex = 1
        Assert.False(form.btnRemove.Enabled)
    End Sub

    <Fact>
    Public Sub RemoveUnpairsTheSelectedScanner()
        form.btnRemove.PerformClick()
        Assert.Empty(form.lstConnection.Items)
        Assert.Equal("No connections found", form.lblMessage.Text)
        ' Removing stores Nothing for Paired, which drops the line, so BT1 is no longer listed at
        ' load either.
        Assert.DoesNotContain("Paired", BT1())
    End Sub

    <Fact>
    Public Sub AddShowsTheErrorWhenTheSearchFails()
        ' With the folder gone, Directory.GetFiles throws, and its message names the path the
        ' label is checked for. The folder is recreated so Dispose can delete it.
        Directory.Delete(devices, True)
        form.btnFind.PerformClick()
        Directory.CreateDirectory(devices)
        Assert.Empty(form.lstConnection.Items)
        Assert.Contains(devices, form.lblMessage.Text)
        Assert.False(form.btnActivate.Enabled)
    End Sub

    <Fact>
    Public Sub ActivateAndDeactivateOpenAndCloseTheConnection()
        Connect()
        Assert.Equal("Deactivate", form.btnActivate.Text)
        Assert.False(form.lstConnection.Enabled)
        Assert.True(form.btnDownload.Enabled AndAlso form.btnInitScanner.Enabled AndAlso form.grpUserId.Enabled)

        form.btnActivate.PerformClick()
        Assert.Equal("Activate", form.btnActivate.Text)
        Assert.Equal("Scanner connection closed", form.lblMessage.Text)
        Assert.True(form.lstConnection.Enabled AndAlso form.btnFind.Enabled)
        Assert.False(form.btnDownload.Enabled OrElse form.btnClear.Enabled OrElse form.btnGetCount.Enabled OrElse
                     form.btnInitScanner.Enabled OrElse form.grpDownload.Enabled OrElse form.grpScannerInfo.Enabled)
    End Sub

    <Fact>
    Public Sub DownloadModeDecidesWhichButtonsWork()
        Connect()
        form.radAuto.Checked = True
        Assert.False(form.btnDownload.Enabled OrElse form.btnClear.Enabled OrElse form.btnGetCount.Enabled)
        Assert.True(form.btnInitScanner.Enabled)
        form.radManual.Checked = True
        Assert.True(form.btnDownload.Enabled AndAlso form.btnClear.Enabled AndAlso form.btnGetCount.Enabled)
    End Sub

    <Fact>
    Public Sub ReadBarCodeListsTheStoredCodesAndLeavesThemInTheScanner()
        Connect()
        form.btnDownload.PerformClick()
        Assert.Equal({"111,12/01/26,09:30:15", "222"}, Listed(form.lstOutput))
        Assert.Contains("111", BT1())
    End Sub

    <Theory>
    <InlineData("mm/dd/yyyy", "hh:mm", "111,12/01/2026,09:30")>
    <InlineData("dd/mm/yy", "--none--", "111,01/12/26")>
    <InlineData("dd/mm/yyyy", "hh:mm:ss", "111,01/12/2026,09:30:15")>
    <InlineData("--none--", "--none--", "111")>
    Public Sub OutputLineFollowsTheDateAndTimeChoice(ByVal dateFormat As String, ByVal timeFormat As String, ByVal expected As String)
        form.cboDate.SelectedItem = dateFormat
        form.cboTime.SelectedItem = timeFormat
        ' For example, dd/mm/yy swaps day and month to 01/12/26, and hh:mm drops the seconds to
        ' 09:30.
        Assert.Equal(expected, form.FormatOutputLine("111", "2026-12-01 21:30:15").ToString())
    End Sub

    <Fact>
    Public Sub AutomaticModeDownloadsWaitingCodesAtConnectThenOnScannerEvents()
        ' Set before connecting, so the connect path itself downloads waiting codes.
        form.radAuto.Checked = True
        Connect()
        Assert.True(form.ReadBarCodeData())
        Assert.Equal({"111,12/01/26,09:30:15", "222"}, Listed(form.lstOutput))
        Assert.DoesNotContain(vbTab, BT1())

        form.btnInitScanner.PerformClick()
        File.AppendAllText(Path.Combine(devices, "BT1.txt"), "QR" & vbTab & vbTab & "333" & vbLf)
        Dim deadline As DateTime = DateTime.Now.AddSeconds(5)
        ' The poll runs once a second, so messages are pumped for up to five seconds until the
        ' third line appears.
        Do While form.lstOutput.Items.Count < 3 AndAlso DateTime.Now < deadline
            Application.DoEvents()
        Loop
        Assert.Equal("333", form.lstOutput.Items(2))
    End Sub

    <Fact>
    Public Sub ClearBarCodesEmptiesTheScannerAndSetsItsClock()
        Connect()
        form.btnClear.PerformClick()
        Assert.Equal("Bar codes cleared!", form.lblMessage.Text)
        Assert.DoesNotContain(vbTab, BT1())
        ' Clearing also writes a Time property.
        Assert.Contains("Time=", BT1())
    End Sub

    <Fact>
    Public Sub GetBarCodeCountShowsTheCount()
        Connect()
        form.btnGetCount.PerformClick()
        Assert.Equal("2 Barcodes in the scanner", form.lblMessage.Text)
    End Sub

    <Fact>
    Public Sub InitializeScannerRestoresFactorySettingsAndSetsTheDownloadMode()
        Connect()
        form.btnInitScanner.PerformClick()
        Assert.Equal("Scanner configured", form.lblMessage.Text)
        ' Factory reset drops UserId, Time, BCDataAck and Autodownload. The form then writes
        ' BCDataAck and Autodownload again, which is False here in the default mode.
        Assert.DoesNotContain("UserId", BT1())
        Assert.Contains("BCDataAck=True", BT1())
        Assert.Contains("Autodownload=False", BT1())
    End Sub

    <Fact>
    Public Sub GetInfoShowsTheScannerInfo()
        Connect()
        form.btnGetInfo.PerformClick()
        Assert.Equal({"BT1", "2.1", "B", New Microvision.BarCodeScanner.Scanner().FENRATRA_SDK_VERSION, "OLD"},
                     {form.lblDeviceIdVal.Text, form.lblFw.Text, form.lblHw.Text, form.lblSdk.Text, form.editUserId.Text})
    End Sub

    <Fact>
    Public Sub SetUserIdWritesItToTheScanner()
        Connect()
        form.editUserId.Text = "NEW"
        form.btnUserId.PerformClick()
        Assert.Equal("User ID set", form.lblMessage.Text)
        Assert.Contains("UserId=NEW", BT1())
    End Sub

    <Fact>
    Public Sub SaveToFileAppendsTheListAndTwoBlankLinesThenEmptiesTheList()
        Dim saved As String = Path.Combine(devices, "saved.log")
        File.WriteAllText(saved, "old" & Environment.NewLine)
        form.lstOutput.Items.AddRange({"A", "B"})
        form.editFilename.Text = saved
        form.btnSave.PerformClick()
        ' The old content is kept, then each list line is appended, then two empty lines.
        Assert.Equal({"old", "A", "B", "", ""}, File.ReadAllLines(saved))
        Assert.Empty(form.lstOutput.Items)
    End Sub

    <Fact>
    Public Sub OkWritesTheCollectedCodes()
        Connect()
        form.btnDownload.PerformClick()
        ' Only the codes are written, each after a comma, without the date or time text of the
        ' list lines.
        Assert.Equal(",111,222" & Environment.NewLine, StandardOutput(form.btnOk))
    End Sub

    <Fact>
    Public Sub ClearListEmptiesTheListAndTheCollectedCodes()
        Connect()
        form.btnDownload.PerformClick()
        form.btnClearList.PerformClick()
        Assert.Empty(form.lstOutput.Items)
        ' After Clear List, OK writes just the line ending, so the collected codes were emptied
        ' too.
        Assert.Equal(Environment.NewLine, StandardOutput(form.btnOk))
    End Sub

    <Fact>
    Public Sub CancelWritesCancel()
        Assert.Equal("Cancel" & Environment.NewLine, StandardOutput(form.BtnCancel))
    End Sub
End Class
