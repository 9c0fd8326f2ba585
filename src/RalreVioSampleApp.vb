' Shows a form for finding Bluetooth bar code scanners, opening a connection to one, pulling its
' stored bar codes into a list and saving that list to a text file. Load and btnFind fill
' lstConnection through an enumeration callback, and btnActivate opens or closes the selected
' connection. In manual mode btnDownload fetches codes on demand. In automatic mode each scanner
' event is posted back to the UI thread and handled by DataEventReceived. Every received code
' passes through MyBarCodeCallback into lstOutput and the shared strCode string, which btnOk
' writes to the console. UpdateControls recomputes which buttons are enabled after each
' connection, mode or selection change.
Option Explicit On
Imports System.IO
Imports System.Text
Imports Microvision.BarCodeScanner

Partial Public Class RalreVioSampleApp
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The one API object shared by every handler, for connections, properties and downloads;
    ''' UpdateControls reads IsConnected on it to decide which controls are enabled.
    ''' </summary>
    Dim m_fenratraApi As Scanner = New Scanner()

    'Application state variables:
    Const LEN_DEVICE_ID As Integer = 16 'Length of device ID in bytes
    ''' <summary>
    ''' Read only in Load to pick the starting radio button; after that the radio buttons alone
    ''' decide the download mode.
    ''' </summary>
    Dim mDownload As DOWNLOAD
    ''' <summary>
    ''' Comma-joined text of every code received since the last reset; starting from "", codes A and
    ''' B give ",A,B". Only btnDownload and btnClearList reset it, so automatic downloads keep
    ''' accumulating.
    ''' </summary>
    Dim strCode As Object = ""
    ''' <summary>
    ''' INITIAL blanks the device info labels; READY re-checks whether the user ID button may be
    ''' enabled.
    ''' </summary>
    Public Enum DISPLAY_STATE
        INITIAL
        READY
    End Enum

    Public Enum DOWNLOAD
        AUTOMATIC
        MANUAL
    End Enum

    Const MSG_TITLE As String = "BarCode.VB"

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        lblMessage.Text = "Searching for Bluetooth scanners"
        ' True adds the discoverable flag to the enumeration options.
        RefreshConnectionList(DISPLAY_STATE.READY, True)
    End Sub

    Private Sub RefreshConnectionList(ByVal displayState As DISPLAY_STATE, ByVal discoverDevicesDialog As Boolean)
        Try
            Dim connectionCallback As Scanner.ConnectionCallback
            Dim connectionOptions As UInt32 = Scanner.ENUM_CONNECTION_AUTO_NOTIFY _
                Or Scanner.ENUM_CONNECTION_BLUETOOTH _
                Or Scanner.ENUM_CONNECTION_FENRATRA_CLASS
            If (discoverDevicesDialog = True) Then
                connectionOptions = connectionOptions Or Scanner.ENUM_CONNECTION_DISCOVERABLE
            End If
            ' The callback appends every connection it is given, so the list is emptied first to
            ' avoid duplicates from earlier searches.
            lstConnection.Items.Clear()
            connectionCallback = New Scanner.ConnectionCallback(AddressOf MyConnectionCallback)
            ' The list count is read right after this call returns, so the code relies on
            ' MyConnectionCallback having added the entries by then.
            m_fenratraApi.EnumConnections(Me.Handle, connectionCallback, connectionOptions)
            If (lstConnection.Items.Count > 0) Then
                ' Selecting the first entry also raises SelectedIndexChanged, which runs
                ' UpdateControls(READY); the call at the end then applies the state passed in, so
                ' Load still ends in INITIAL.
                lstConnection.SetSelected(0, True)
                lblMessage.Text = "Select connection and press Activate "
            Else
                lblMessage.Text = "No connections found"
            End If
        Catch ex As Exception
            lblMessage.Text = ex.Message
        End Try
        ' Runs after a failure too, so the buttons match whatever the list now holds.
        UpdateControls(displayState)
    End Sub

    ''' <summary>
    ''' Stores the ConnectionInfo itself as the list item, which is why OpenConnection and btnRemove
    ''' cast SelectedItem back to it; returns 0 for each entry.
    ''' </summary>
    Function MyConnectionCallback(ByVal param As IntPtr, ByRef connectionInfo As Scanner.ConnectionInfo) As Integer
        lstConnection.Items.Add(connectionInfo)
        Return 0
    End Function

    Sub UpdateControls(ByVal displayState As DISPLAY_STATE)
        'Get the state of the list box and FENRATRA connections
        Dim haveConnInList As Boolean = (lstConnection.SelectedIndex >= 0)
        Dim connOpen As Boolean = m_fenratraApi.IsConnected()

        ' Figure out which controls to enable based on the connection state.
        lstConnection.Enabled = Not connOpen
        btnFind.Enabled = Not connOpen


        ' Not binds tighter than And, and AndAlso casts the selected item only when nothing is
        ' open and an item is selected; remove also needs a classofDevice of 1280.
        btnRemove.Enabled = Not connOpen And haveConnInList AndAlso _
          CType(lstConnection.SelectedItem, Scanner.ConnectionInfo).classofDevice = 1280UI
        btnActivate.Enabled = haveConnInList
        radAuto.Enabled = True
        radManual.Enabled = True
        btnSave.Enabled = editFilename.Text.Length > 0 AndAlso lstOutput.Items.Count > 0
        ' Manual download needs an open connection; in automatic mode codes arrive through
        ' MyEventCallback instead.
        btnDownload.Enabled = (connOpen And radManual.Checked = True)

        btnClear.Enabled = connOpen AndAlso radManual.Checked
        btnGetCount.Enabled = connOpen AndAlso radManual.Checked
        btnInitScanner.Enabled = connOpen
        grpScannerInfo.Enabled = connOpen
        grpDownload.Enabled = connOpen
        grpUserId.Enabled = connOpen

        ' Figure out which controls to enable based on the displayState.
        Select Case displayState
            ' Used at load and after closing, clearing the values btnGetInfo filled in.
            Case DISPLAY_STATE.INITIAL
                lblDeviceIdVal.Text = ""
                lblFw.Text = ""
                lblHw.Text = ""
                lblSdk.Text = ""

            Case DISPLAY_STATE.READY
                ' Same rule as editUserId_TextChanged; INITIAL leaves btnUserId unchanged.
                btnUserId.Enabled = editUserId.Text.Length > 0
        End Select

        ' One button toggles the connection; btnActivate_Click checks IsConnected to choose the
        ' direction.
        If (connOpen) Then
            btnActivate.Text = "Deactivate"
        Else
            btnActivate.Text = "Activate"
        End If
    End Sub

    ''' <summary>
    ''' Initiate connection to a Bluetooth scanner and start the "MyEventCallback" callback
    ''' function invocation.  This callback function will invoke the "DataEventReceived"
    ''' method when data is availabe.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivate.Click
        If m_fenratraApi.IsConnected() = True Then
            Try
                'Try to close Bluetooth connection
                m_fenratraApi.CloseConnection()
                lblMessage.Text = "Scanner connection closed"
                UpdateControls(DISPLAY_STATE.INITIAL)
            Catch ex As Exception
                MessageBox.Show(ex.Message, MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        Else
            'Try to open new Bluetooth connection
            lblMessage.Text = "Activating connection..."
            ' The return value is ignored; IsConnected is checked next, so a cancelled prompt and
            ' a failed open both end in "Connection did not open!".
            OpenConnection(True)

            If m_fenratraApi.IsConnected() = True Then
                UpdateControls(DISPLAY_STATE.READY)
                If radAuto.Checked = True Then
                    ' In automatic mode, any codes already waiting are pulled at once instead of
                    ' waiting for a scanner event.
                    ReadBarCodeData()
                End If
            Else
                lblMessage.Text = "Connection did not open!"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs DataEventReceived synchronously and reports success by comparing the status label with
    ''' the text DataEventReceived sets when GetBarCodes succeeds.
    ''' </summary>
    Function ReadBarCodeData() As Boolean
        ' Downloads the waiting codes as an automatic mode event does, with acknowledgement.
        DataEventReceived(Me, EventArgs.Empty)
        Return lblMessage.Text = "GetBarCodes succeeded"
    End Function
    ''' <summary>
    ''' Kept in a field so the delegate stays referenced for as long as the open connection may call
    ''' it.
    ''' </summary>
    Dim m_eventCallback As EventCallback

    ''' <summary>
    ''' Needs a selected connection; btnActivate is enabled only when there is one.
    ''' </summary>
    Function OpenConnection(ByVal connectPrompt As Boolean) As Boolean
        m_eventCallback = New EventCallback(AddressOf MyEventCallback)
        Dim connectionInfo As Scanner.ConnectionInfo = CType(lstConnection.SelectedItem, Scanner.ConnectionInfo)

        If connectPrompt Then
            ' For the all-ones class value the user is only told to connect the scanner and the
            ' open goes ahead; for any other value, Cancel on the discoverable prompt returns
            ' False before any open is tried.
            If connectionInfo.classofDevice = &HFFFFFFFFUI Then
                MessageBox.Show("Connect scanner", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                Dim userChoice As DialogResult = MessageBox.Show("Put scanner in discoverable mode", "Discoverable", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                If (userChoice = Windows.Forms.DialogResult.Cancel) Then
                    Return False
                End If
            End If
        End If

        Try
            ' Any exception turns into a message box and a False result, so callers never see it.
            m_fenratraApi.OpenConnection(connectionInfo, 0, m_eventCallback, 0)
            lblMessage.Text = "Scanner connection established"
        Catch ex As Exception
            lblMessage.Text = "Scanner connection failed"
            MessageBox.Show(ex.Message, MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Every event type triggers a download, since eventType and pEvent are not examined.
    ''' BeginInvoke posts DataEventReceived to the form's thread without waiting, so the callback
    ''' returns 0 at once. In manual mode events are ignored.
    ''' </summary>
    Public Function MyEventCallback(ByVal pvParam As IntPtr, ByVal eventType As Scanner.EventType, ByVal pEvent As IntPtr) As UInteger
        If (radAuto.Checked = True) Then
            Me.BeginInvoke(New EventHandler(AddressOf Me.DataEventReceived))
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Shared by automatic events and ReadBarCodeData; unlike btnDownload it does not reset strCode
    ''' first.
    ''' </summary>
    Public Sub DataEventReceived(ByVal s As Object, ByVal e As EventArgs)
        lblMessage.Text = "Getting Bar Codes"
        ' Repaints the label before the blocking GetBarCodes call so the status is visible while
        ' it runs.
        lblMessage.Refresh()
        Dim barCodeCallback As Scanner.BarCodeCallback = New Scanner.BarCodeCallback(AddressOf MyBarCodeCallback)
        Try
            Dim nReceived As Integer
            If radManual.Checked Then
                ' Both modes pass -1, -1; only the last argument differs, 0 in manual mode and 1
                ' otherwise. Each code comes back through MyBarCodeCallback.
                m_fenratraApi.GetBarCodes(-1, -1, barCodeCallback, nReceived, 0UI)
            Else
                m_fenratraApi.GetBarCodes(-1, -1, barCodeCallback, nReceived, 1UI)
            End If
            lblMessage.Text = "GetBarCodes succeeded"
        Catch ex As Exception
            lblMessage.Text = "GetBarCodes failed"
            MessageBox.Show(ex.Message, MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Called once per downloaded code; it fills the visible list and strCode together, so both
    ''' hold the same codes.
    ''' </summary>
    Function MyBarCodeCallback(ByVal pvParam As IntPtr, ByVal symbology As String, ByVal timeStamp As String, ByVal timeType As String,
                               ByVal barCode As String, ByVal cchBarCode As Integer, ByVal downloadInfo As Integer) As UInteger
        lstOutput.Items.Add(FormatOutputLine(barCode, timeStamp).ToString())
        strCode = strCode + "," + barCode
        Return 0
    End Function
    ''' <summary>
    ''' Builds the code followed by optional date and time parts. Code "123", time 14:05, date
    ''' "--none--" and time "hh:mm" give "123,02:05", because hh is the 12-hour hour with no AM/PM
    ''' marker.
    ''' </summary>
    Function FormatOutputLine(ByVal aBarcode As String, ByVal timeString As String) As StringBuilder
        Dim outLine As StringBuilder = New StringBuilder()
        outLine.Append(aBarcode)
        Dim timestamp As DateTime
        ' An empty or missing timestamp leaves just the code. DateTime.Parse uses the current
        ' culture and throws on text it cannot parse.
        If Not String.IsNullOrEmpty(timeString) Then
            timestamp = DateTime.Parse(timeString)
            ' The combo labels are lowercase, so each is mapped to a .NET pattern in which MM is
            ' the month (mm would be minutes); "--none--" matches no case and adds nothing.
            Select Case cboDate.Text
                Case "mm/dd/yy"
                    outLine.Append(",")
                    outLine.Append(timestamp.ToString("MM/dd/yy"))
                Case "mm/dd/yyyy"
                    outLine.Append(",")
                    outLine.Append(timestamp.ToString("MM/dd/yyyy"))
                Case "dd/mm/yy"
                    outLine.Append(",")
                    outLine.Append(timestamp.ToString("dd/MM/yy"))
                Case "dd/mm/yyyy"
                    outLine.Append(",")
                    outLine.Append(timestamp.ToString("dd/MM/yyyy"))
            End Select


            Select Case cboTime.Text
                Case "hh:mm"
                    outLine.Append(",")
                    outLine.Append(timestamp.ToString("hh:mm"))
                Case "hh:mm:ss"
                    outLine.Append(",")
                    outLine.Append(timestamp.ToString("hh:mm:ss"))
            End Select
        End If

        Return outLine
    End Function

    Private Sub btnUserId_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserId.Click
        Try
            ' Load caps editUserId at 16 characters, so no longer ID is sent from here.
            m_fenratraApi.SetProp("UserId", editUserId.Text)
            lblMessage.Text = "User ID set"
        Catch ex As Exception
            lblMessage.Text = "User ID not set"
            MessageBox.Show(ex.Message, MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            If lstOutput.Items.Count > 0 Then
                ' Append data to the text file.
                Dim sw As StreamWriter = New StreamWriter(editFilename.Text, True, System.Text.Encoding.ASCII)
                Dim i As Integer
                For i = 0 To lstOutput.Items.Count - 1
                    ' Each item is written by selecting it first. Two blank lines separate saved
                    ' batches, and the list is emptied only after a successful save.
                    lstOutput.SelectedIndex = i
                    sw.WriteLine(lstOutput.SelectedItem)
                Next
                sw.WriteLine()
                sw.WriteLine()
                sw.Close()
                lblMessage.Text = "List data saved to file"
                lstOutput.Items.Clear()
            End If
        Catch ex As Exception
            MessageBox.Show("File Error: " + ex.ToString(), MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Try
            m_fenratraApi.RemoveConnection(CType(lstConnection.SelectedItem, Scanner.ConnectionInfo))
            ' Refreshed without the discoverable flag, so only the remaining connections are
            ' listed again.
            RefreshConnectionList(DISPLAY_STATE.READY, False)
        Catch ex As Exception
            lblMessage.Text = ex.Message
        End Try
    End Sub

    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click
        ' A manual download starts strCode afresh, so btnOk prints only codes from this download
        ' onward.
        strCode = ""
        Dim bcCallback As Scanner.BarCodeCallback = New Scanner.BarCodeCallback(AddressOf MyBarCodeCallback)
        Try
            Dim nReceived As Integer
            If radManual.Checked Then
                m_fenratraApi.GetBarCodes(-1, -1, bcCallback, nReceived, 0UI)
            Else
                m_fenratraApi.GetBarCodes(-1, -1, bcCallback, nReceived, 1UI)
            End If
            lblMessage.Text = "GetBarCodes succeeded"
        Catch ex As Exception
            lblMessage.Text = "GetBarCodes failed"
            MessageBox.Show(ex.Message, MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Try
            m_fenratraApi.Command("ClearBarCodes", Nothing, 0)
            ' After clearing, the scanner clock is set from the PC clock.
            m_fenratraApi.SetProp("Time", DateTime.Now)
            lblMessage.Text = "Bar codes cleared!"
        Catch ex As Exception
            lblMessage.Text = "Error clearing bar codes!"
            MessageBox.Show(ex.Message, MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub btnGetCount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetCount.Click
        Try
            Dim nBarCodes As Integer = m_fenratraApi.GetBarCodeCount
            lblMessage.Text = nBarCodes & " Barcodes in the scanner"
        Catch ex As Exception
            lblMessage.Text = "Get barcode count failed"
            MessageBox.Show(ex.Message, MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub btnClearList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearList.Click
        lstOutput.Items.Clear()
        strCode = ""
        ' An empty list leaves nothing to save, matching the rule in UpdateControls.
        btnSave.Enabled = False
        lblMessage.Text = "List cleared"
    End Sub

    Private Sub btnInitScanner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInitScanner.Click
        Try
            If m_fenratraApi.IsConnected() = False Then
                MessageBox.Show("Must open a connection to the scanner!", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
            ' The restore runs first, so the two properties set next are the last values written.
            ' Autodownload takes the radio state at the moment of the click, and changing the
            ' radio later does not update the scanner until this is pressed again.
            m_fenratraApi.Command("RestoreFactorySettings", Nothing, 0)
            m_fenratraApi.SetProp("BCDataAck", True)
            m_fenratraApi.SetProp("Autodownload", radAuto.Checked)
            lblMessage.Text = "Scanner configured"
        Catch ex As Exception
            lblMessage.Text = "Error configuring scanner!"
            MessageBox.Show(ex.Message, MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub radManual_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radManual.CheckedChanged
        ' Mode changes re-evaluate the download, clear and count buttons.
        UpdateControls(DISPLAY_STATE.READY)
    End Sub

    Private Sub radAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radAuto.CheckedChanged
        UpdateControls(DISPLAY_STATE.READY)
    End Sub

    Private Sub lstConnection_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstConnection.SelectedIndexChanged
        UpdateControls(DISPLAY_STATE.READY)
    End Sub

    Private Sub btnGetInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetInfo.Click
        Cursor.Current = Cursors.WaitCursor
        ' The reads run in order, so if one throws, it and every later label keep "???".
        lblDeviceIdVal.Text = "???"
        lblFw.Text = "???"
        lblHw.Text = "???"
        lblSdk.Text = "???"
        editUserId.Clear()

        Try
            lblDeviceIdVal.Text = m_fenratraApi.GetProp("SystemSN").ToString()
            lblFw.Text = m_fenratraApi.GetProp("SwVersion").ToString()
            lblHw.Text = m_fenratraApi.GetProp("HwVersion").ToString()
            ' Comes from the API object, not from the scanner.
            lblSdk.Text = m_fenratraApi.FENRATRA_SDK_VERSION
            editUserId.Text = m_fenratraApi.GetProp("UserId").ToString()

        Catch ex As Exception
            MessageBox.Show(ex.Message, MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub RalreVioSampleApp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.cboDate.Items.Clear()
        Me.cboDate.Items.Add("mm/dd/yy")
        Me.cboDate.Items.Add("mm/dd/yyyy")
        Me.cboDate.Items.Add("dd/mm/yy")
        Me.cboDate.Items.Add("dd/mm/yyyy")
        Me.cboDate.Items.Add("--none--")
        ' Index 0 gives "mm/dd/yy" and "hh:mm:ss" as the default formats.
        Me.cboDate.SelectedIndex = 0

        Me.cboTime.Items.Clear()
        Me.cboTime.Items.Add("hh:mm:ss")
        Me.cboTime.Items.Add("hh:mm")
        Me.cboTime.Items.Add("--none--")
        Me.cboTime.SelectedIndex = 0

        Me.editFilename.Clear()
        Me.editUserId.MaxLength = 16
        Me.editUserId.Clear()

        ' Starts in manual mode, and the first enumeration runs without the discoverable flag.
        Me.mDownload = DOWNLOAD.MANUAL
        Me.radAuto.Checked = (mDownload = DOWNLOAD.AUTOMATIC)
        Me.radManual.Checked = (mDownload = DOWNLOAD.MANUAL)
        Me.lblSdk.Text = ""
        RefreshConnectionList(DISPLAY_STATE.INITIAL, False)
    End Sub

    Private Sub editFilename_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles editFilename.TextChanged
        ' Same rule as UpdateControls, applied as soon as the filename changes.
        btnSave.Enabled = editFilename.Text.Length > 0 AndAlso lstOutput.Items.Count > 0
    End Sub

    Private Sub editUserId_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles editUserId.TextChanged
        btnUserId.Enabled = editUserId.Text.Length > 0
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' The collected codes become the program's console output; Cancel writes "Cancel" instead,
        ' and both exit.
        Console.WriteLine(strCode)
        Application.Exit()
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Console.WriteLine("Cancel")
        Application.Exit()
    End Sub

End Class
