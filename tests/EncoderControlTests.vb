''' <summary>
''' What the encoder window does, each case run through the plug-in as the host stand-in
''' starts it, against Icecast2 and the SHOUTcast stand-in.
''' </summary>
<Collection("Servers")>
Public Class EncoderControlTests
    Implements IDisposable

    ''' <summary>
    ''' Fixture shared through the Servers collection; only the reconnect test uses it directly, to
    ''' stop Icecast and start it again while streams run.
    ''' </summary>
    Private ReadOnly _servers As Servers
    ''' <summary>
    ''' Nothing until Open runs and again after CloseHost; Window and every helper that reads the
    ''' grid need it set.
    ''' </summary>
    Private _host As HostForm

    Public Sub New(ByVal servers As Servers)
        _servers = servers
    End Sub

    Private ReadOnly Property Window As EncoderControl
        Get
            Return DirectCast(_host.Plugin, EncoderPlugin).Window
        End Get
    End Property

    ''' <summary>
    ''' Name is set to the mount, so the name column of the grid shows the mount, e.g. "/open1".
    ''' Type 2 with port 18000 is the Icecast2 server the fixture runs.
    ''' </summary>
    Private Shared Function Icecast(ByVal encoder As String, ByVal mount As String) As ClassEncoder
        Return New ClassEncoder With {.Name = mount, .streamEncoder = encoder, .serverType = 2, .serverIP = "127.0.0.1", .serverPort = 18000, .serverPass = "hackme", .mountPoint = mount}
    End Function

    Private Shared Function Shoutcast(ByVal encoder As String, ByVal serverType As Integer, ByVal sid As Integer) As ClassEncoder
        Return New ClassEncoder With {.Name = "sid" & sid, .streamEncoder = encoder, .serverType = serverType, .serverIP = "127.0.0.1", .serverPort = 18100, .serverPass = "hackme", .streamID = sid}
    End Function

    ''' <summary>
    ''' Saves the entries as the encoder list (no file when there are none), starts the plug-in in
    ''' the host stand-in and shows its window.
    ''' </summary>
    Private Sub Open(ByVal ParamArray entries() As ClassEncoder)
        ' Open can run twice in one test, as the first test does, so any earlier host and its
        ' streams are shut down first.
        CloseHost()
        Dim pluginPath As String = GetType(EncoderPlugin).Assembly.Location
        ' The list file is deleted first, so an Open with no entries starts from no saved list and
        ' no entries from an earlier test. File.Delete does nothing when the file is not there.
        File.Delete(Path.Combine(Path.GetDirectoryName(pluginPath), "Plugin_Encoders_List.xml"))
        If entries.Length > 0 Then ClassUtils.SaveEncodersList(entries.ToList(), "Plugin_Encoders_List.xml")
        _host = New HostForm(pluginPath)
        _host.Plugin.ShowWindow()
    End Sub

    Private Sub CloseHost()
        If _host Is Nothing Then Return
        ' Streams are disconnected before the window goes, so a connection from one test does not
        ' stay on the servers and change listener counts or titles in the next.
        For Each entry As ClassEncoder In EncoderList
            If entry.XCast IsNot Nothing Then entry.XCast.Disconnect()
        Next
        ' The window is disposed on its own because closing it only hides it, as the close test
        ' shows.
        Window.Dispose()
        _host.Dispose()
        _host = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Runs through Ui.Run like every test body, so clean-up happens the same way the window
        ' was made.
        Ui.Run(AddressOf CloseHost)
    End Sub

    Private Function Online(ByVal row As Integer) As Boolean
        ' Column 3 holds a status image. A row counts as online when the green value of pixel (8,
        ' 8) is above 128, e.g. G = 200 is online and G = 0 is not.
        Return DirectCast(Window.dtEncoders.Rows(row).Cells(3).Value, Bitmap).GetPixel(8, 8).G > 128
    End Function

    Private Function Cells(ByVal column As Integer) As String()
        ' One string per grid row for a column: column 0 holds the row number from "1", column 1
        ' the entry name, column 2 the listener count or "-".
        Return Window.dtEncoders.Rows.Cast(Of DataGridViewRow).Select(Function(row) CStr(row.Cells(column).Value)).ToArray()
    End Function

    Private Sub SelectRow(ByVal row As Integer)
        ' The selection is cleared first, so the menu items and the remove button act on this row
        ' alone.
        Window.dtEncoders.ClearSelection()
        Window.dtEncoders.Rows(row).Selected = True
    End Sub

    Private Shared Function SavedNames() As String()
        ' Reads the saved file back, which shows what the window wrote, not just what it displays.
        Return ClassUtils.LoadEncodersList("Plugin_Encoders_List.xml").Select(Function(entry) entry.Name).ToArray()
    End Function

    <Fact>
    Public Sub OpenListsOneRowPerSavedEntry()
        Ui.Run(Sub()
                   ' With no saved list the grid has no rows; the second Open then shows the saved
                   ' entries in their saved order.
                   Open()
                   Assert.Empty(Cells(1))
                   Open(Icecast("MP3 Lame", "/open1"), Icecast("Opus", "/open2"))
                   Assert.Equal({"1", "2"}, Cells(0))
                   Assert.Equal({"/open1", "/open2"}, Cells(1))
               End Sub)
    End Sub

    <Fact>
    Public Sub AddSavesANewEntryAndCancelChangesNothing()
        Ui.Run(Sub()
                   Open()
                   ' The handler is set before the click that opens the details form, which must
                   ' be answered for the click to finish. Cancel must leave both the list and the
                   ' file empty.
                   Answer("FormEncoderDetails", Sub(form) DirectCast(form, FormEncoderDetails).butCancel.PerformClick())
                   Window.butAddEncoder.PerformClick()
                   Assert.Empty(EncoderList)
                   Assert.Empty(SavedNames())
                   Answer("FormEncoderDetails", Sub(form)
                                                    Dim details As FormEncoderDetails = DirectCast(form, FormEncoderDetails)
                                                    details.txtName.Text = "Studio"
                                                    ' Index 2 is checked below to be saved as serverType
                                                    ' 2, the value the Icecast helper uses.
                                                    details.cbServerType.SelectedIndex = 2
                                                    details.butSave.PerformClick()
                                                End Sub)
                   ' The menu item is used here and the button above, so both ways of adding are
                   ' covered.
                   Window.AddToolStripMenuItem.PerformClick()
                   Assert.Equal({"Studio"}, Cells(1))
                   Assert.Equal({"Studio"}, SavedNames())
                   Assert.Equal(2, ClassUtils.LoadEncodersList("Plugin_Encoders_List.xml")(0).serverType)
               End Sub)
    End Sub

    <Fact>
    Public Sub EditUpdatesTheEntryInPlaceAndItsStreamStays()
        Ui.Run(Sub()
                   Open(Icecast("MP3 Lame", "/edit"))
                   ' The stream is started before the edit so the test can show that saving an
                   ' edit keeps the same BroadCast object, still connected, instead of rebuilding
                   ' it.
                   Window.butStartEncoders.PerformClick()
                   Dim running As Un4seen.Bass.Misc.BroadCast = EncoderList(0).XCast
                   Dim shownName As String = Nothing
                   Answer("FormEncoderDetails", Sub(form)
                                                    Dim details As FormEncoderDetails = DirectCast(form, FormEncoderDetails)
                                                    shownName = details.txtName.Text
                                                    details.txtName.Text = "Edited"
                                                    details.butSave.PerformClick()
                                                End Sub)
                   SelectRow(0)
                   ' Raise calls the grid's protected OnCellDoubleClick for column 1 of row 0, as
                   ' a real double-click would.
                   Raise(Window.dtEncoders, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, 0))
                   Assert.Equal("/edit", shownName)
                   Assert.Same(running, EncoderList(0).XCast)
                   Assert.True(running.IsConnected)
                   Assert.Equal({"Edited"}, Cells(1))
                   Assert.Equal({"Edited"}, SavedNames())
               End Sub)
    End Sub

    <Fact>
    Public Sub RemoveAsksThenDisconnectsRemovesAndSaves()
        Ui.Run(Sub()
                   Open(Icecast("MP3 Lame", "/remove1"), Icecast("MP3 Lame", "/remove2"))
                   Window.butStartEncoders.PerformClick()
                   Dim first As Un4seen.Bass.Misc.BroadCast = EncoderList(0).XCast
                   Dim shown As New List(Of String)
                   SelectRow(0)
                   ' With No as the answer nothing changes and both entries stay; every answer is
                   ' recorded so the prompt text can be checked at the end.
                   AnswerMessage(DialogResult.No, shown)
                   Window.butRemoveEncoder.PerformClick()
                   Assert.Equal(2, EncoderList.Count)
                   AnswerMessage(DialogResult.Yes, shown)
                   Window.butRemoveEncoder.PerformClick()
                   ' The removed entry's stream is disconnected, not only dropped from the list.
                   Assert.False(first.IsConnected)
                   Assert.Equal({"/remove2"}, Cells(1))
                   Assert.Equal({"/remove2"}, SavedNames())
                   SelectRow(0)
                   AnswerMessage(DialogResult.Yes, shown)
                   ' The menu item deletes the last entry the same way, after the same prompt,
                   ' which makes three prompts in all.
                   Window.DeleteToolStripMenuItem.PerformClick()
                   Assert.Empty(Cells(1))
                   Assert.Empty(SavedNames())
                   Assert.Equal({"Delete Encoder?", "Delete Encoder?", "Delete Encoder?"}, shown)
               End Sub)
    End Sub

    <Fact>
    Public Sub StartConnectsEveryEnabledEntryToIcecastWithItsEncoder()
        Ui.Run(Sub()
                   Dim disabled As ClassEncoder = Icecast("MP3 Lame", "/disabled")
                   ' Disabled entries are skipped by Start, so row 4 never gets a BroadCast
                   ' object.
                   disabled.IsEnabled = False
                   Open(Icecast("MP3 Lame", "/mp3"), Icecast("AACplus", "/aac"), Icecast("Ogg Vorbis", "/ogg"), Icecast("Opus", "/opus"), disabled)
                   Window.butStartEncoders.PerformClick()
                   Assert.All({0, 1, 2, 3}, Sub(row) Assert.True(Online(row)))
                   Assert.Null(EncoderList(4).XCast)
                   Dim audio() As Byte = Nothing
                   ' Each mount is read as a listener would. The MP3 and AAC streams are found
                   ' through FrameAt with their own marker bytes; Ogg and Opus through text in
                   ' their stream headers.
                   Listen(18000, "/mp3", audio).Close()
                   Assert.True(FrameAt(audio, &HFB) >= 0)
                   Listen(18000, "/aac", audio).Close()
                   Assert.True(FrameAt(audio, &HF1) >= 0)
                   Listen(18000, "/ogg", audio).Close()
                   Assert.True(Contains(audio, "vorbis"))
                   Listen(18000, "/opus", audio).Close()
                   Assert.True(Contains(audio, "OpusHead"))
               End Sub)
    End Sub

    <Fact>
    Public Sub OggAndOpusOnShoutcastShowTheirMessageAndStayOffline()
        Ui.Run(Sub()
                   ' Both SHOUTcast types are tried, 0 with Ogg and 1 with Opus, and each start
                   ' must end in its message with no BroadCast object made.
                   Open(Shoutcast("Ogg Vorbis", 0, 1), Shoutcast("Opus", 1, 4))
                   Dim shown As New List(Of String)
                   For row = 0 To 1
                       SelectRow(row)
                       AnswerMessage(DialogResult.OK, shown)
                       Window.StartToolStripMenuItem.PerformClick()
                       Assert.Null(EncoderList(row).XCast)
                       Assert.False(Online(row))
                   Next
                   Assert.Equal({"OGG is IceCast only!", "Opus is IceCast only!"}, shown)
               End Sub)
    End Sub

    <Fact>
    Public Sub StopDisconnectsEveryConnectedEntry()
        Ui.Run(Sub()
                   Open(Icecast("MP3 Lame", "/stop"), Shoutcast("MP3 Lame", 0, 1))
                   Window.butStartEncoders.PerformClick()
                   Assert.True(Online(0) And Online(1))
                   Window.butStopEncoders.PerformClick()
                   ' XCast is read without a Nothing check, so a stopped entry keeps its BroadCast
                   ' object and only goes offline.
                   Assert.All(EncoderList, Sub(entry) Assert.False(entry.XCast.IsConnected))
                   Assert.Equal({"-", "-"}, Cells(2))
                   Assert.False(Online(0) Or Online(1))
               End Sub)
    End Sub

    <Fact>
    Public Sub MenuStartsAndStopsOnlyTheSelectedEntry()
        Ui.Run(Sub()
                   Open(Icecast("MP3 Lame", "/menu1"), Icecast("MP3 Lame", "/menu2"))
                   SelectRow(1)
                   ' Only the selected row 1 starts; row 0 gets no BroadCast object.
                   Window.StartToolStripMenuItem.PerformClick()
                   Assert.Null(EncoderList(0).XCast)
                   Assert.True(EncoderList(1).XCast.IsConnected And Online(1))
                   Window.StopToolStripMenuItem.PerformClick()
                   Assert.False(EncoderList(1).XCast.IsConnected Or Online(1))
               End Sub)
    End Sub

    <Fact>
    Public Sub ConnectedCellTogglesAStartedEntry()
        Ui.Run(Sub()
                   Open(Icecast("MP3 Lame", "/toggle"))
                   Dim click As New DataGridViewCellEventArgs(3, 0)
                   ' Before any start, clicking the status cell does nothing and makes no stream.
                   ' After Start each click flips the connection, and a second Start leaves a
                   ' connected entry connected.
                   Raise(Window.dtEncoders, "OnCellContentClick", click)
                   Assert.Null(EncoderList(0).XCast)
                   Window.butStartEncoders.PerformClick()
                   Raise(Window.dtEncoders, "OnCellContentClick", click)
                   Assert.False(EncoderList(0).XCast.IsConnected Or Online(0))
                   Raise(Window.dtEncoders, "OnCellContentClick", click)
                   Assert.True(EncoderList(0).XCast.IsConnected And Online(0))
                   Window.butStartEncoders.PerformClick()
                   Assert.True(EncoderList(0).XCast.IsConnected)
               End Sub)
    End Sub

    <Fact>
    Public Sub RefreshShowsEachServersListenersAndTheTotal()
        Ui.Run(Sub()
                   Open(Icecast("MP3 Lame", "/count"), Shoutcast("MP3 Lame", 1, 2), Icecast("MP3 Lame", "/idle"))
                   Window.butStartEncoders.PerformClick()
                   SelectRow(2)
                   ' Row 2 is stopped so it must show "-" and add nothing to the total.
                   Window.StopToolStripMenuItem.PerformClick()
                   Dim audio() As Byte = Nothing
                   Using first As TcpClient = Listen(18000, "/count", audio), second As TcpClient = Listen(18100, "/stream/2", audio), third As TcpClient = Listen(18100, "/stream/2", audio)
                       ' The tick runs inside the Using, while all three listeners are still
                       ' connected: one on "/count" and two on SID 2, so the rows read 1, 2 and
                       ' "-" and the total is 1 + 2 = 3, shown in the label and given to the host.
                       Raise(Window.Timer1, "OnTick", EventArgs.Empty)
                   End Using
                   Assert.Equal({"1", "2", "-"}, Cells(2))
                   Assert.Equal("3", Window.lbListenersNumber.Text)
                   Assert.Equal(3, _host.Listeners)
               End Sub)
    End Sub

    <Fact>
    Public Sub TrackChangeSetsTheTitleOfAutoTitleEntriesOnly()
        Ui.Run(Sub()
                   Dim auto As ClassEncoder = Icecast("MP3 Lame", "/auto")
                   auto.AutoTitleOn = True
                   Dim fixedTitle As ClassEncoder = Icecast("MP3 Lame", "/fixed")
                   ' This entry keeps AutoTitleOn unset, so its fixed title must survive the track
                   ' change.
                   fixedTitle.AutoTitle = "Fixed title"
                   Dim shoutcastAuto As ClassEncoder = Shoutcast("MP3 Lame", 1, 5)
                   shoutcastAuto.AutoTitleOn = True
                   Open(auto, fixedTitle, shoutcastAuto)
                   Window.butStartEncoders.PerformClick()
                   ' The track's third field, 245, is its duration in seconds: 245 = 4 × 60 + 5,
                   ' shown as [00:04:05] after "Artist - Song".
                   _host.NewTrack("Artist|Song|245")
                   ' Icecast shows a new title once the stream's next data has passed.
                   Assert.True(WaitFor(Function() IcecastTitle("/auto") = "Artist - Song [00:04:05]"))
                   Assert.Equal("Fixed title", IcecastTitle("/fixed"))
                   Assert.Equal("Artist - Song [00:04:05]", ShoutcastTitle(5))
               End Sub)
    End Sub

    <Fact>
    Public Sub CloseOnlyHidesAndTheHostShowsTheSameWindowAgain()
        Ui.Run(Sub()
                   Open(Icecast("MP3 Lame", "/close"))
                   Window.butStartEncoders.PerformClick()
                   Dim shown As EncoderControl = Window
                   ' Close only hides the window; its streams keep running and ShowWindow shows
                   ' the same object again.
                   shown.Close()
                   Assert.False(shown.Visible Or shown.IsDisposed)
                   Assert.True(EncoderList(0).XCast.IsConnected)
                   _host.Plugin.ShowWindow()
                   Assert.Same(shown, Window)
                   Assert.True(shown.Visible And Online(0))
               End Sub)
    End Sub

    <Fact>
    Public Sub LostConnectionComesBackOnlyWithReconnectSet()
        Ui.Run(Sub()
                   Dim again As ClassEncoder = Icecast("MP3 Lame", "/again")
                   ' Only this entry has reConnect set; the other entry, "/once", must stay
                   ' disconnected once Icecast is back.
                   again.reConnect = 1
                   Open(again, Icecast("MP3 Lame", "/once"))
                   Window.butStartEncoders.PerformClick()
                   _servers.StopIcecast()
                   ' Both rows must first show offline after the server stops, so that row 0
                   ' coming back online later comes from a reconnect.
                   Assert.True(WaitFor(Function() Not Online(0) And Not Online(1), 20))
                   _servers.StartIcecast()
                   Assert.True(WaitFor(Function() Online(0), 20))
                   Assert.False(EncoderList(1).XCast.IsConnected)
               End Sub)
    End Sub

    <Fact>
    Public Sub ShoutcastV1AndV2StreamsCarryTheirEncodersAudio()
        Ui.Run(Sub()
                   Dim aacMono As ClassEncoder = Shoutcast("AACplus", 1, 2)
                   ' A bitrate of 24 on the SID 2 entry must give mono AAC, while the default
                   ' bitrate on SID 3 gives stereo.
                   aacMono.streamBitrate = "24"
                   Open(Shoutcast("MP3 Lame", 0, 1), aacMono, Shoutcast("AACplus", 1, 3))
                   Window.butStartEncoders.PerformClick()
                   Assert.All({0, 1, 2}, Sub(row) Assert.True(Online(row)))
                   Dim audio() As Byte = Nothing
                   Listen(18100, "/", audio).Close()
                   Assert.True(FrameAt(audio, &HFB) >= 0)
                   ' The ADTS channel configuration: 1 at 24 kbps and below, 2 above.
                   For Each stream In {New With {.Path = "/stream/2", .Channels = 1}, New With {.Path = "/stream/3", .Channels = 2}}
                       Listen(18100, stream.Path, audio).Close()
                       Dim frame As Integer = FrameAt(audio, &HF1)
                       ' The three-bit channel value is the low bit of the frame's third byte
                       ' followed by the top two bits of its fourth, e.g. third byte ending in 0
                       ' and fourth byte &H40 give (0 << 2) Or 1 = 1; a fourth byte of &H80 gives
                       ' 2.
                       Assert.Equal(stream.Channels, ((audio(frame + 2) And 1) << 2) Or (audio(frame + 3) >> 6))
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub WrongPasswordStaysOffline()
        Ui.Run(Sub()
                   Dim shoutcastEntry As ClassEncoder = Shoutcast("MP3 Lame", 0, 1)
                   shoutcastEntry.serverPass = "wrong"
                   Dim icecastEntry As ClassEncoder = Icecast("MP3 Lame", "/wrong")
                   icecastEntry.serverPass = "wrong"
                   Open(shoutcastEntry, icecastEntry)
                   Window.butStartEncoders.PerformClick()
                   ' The tick shows that a refused entry lists "-" as its listener count.
                   Raise(Window.Timer1, "OnTick", EventArgs.Empty)
                   Assert.All(EncoderList, Sub(entry) Assert.False(entry.XCast.IsConnected))
                   Assert.Equal({"-", "-"}, Cells(2))
               End Sub)
    End Sub
End Class
