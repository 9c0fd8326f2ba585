
' One class, so the tests run one after another: the stand-in scanner reads SCANNER_DEVICES,
' which the whole process shares.
Public Class RalreVioSampleAppTests
    Implements IDisposable

    ReadOnly devices As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ReadOnly form As RalreVioSampleApp

    ' BT1 is a paired Bluetooth scanner holding two codes; CABLE is in range but not paired.
    Public Sub New()
        Directory.CreateDirectory(devices)
        File.WriteAllLines(Path.Combine(devices, "BT1.txt"), {"Paired=True", "UserId=OLD",
            "UPC-A" & vbTab & "2026-12-01 21:30:15" & vbTab & "111", "EAN-13" & vbTab & vbTab & "222"})
        File.WriteAllLines(Path.Combine(devices, "CABLE.txt"), {"Class=4294967295"})
        Environment.SetEnvironmentVariable("SCANNER_DEVICES", devices)
        form = New RalreVioSampleApp()
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If form.btnActivate.Text = "Deactivate" Then form.btnActivate.PerformClick()
        form.Dispose()
        Directory.Delete(devices, True)
    End Sub

    <Fact>
    Public Sub LoadFillsFormatsAndListsPairedScanners()
        Assert.Equal(5, form.cboDate.Items.Count)
        Assert.Equal("mm/dd/yy", form.cboDate.Text)
        Assert.Equal("hh:mm:ss", form.cboTime.Text)
        Assert.Equal({"BT1"}, form.lstConnection.Items.Cast(Of Object).Select(Function(item) item.ToString()))
        Assert.Equal(0, form.lstConnection.SelectedIndex)
    End Sub

    <Fact>
    Public Sub AutomaticModeDownloadsWaitingCodesAtConnectThenOnScannerEvents()
        form.radAuto.Checked = True
        ' What Activate does, without its prompt.
        Assert.True(form.OpenConnection(False))
        form.UpdateControls(RalreVioSampleApp.DISPLAY_STATE.READY)
        Assert.True(form.ReadBarCodeData())
        Assert.Equal({"111,12/01/26,09:30:15", "222"}, form.lstOutput.Items.Cast(Of String)())
        Assert.DoesNotContain(vbTab, File.ReadAllText(Path.Combine(devices, "BT1.txt")))

        form.btnInitScanner.PerformClick()
        File.AppendAllText(Path.Combine(devices, "BT1.txt"), "QR" & vbTab & vbTab & "333" & vbLf)
        Dim deadline As DateTime = DateTime.Now.AddSeconds(5)
        Do While form.lstOutput.Items.Count < 3 AndAlso DateTime.Now < deadline
            Application.DoEvents()
        Loop
        Assert.Equal("333", form.lstOutput.Items(2))
    End Sub
End Class
