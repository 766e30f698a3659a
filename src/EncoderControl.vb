' Manages the streaming encoders held in the shared EncoderList and shows them in a grid. Each
' grid row mirrors the entry at the same index and shows a 1-based number, the entry's text, its
' listener count, a connection image and an enabled image. StartEncoder builds a BASS encoder fed
' from the host's main mixer, wraps it in a SHOUTcast or Icecast server object and a BroadCast,
' and subscribes OnBroadCast_Notification to it. That handler also runs on Load and on each Timer1
' tick; it polls every connected entry for listeners, refreshes the status cells and publishes the
' total to the host. UpdateTitle expands the host's title template from the current track and
' sends the result to connected entries that use automatic titles. Rows and entries are matched
' only by index, so every change to EncoderList must be followed by LoadEncoders before any
' index-based handler runs.
Imports System.Xml
Imports Un4seen.Bass
Imports Un4seen.Bass.Addon.Cd
Imports Un4seen.Bass.AddOn.Tags
Imports System.Runtime.InteropServices
Imports LybraVb.Common.Utils
Imports Plugin_EncoderDialog.Var
Imports Plugin_EncoderDialog.ClassUtils
Imports rdjInterface
Imports Un4Seen.Bass.Misc
Imports Lybra.Utils
Imports System.Xml.Serialization
Public Class EncoderControl


    ''' <summary>
    ''' Set True when the form first loads and False when the user closes (hides) it; nothing in
    ''' this class reads it, so it reports to other code whether the panel is open.
    ''' </summary>
    Public Active As Boolean = False

    Dim WithEvents _listenerTimer As New System.Windows.Forms.Timer
    ''' <summary>
    ''' Holds the last title built by UpdateTitle, after every template token has been substituted.
    ''' </summary>
    Dim StreamTitle As String

    ''' <summary>
    ''' Overwritten each time an MP3 LAME entry is started, so it refers only to the most recently
    ''' started LAME encoder; each SHOUTcast or ICEcast object receives its own encoder through its
    ''' constructor.
    ''' </summary>
    Private iBaseEncoder As IBaseEncoder
    Private iStreamingServer As IStreamingServer
    Private wMAcast As WMAcast

    ''' <summary>
    ''' After the grid is filled, one refresh runs with no event arguments, so status and listener
    ''' cells match any BroadCast objects that already exist instead of the all-offline defaults
    ''' that LoadEncoders writes.
    ''' </summary>
    Public Sub EncoderControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Active = True
        LoadEncoders()
        OnBroadCast_Notification(Me, Nothing)
    End Sub


    ''' <summary>
    ''' Rebuilds every row from EncoderList so row i always describes entry i; an empty list gives
    ''' an empty grid. Status cells come back as "0" and offline and only become accurate again on
    ''' the next OnBroadCast_Notification run.
    ''' </summary>
    Friend Sub LoadEncoders()
        dtEncoders.Rows.Clear()
        For i = 0 To EncoderList.Count - 1
            ' Column 0 is the 1-based number (entry 0 shows "1"), 1 the entry text, 2 the listener
            ' count, 3 the connection image that CellContentClick toggles, and 4 the enabled
            ' image.
            dtEncoders.Rows.Add(CStr(i + 1), EncoderList.Item(i).ToString, "0", My.Resources.offline, My.Resources.offline)
        Next
    End Sub


    ''' <summary>
    ''' Opens the details dialog modally without setting LoadEncoder, which is the add path; the
    ''' edit path in CellDoubleClick sets it.
    ''' </summary>
    Private Sub butAddEncoder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAddEncoder.Click
        Dim EncoderForm As New FormEncoderDetails(Me)
        EncoderForm.ShowDialog()
    End Sub

    Private Sub butRemoveEncoder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butRemoveEncoder.Click
        If MessageBox.Show("Delete Encoder?", "Delete", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            If dtEncoders.Rows.Count > 0 Then
                If dtEncoders.SelectedRows.Count > 0 Then
                    ' The first selected row's index is used directly as the list index, which is
                    ' valid only while the grid still matches EncoderList.
                    Dim indexToRemove As Integer = dtEncoders.SelectedRows(0).Index
                    ' The live stream is disconnected before its entry goes, so it is not left
                    ' running with no row left to control it.
                    If EncoderList.Item(indexToRemove).XCast IsNot Nothing Then
                        If EncoderList.Item(indexToRemove).XCast.IsConnected Then
                            EncoderList.Item(indexToRemove).XCast.Disconnect()
                        End If
                    End If
                    ' RemoveAt shifts later entries down by one. For example, removing index 1 of
                    ' three makes the old index 2 the new index 1. LoadEncoders renumbers the rows
                    ' so it shows "2", and the save then persists the shortened list.
                    EncoderList.RemoveAt(indexToRemove)
                    LoadEncoders()
                    SaveEncodersList(EncoderList, "Plugin_Encoders_List.xml")
                Else
                    If MessageBox.Show("Delete Encoder?", "Delete", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub butStartEncoders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butStartEncoders.Click
        Try
            ' StartEncoder skips disabled entries itself. An exception from any entry ends the
            ' loop, so later entries are not started, and the empty Catch reports nothing.
            For i = 0 To EncoderList.Count - 1
                StartEncoder(i)
            Next
        Catch ex As Exception

        End Try

    End Sub

    Private Sub butStopEncoders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butStopEncoders.Click
        Try
            ' Every entry is disconnected whatever its enabled flag; DisconnectEncoder ignores
            ' entries with no BroadCast or no live connection.
            For i = 0 To EncoderList.Count - 1
                DisconnectEncoder(i)
            Next
        Catch ex As Exception

        End Try

    End Sub

    Private Sub dtEncoders_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dtEncoders.CellDoubleClick
        If dtEncoders.Rows.Count > 0 Then
            If dtEncoders.SelectedRows.Count > 0 Then
                ' Edits the entry under the selected row; LoadEncoder receives the list index,
                ' which equals the row index.
                Dim EncoderForm As New FormEncoderDetails(Me)
                EncoderForm.LoadEncoder = dtEncoders.SelectedRows(0).Index
                EncoderForm.ShowDialog()
            End If
        End If
    End Sub

    Private Sub dtEncoders_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dtEncoders.CellContentClick
        ' Column 3 is the connection image; a RowIndex of -1 is the header row and is ignored.
        If e.ColumnIndex = 3 Then
            If e.RowIndex > -1 Then

                ' An enabled entry toggles between connected and disconnected, but only once a
                ' BroadCast object exists, so an entry never started through StartEncoder does not
                ' respond to this click.
                If EncoderList.Item(e.RowIndex).IsEnabled Then
                    If EncoderList.Item(e.RowIndex).XCast IsNot Nothing Then
                        If EncoderList.Item(e.RowIndex).XCast.IsConnected Then
                            DisconnectEncoder(e.RowIndex)
                        Else
                            StartEncoder(e.RowIndex)
                        End If
                    End If
                Else
                    ' For a disabled entry the click can only disconnect, never start;
                    ' DisconnectEncoder does nothing if it is not connected.
                    DisconnectEncoder(e.RowIndex)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts only the selected entry, and only when it is enabled; StartEncoder would skip a
    ''' disabled one anyway.
    ''' </summary>
    Private Sub StartToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartToolStripMenuItem.Click
        If dtEncoders.SelectedRows.Count > 0 Then
            Dim indexToUse As Integer = dtEncoders.SelectedRows(0).Index
            If EncoderList.Item(indexToUse).IsEnabled Then
                StartEncoder(indexToUse)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Skips disabled entries, unlike the status-cell click, which disconnects a disabled entry
    ''' that is still connected.
    ''' </summary>
    Private Sub StopToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopToolStripMenuItem.Click
        If dtEncoders.SelectedRows.Count > 0 Then
            Dim indexToUse As Integer = dtEncoders.SelectedRows(0).Index
            If EncoderList.Item(indexToUse).IsEnabled Then
                DisconnectEncoder(indexToUse)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Context-menu twin of the remove button: the same confirm, disconnect, remove, rebuild and
    ''' save steps, with the same index pairing between row and entry.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        If MessageBox.Show("Delete Encoder?", "Delete", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            If dtEncoders.Rows.Count > 0 Then
                If dtEncoders.SelectedRows.Count > 0 Then
                    Dim indexToRemove As Integer = dtEncoders.SelectedRows(0).Index
                    If EncoderList.Item(indexToRemove).XCast IsNot Nothing Then
                        If EncoderList.Item(indexToRemove).XCast.IsConnected Then
                            EncoderList.Item(indexToRemove).XCast.Disconnect()
                        End If
                    End If
                    EncoderList.RemoveAt(indexToRemove)
                    LoadEncoders()
                    SaveEncodersList(EncoderList, "Plugin_Encoders_List.xml")
                Else
                    If MessageBox.Show("Delete Encoder?", "Delete", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Context-menu twin of the add button; opens the details dialog without an entry to load.
    ''' </summary>
    Private Sub AddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToolStripMenuItem.Click
        Dim EncoderForm As New FormEncoderDetails(Me)
        EncoderForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shared refresh, called from Load, from every Timer1 tick and from the Notification event of
    ''' each BroadCast that StartEncoder creates. Its arguments are never read, so any notification
    ''' type causes a full refresh of all rows.
    ''' </summary>
    Private Sub OnBroadCast_Notification(ByVal sender As Object, ByVal e As BroadCastEventArgs)
        ' With an empty grid nothing runs, so the label and the host total keep their previous
        ' values.
        If dtEncoders.Rows.Count > 0 Then
            Dim listenerCounter As Integer = 0
            Try
                For i = 0 To EncoderList.Count - 1
                    ' Entries that are disabled or never started are skipped, so their cells keep
                    ' the values from LoadEncoders or from the last refresh.
                    If EncoderList.Item(i).IsEnabled = True And EncoderList.Item(i).XCast IsNot Nothing Then
                        If EncoderList.Item(i).IsEnabled Then
                            dtEncoders.Rows.Item(i).Cells(4).Value = My.Resources.online
                        Else
                            dtEncoders.Rows.Item(i).Cells(4).Value = My.Resources.offline
                        End If

                        If EncoderList.Item(i).XCast.IsConnected = True And EncoderList.Item(i).XCast IsNot Nothing Then
                            dtEncoders.Rows.Item(i).Cells(3).Value = My.Resources.online

                            ' The server is queried with the entry's password on every refresh. A
                            ' result of zero or below is stored as 0 and shown as "0", so a failed
                            ' query looks the same as an empty stream.
                            EncoderList.Item(i).ListenersNumber = EncoderList.Item(i).XCast.GetListeners(EncoderList.Item(i).serverPass)
                            If EncoderList.Item(i).ListenersNumber > 0 Then
                                ' For example, two connected entries reporting 12 and 5 listeners
                                ' plus one disconnected entry give a label of "17", a host total
                                ' of 17, and "-" on the disconnected row.
                                listenerCounter = listenerCounter + EncoderList.Item(i).ListenersNumber
                                dtEncoders.Rows.Item(i).Cells(2).Value = EncoderList.Item(i).ListenersNumber
                            Else
                                EncoderList.Item(i).ListenersNumber = 0
                                dtEncoders.Rows.Item(i).Cells(2).Value = "0"
                            End If
                        Else
                            ' "-" marks a disconnected entry, which keeps it distinct from a
                            ' connected entry with no listeners ("0").
                            dtEncoders.Rows.Item(i).Cells(2).Value = "-"
                            dtEncoders.Rows.Item(i).Cells(3).Value = My.Resources.offline
                        End If
                    End If
                Next
            Catch ex As Exception

            End Try

            lbListenersNumber.Text = listenerCounter.ToString
            ' The host receives the same total that the label shows.
            MyHost.Listeners = listenerCounter
        End If
    End Sub


    ''' <summary>
    ''' Builds the stream title from the host's template by replacing tokens with fields of the
    ''' given track. For example, "$artist$ - $title$ [$duration$]" with Artist "Band", Title "Song"
    ''' and Duration 215 becomes "Band - Song [00:03:35]".
    ''' </summary>
    Friend Sub UpdateTitle(ByVal curentTrack As SongData)
        Dim newTitle As String = Nothing
        With curentTrack
            newTitle = (MyHost.titleMain)
            ' Duration is taken as seconds, and CInt rounds it to a whole second before it becomes
            ' a TimeSpan; 215 formats as "00:03:35".
            Dim trackDuration As New TimeSpan(0, 0, CInt(curentTrack.Duration))
            ' String.Replace is ordinal and case-sensitive, so tokens must match exactly;
            ' "$Artist$" is left untouched. Replacements run in this order, so a substituted value
            ' that contains a later token is expanded as well.
            newTitle = newTitle.Replace("$path$", curentTrack.Path)
            newTitle = newTitle.Replace("$artist$", curentTrack.Artist)
            newTitle = newTitle.Replace("$title$", curentTrack.Title)
            newTitle = newTitle.Replace("$album$", curentTrack.Album)
            newTitle = newTitle.Replace("$year$", curentTrack.Year)
            newTitle = newTitle.Replace("$track_no$", curentTrack.TrackNo.ToString)
            newTitle = newTitle.Replace("$disc_no$", curentTrack.DiscNo.ToString)
            newTitle = newTitle.Replace("$bpm$", curentTrack.BPM.ToString)
            newTitle = newTitle.Replace("$duration$", trackDuration.ToString)
            newTitle = newTitle.Replace("$station_name$", StationName)
            newTitle = newTitle.Replace("$station_slogan$", StationSlogan)
            StreamTitle = newTitle
        End With

        Try
            For i = 0 To EncoderList.Count - 1
                ' Only enabled entries with a BroadCast object are considered; the rest keep
                ' whatever title they had.
                If EncoderList.Item(i).IsEnabled = True _
                    And EncoderList.Item(i).XCast IsNot Nothing Then
                    ' Only connected entries with AutoTitleOn receive the new title, sent along
                    ' with the entry's stream URL. Entries with AutoTitleOn off keep the fixed
                    ' title set when they were started.
                    If EncoderList.Item(i).XCast.IsConnected = True And EncoderList.Item(i).AutoTitleOn Then
                        EncoderList.Item(i).XCast.UpdateTitle(newTitle, EncoderList.Item(i).streamURL)
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Disconnects one entry. The grid cells change only when Disconnect reports True, so a failed
    ''' disconnect leaves the row showing online. The BroadCast object and its handler are kept, and
    ''' StartEncoder unhooks and replaces them on the next start.
    ''' </summary>
    Friend Sub DisconnectEncoder(ByVal EncoderID As Integer)
        If EncoderList.Item(EncoderID).XCast IsNot Nothing Then
            If EncoderList.Item(EncoderID).XCast.IsConnected = True Then
                If (EncoderList.Item(EncoderID).XCast.Disconnect) Then
                    dtEncoders.Rows.Item(EncoderID).Cells(2).Value = "-"
                    dtEncoders.Rows.Item(EncoderID).Cells(3).Value = My.Resources.offline
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts or restarts one entry and ignores disabled entries. Any existing BroadCast is first
    ''' disconnected, unhooked and dropped, so calling this on a running encoder reconnects it with
    ''' the current settings.
    ''' </summary>
    Friend Sub StartEncoder(ByVal EncoderID As Integer)

        If EncoderList.Item(EncoderID).IsEnabled Then

            ' A previous BroadCast is torn down even when the encoder type below matches no case,
            ' so an entry with an unknown type ends up with no BroadCast.
            If EncoderList.Item(EncoderID).XCast IsNot Nothing Then
                If EncoderList.Item(EncoderID).XCast.IsConnected = True Then
                    EncoderList.Item(EncoderID).XCast.Disconnect()
                End If
                ' Unhooking before dropping the reference stops the old BroadCast from calling the
                ' refresh handler; otherwise each restart would leave another subscription behind.
                RemoveHandler EncoderList.Item(EncoderID).XCast.Notification, AddressOf OnBroadCast_Notification
                EncoderList.Item(EncoderID).XCast = Nothing
            End If


            ' The encoder is chosen by an exact string match; any other value leaves XCast as
            ' Nothing, and the entry then behaves like one never started.
            Select Case EncoderList.Item(EncoderID).streamEncoder

                Case "MP3 Lame"

                    ' The encoder reads from the host's main mixer handle, and InputFile and
                    ' OutputFile are cleared so it takes its input from that channel rather than a
                    ' file.
                    Dim _Lame As New EncoderLAME(MyHost.MainMixerHandle)
                    _Lame.EncoderDirectory = encLocation
                    _Lame.InputFile = Nothing
                    _Lame.OutputFile = Nothing
                    ' Only the bitrate comes from the entry; stereo mode, 44100 Hz output and the
                    ' quality preset are fixed for every LAME stream.
                    _Lame.LAME_Bitrate = EncoderList.Item(EncoderID).streamBitrate
                    _Lame.LAME_Mode = EncoderLAME.LAMEMode.Stereo
                    _Lame.LAME_TargetSampleRate = 44100
                    _Lame.LAME_Quality = EncoderLAME.LAMEQuality.Quality
                    _Lame.UseAsyncQueue = True
                    iBaseEncoder = _Lame

                    ' serverType 0 is SHOUTcast, 1 is SHOUTcast with a stream ID, and 2 is Icecast
                    ' with a mount point; any other value creates no BroadCast.
                    Select Case EncoderList.Item(EncoderID).serverType
                        Case 0
                            Dim sc As New SHOUTcast(iBaseEncoder)
                            sc.ServerAddress = EncoderList.Item(EncoderID).serverIP
                            sc.ServerPort = EncoderList.Item(EncoderID).serverPort
                            sc.Password = EncoderList.Item(EncoderID).serverPass
                            sc.PublicFlag = EncoderList.Item(EncoderID).IsPublic
                            sc.StationName = StationName
                            sc.Genre = EncoderList.Item(EncoderID).streamGenre
                            ' With AutoTitleOn off, the fixed AutoTitle is sent and stays. With it
                            ' on, the station slogan is used until UpdateTitle sends the first
                            ' track title.
                            If EncoderList.Item(EncoderID).AutoTitleOn = False Then
                                sc.SongTitle = EncoderList.Item(EncoderID).AutoTitle
                            Else
                                sc.SongTitle = StationSlogan
                            End If
                            sc.Url = EncoderList.Item(EncoderID).streamURL
                            sc.Irc = EncoderList.Item(EncoderID).streamIRC
                            sc.Icq = EncoderList.Item(EncoderID).streamICQ
                            sc.Aim = EncoderList.Item(EncoderID).streamAIM
                            EncoderList.Item(EncoderID).XCast = New BroadCast(sc)

                            ' reConnect serves both as the switch and as the timeout value; 0 or a
                            ' negative number turns automatic reconnection off.
                            If EncoderList.Item(EncoderID).reConnect > 0 Then
                                EncoderList.Item(EncoderID).XCast.AutoReconnect = True
                                EncoderList.Item(EncoderID).XCast.ReconnectTimeout = EncoderList.Item(EncoderID).reConnect
                            Else
                                EncoderList.Item(EncoderID).XCast.AutoReconnect = False
                            End If

                            ' The handler is attached before connecting, so notifications raised
                            ' by the connection attempt already reach the refresh.
                            AddHandler EncoderList.Item(EncoderID).XCast.Notification, AddressOf OnBroadCast_Notification
                            ' This AutoConnect call starts the encoder and connects. The
                            ' connection cell is set online only on success; otherwise it keeps
                            ' its previous image until the next refresh.
                            If EncoderList.Item(EncoderID).XCast.AutoConnect Then
                                dtEncoders.Rows.Item(EncoderID).Cells(3).Value = My.Resources.online
                            End If
                            ' Clearing the locals does not stop the encoder, because the server
                            ' object and the BroadCast still hold it.
                            _Lame = Nothing
                            sc = Nothing
                        Case 1
                            ' The True argument selects the SHOUTcast v2 form; the SID below is
                            ' the entry's stream ID as text.
                            Dim sc As New SHOUTcast(iBaseEncoder, True)
                            sc.ServerAddress = EncoderList.Item(EncoderID).serverIP
                            sc.ServerPort = EncoderList.Item(EncoderID).serverPort
                            sc.Password = EncoderList.Item(EncoderID).serverPass
                            sc.PublicFlag = EncoderList.Item(EncoderID).IsPublic
                            sc.SID = EncoderList.Item(EncoderID).streamID.ToString
                            sc.StationName = StationName
                            sc.Genre = EncoderList.Item(EncoderID).streamGenre
                            sc.SongUrl = EncoderList.Item(EncoderID).streamURL
                            sc.Irc = EncoderList.Item(EncoderID).streamIRC
                            sc.Icq = EncoderList.Item(EncoderID).streamICQ
                            sc.Aim = EncoderList.Item(EncoderID).streamAIM
                            If EncoderList.Item(EncoderID).AutoTitleOn = False Then
                                sc.SongTitle = EncoderList.Item(EncoderID).AutoTitle
                            Else
                                sc.SongTitle = StationSlogan
                            End If
                            EncoderList.Item(EncoderID).XCast = New BroadCast(sc)

                            If EncoderList.Item(EncoderID).reConnect > 0 Then
                                EncoderList.Item(EncoderID).XCast.AutoReconnect = True
                                EncoderList.Item(EncoderID).XCast.ReconnectTimeout = EncoderList.Item(EncoderID).reConnect
                            Else
                                EncoderList.Item(EncoderID).XCast.AutoReconnect = False
                            End If

                            AddHandler EncoderList.Item(EncoderID).XCast.Notification, AddressOf OnBroadCast_Notification
                            If EncoderList.Item(EncoderID).XCast.AutoConnect Then
                                dtEncoders.Rows.Item(EncoderID).Cells(3).Value = My.Resources.online
                            End If
                            _Lame = Nothing
                            sc = Nothing
                        Case 2
                            ' Besides the shared settings, Icecast also receives the station name
                            ' and slogan as stream name and description, and the entry's mount
                            ' point.
                            Dim ic As New ICEcast(iBaseEncoder)
                            ic.ServerAddress = EncoderList.Item(EncoderID).serverIP
                            ic.ServerPort = EncoderList.Item(EncoderID).serverPort
                            ic.Password = EncoderList.Item(EncoderID).serverPass
                            ic.PublicFlag = EncoderList.Item(EncoderID).IsPublic
                            If EncoderList.Item(EncoderID).AutoTitleOn = False Then
                                ic.SongTitle = EncoderList.Item(EncoderID).AutoTitle
                            Else
                                ic.SongTitle = StationSlogan
                            End If
                            ic.SongUrl = EncoderList.Item(EncoderID).streamURL
                            ic.StreamGenre = EncoderList.Item(EncoderID).streamGenre
                            ic.StreamUrl = EncoderList.Item(EncoderID).streamURL
                            ic.StreamName = StationName
                            ic.StreamDescription = StationSlogan
                            ic.MountPoint = EncoderList.Item(EncoderID).mountPoint

                            EncoderList.Item(EncoderID).XCast = New BroadCast(ic)
                            If EncoderList.Item(EncoderID).reConnect > 0 Then
                                EncoderList.Item(EncoderID).XCast.AutoReconnect = True
                                EncoderList.Item(EncoderID).XCast.ReconnectTimeout = EncoderList.Item(EncoderID).reConnect
                            Else
                                EncoderList.Item(EncoderID).XCast.AutoReconnect = False
                            End If

                            AddHandler EncoderList.Item(EncoderID).XCast.Notification, AddressOf OnBroadCast_Notification
                            If EncoderList.Item(EncoderID).XCast.AutoConnect Then
                                dtEncoders.Rows.Item(EncoderID).Cells(3).Value = My.Resources.online
                            End If
                            _Lame = Nothing
                            ic = Nothing
                    End Select

                Case "AACplus"

                    ' The AAC+ encoder also reads the main mixer, but it is held only locally, not
                    ' in iBaseEncoder.
                    Dim _AACplus As New EncoderWinampAACplus(MyHost.MainMixerHandle)
                    _AACplus.EncoderDirectory = encLocation
                    _AACplus.InputFile = Nothing
                    _AACplus.OutputFile = Nothing
                    _AACplus.AACPlus_Bitrate = EncoderList.Item(EncoderID).streamBitrate
                    _AACplus.UseAsyncQueue = True

                    Dim _BitrateSetup As Integer
                    ' Converts the entry's kbps value to bits per second; 64 becomes 64000.
                    _BitrateSetup = (CInt(EncoderList.Item(EncoderID).streamBitrate) * 1000)

                    ' At 64000 and above a stereo source gets parametric stereo, and anything else
                    ' is encoded mono; 128 kbps stereo uses parametric stereo. Bitrates from 49 to
                    ' 63 kbps, such as 56 becoming 56000, match none of these blocks and keep the
                    ' encoder's defaults.
                    If _BitrateSetup >= 64000 Then
                        If _AACplus.ChannelNumChans = 2 Then
                            _AACplus.AACPlus_EnableParametricStereo = True
                        Else
                            _AACplus.AACPlus_Mono = True
                        End If

                    End If

                    ' 32000 also matches the next block, so a stereo source at exactly 32 kbps
                    ' gets both the parametric and the independent stereo flags set.
                    If _BitrateSetup <= 48000 AndAlso _BitrateSetup >= 32000 Then
                        If _AACplus.ChannelNumChans = 2 Then
                            _AACplus.AACPlus_EnableParametricStereo = True
                        Else
                            _AACplus.AACPlus_Mono = True
                        End If
                    End If

                    If _BitrateSetup <= 32000 AndAlso _BitrateSetup >= 24000 Then
                        If _AACplus.ChannelNumChans = 2 Then
                            _AACplus.AACPlus_IndependedStereo = True
                        Else
                            _AACplus.AACPlus_Mono = True
                        End If
                    End If

                    ' 24 kbps or less forces mono even for a stereo source; at exactly 24 kbps the
                    ' previous block has already set independent stereo as well.
                    If _BitrateSetup <= 24000 Then
                        _AACplus.AACPlus_Mono = True
                    End If


                    Select Case EncoderList.Item(EncoderID).serverType
                        Case 0
                            ' From here the server setup repeats the LAME branch, with the AAC+
                            ' encoder passed to the server object.
                            Dim sc As New SHOUTcast(_AACplus)
                            sc.ServerAddress = EncoderList.Item(EncoderID).serverIP
                            sc.ServerPort = EncoderList.Item(EncoderID).serverPort
                            sc.Password = EncoderList.Item(EncoderID).serverPass
                            sc.PublicFlag = EncoderList.Item(EncoderID).IsPublic
                            sc.StationName = StationName
                            sc.Genre = EncoderList.Item(EncoderID).streamGenre
                            If EncoderList.Item(EncoderID).AutoTitleOn = False Then
                                sc.SongTitle = EncoderList.Item(EncoderID).AutoTitle
                            Else
                                sc.SongTitle = StationSlogan
                            End If
                            sc.Url = EncoderList.Item(EncoderID).streamURL
                            sc.Irc = EncoderList.Item(EncoderID).streamIRC
                            sc.Icq = EncoderList.Item(EncoderID).streamICQ
                            sc.Aim = EncoderList.Item(EncoderID).streamAIM
                            EncoderList.Item(EncoderID).XCast = New BroadCast(sc)

                            If EncoderList.Item(EncoderID).reConnect > 0 Then
                                EncoderList.Item(EncoderID).XCast.AutoReconnect = True
                                EncoderList.Item(EncoderID).XCast.ReconnectTimeout = EncoderList.Item(EncoderID).reConnect
                            Else
                                EncoderList.Item(EncoderID).XCast.AutoReconnect = False
                            End If

                            AddHandler EncoderList.Item(EncoderID).XCast.Notification, AddressOf OnBroadCast_Notification
                            If EncoderList.Item(EncoderID).XCast.AutoConnect Then
                                dtEncoders.Rows.Item(EncoderID).Cells(3).Value = My.Resources.online
                            End If
                            _AACplus = Nothing
                            sc = Nothing
                        Case 1
                            Dim sc As New SHOUTcast(_AACplus, True)
                            sc.ServerAddress = EncoderList.Item(EncoderID).serverIP
                            sc.ServerPort = EncoderList.Item(EncoderID).serverPort
                            sc.Password = EncoderList.Item(EncoderID).serverPass
                            sc.PublicFlag = EncoderList.Item(EncoderID).IsPublic
                            sc.SID = EncoderList.Item(EncoderID).streamID.ToString
                            sc.StationName = StationName
                            sc.Genre = EncoderList.Item(EncoderID).streamGenre
                            If EncoderList.Item(EncoderID).AutoTitleOn = False Then
                                sc.SongTitle = EncoderList.Item(EncoderID).AutoTitle
                            Else
                                sc.SongTitle = StationSlogan
                            End If
                            sc.SongUrl = EncoderList.Item(EncoderID).streamURL
                            sc.Irc = EncoderList.Item(EncoderID).streamIRC
                            sc.Icq = EncoderList.Item(EncoderID).streamICQ
                            sc.Aim = EncoderList.Item(EncoderID).streamAIM
                            EncoderList.Item(EncoderID).XCast = New BroadCast(sc)

                            If EncoderList.Item(EncoderID).reConnect > 0 Then
                                EncoderList.Item(EncoderID).XCast.AutoReconnect = True
                                EncoderList.Item(EncoderID).XCast.ReconnectTimeout = EncoderList.Item(EncoderID).reConnect
                            Else
                                EncoderList.Item(EncoderID).XCast.AutoReconnect = False
                            End If

                            AddHandler EncoderList.Item(EncoderID).XCast.Notification, AddressOf OnBroadCast_Notification
                            If EncoderList.Item(EncoderID).XCast.AutoConnect Then
                                dtEncoders.Rows.Item(EncoderID).Cells(3).Value = My.Resources.online
                            End If
                            _AACplus = Nothing
                            sc = Nothing
                        Case 2
                            Dim ic As New ICEcast(_AACplus)
                            ic.ServerAddress = EncoderList.Item(EncoderID).serverIP
                            ic.ServerPort = EncoderList.Item(EncoderID).serverPort
                            ic.Password = EncoderList.Item(EncoderID).serverPass
                            ic.PublicFlag = EncoderList.Item(EncoderID).IsPublic
                            If EncoderList.Item(EncoderID).AutoTitleOn = False Then
                                ic.SongTitle = EncoderList.Item(EncoderID).AutoTitle
                            Else
                                ic.SongTitle = StationSlogan
                            End If
                            ic.SongUrl = EncoderList.Item(EncoderID).streamURL
                            ic.StreamGenre = EncoderList.Item(EncoderID).streamGenre
                            ic.StreamUrl = EncoderList.Item(EncoderID).streamURL
                            ic.StreamName = StationName
                            ic.StreamDescription = StationSlogan
                            ic.MountPoint = EncoderList.Item(EncoderID).mountPoint
                            EncoderList.Item(EncoderID).XCast = New BroadCast(ic)

                            If EncoderList.Item(EncoderID).reConnect > 0 Then
                                EncoderList.Item(EncoderID).XCast.AutoReconnect = True
                                EncoderList.Item(EncoderID).XCast.ReconnectTimeout = EncoderList.Item(EncoderID).reConnect
                            Else
                                EncoderList.Item(EncoderID).XCast.AutoReconnect = False
                            End If

                            AddHandler EncoderList.Item(EncoderID).XCast.Notification, AddressOf OnBroadCast_Notification
                            If EncoderList.Item(EncoderID).XCast.AutoConnect Then
                                dtEncoders.Rows.Item(EncoderID).Cells(3).Value = My.Resources.online
                            End If
                            _AACplus = Nothing
                            ic = Nothing
                    End Select

                Case "Ogg Vorbis"

                    Dim _OGG As New EncoderOGG(MyHost.MainMixerHandle)
                    _OGG.EncoderDirectory = encLocation
                    _OGG.InputFile = Nothing
                    _OGG.OutputFile = Nothing
                    ' Quality mode is turned off and managed bitrate on, so the entry's bitrate
                    ' drives the Ogg encoding.
                    _OGG.OGG_UseQualityMode = False
                    _OGG.OGG_UseManagedBitrate = True
                    _OGG.OGG_Bitrate = EncoderList.Item(EncoderID).streamBitrate
                    _OGG.UseAsyncQueue = True


                    ' Ogg streams go only to Icecast. Types 0 and 1 show a message and leave XCast
                    ' as Nothing, so the refresh, title updates and the status-cell click all skip
                    ' the entry.
                    Select Case EncoderList.Item(EncoderID).serverType
                        Case 0
                            MessageBox.Show(Me, "OGG is IceCast only!")

                        Case 1
                            MessageBox.Show(Me, "OGG is IceCast only!")
                        Case 2
                            Dim ic As New ICEcast(_OGG)
                            ic.ServerAddress = EncoderList.Item(EncoderID).serverIP
                            ic.ServerPort = EncoderList.Item(EncoderID).serverPort
                            ic.Password = EncoderList.Item(EncoderID).serverPass
                            ic.PublicFlag = EncoderList.Item(EncoderID).IsPublic
                            If EncoderList.Item(EncoderID).AutoTitleOn = False Then
                                ic.SongTitle = EncoderList.Item(EncoderID).AutoTitle
                            Else
                                ic.SongTitle = StationSlogan
                            End If
                            ic.SongUrl = EncoderList.Item(EncoderID).streamURL
                            ic.StreamGenre = EncoderList.Item(EncoderID).streamGenre
                            ic.StreamUrl = EncoderList.Item(EncoderID).streamURL
                            ic.StreamName = StationName
                            ic.StreamDescription = StationSlogan
                            ic.MountPoint = EncoderList.Item(EncoderID).mountPoint
                            EncoderList.Item(EncoderID).XCast = New BroadCast(ic)

                            If EncoderList.Item(EncoderID).reConnect > 0 Then
                                EncoderList.Item(EncoderID).XCast.AutoReconnect = True
                                EncoderList.Item(EncoderID).XCast.ReconnectTimeout = EncoderList.Item(EncoderID).reConnect
                            Else
                                EncoderList.Item(EncoderID).XCast.AutoReconnect = False
                            End If

                            AddHandler EncoderList.Item(EncoderID).XCast.Notification, AddressOf OnBroadCast_Notification
                            If EncoderList.Item(EncoderID).XCast.AutoConnect Then
                                dtEncoders.Rows.Item(EncoderID).Cells(3).Value = My.Resources.online
                            End If
                            _OGG = Nothing
                            ic = Nothing
                    End Select

                Case "Opus"

                    Dim _OPUS As New EncoderOPUS(MyHost.MainMixerHandle)
                    _OPUS.EncoderDirectory = encLocation
                    _OPUS.InputFile = Nothing
                    _OPUS.OutputFile = Nothing
                    _OPUS.OPUS_Bitrate = EncoderList.Item(EncoderID).streamBitrate
                    ' Complexity 10, music mode and stereo downmix are fixed; only the bitrate
                    ' comes from the entry.
                    _OPUS.OPUS_Complexity = 10
                    _OPUS.OPUS_Mode = EncoderOPUS.OPUSMode.Music
                    _OPUS.OPUS_Downmix = EncoderOPUS.OPUSDownmix.Stereo
                    _OPUS.UseAsyncQueue = True

                    ' As with Ogg, SHOUTcast types only show a message and create no BroadCast;
                    ' type 2 repeats the Icecast setup with the Opus encoder.
                    Select Case EncoderList.Item(EncoderID).serverType
                        Case 0
                            MessageBox.Show(Me, "Opus is IceCast only!")

                        Case 1
                            MessageBox.Show(Me, "Opus is IceCast only!")
                        Case 2
                            Dim ic As New ICEcast(_OPUS)
                            ic.ServerAddress = EncoderList.Item(EncoderID).serverIP
                            ic.ServerPort = EncoderList.Item(EncoderID).serverPort
                            ic.Password = EncoderList.Item(EncoderID).serverPass
                            ic.PublicFlag = EncoderList.Item(EncoderID).IsPublic
                            If EncoderList.Item(EncoderID).AutoTitleOn = False Then
                                ic.SongTitle = EncoderList.Item(EncoderID).AutoTitle
                            Else
                                ic.SongTitle = StationSlogan
                            End If
                            ic.SongUrl = EncoderList.Item(EncoderID).streamURL
                            ic.StreamGenre = EncoderList.Item(EncoderID).streamGenre
                            ic.StreamUrl = EncoderList.Item(EncoderID).streamURL
                            ic.StreamName = StationName
                            ic.StreamDescription = StationSlogan
                            ic.MountPoint = EncoderList.Item(EncoderID).mountPoint
                            EncoderList.Item(EncoderID).XCast = New BroadCast(ic)

                            If EncoderList.Item(EncoderID).reConnect > 0 Then
                                EncoderList.Item(EncoderID).XCast.AutoReconnect = True
                                EncoderList.Item(EncoderID).XCast.ReconnectTimeout = EncoderList.Item(EncoderID).reConnect
                            Else
                                EncoderList.Item(EncoderID).XCast.AutoReconnect = False
                            End If

                            AddHandler EncoderList.Item(EncoderID).XCast.Notification, AddressOf OnBroadCast_Notification
                            If EncoderList.Item(EncoderID).XCast.AutoConnect Then
                                dtEncoders.Rows.Item(EncoderID).Cells(3).Value = My.Resources.online
                            End If
                            _OPUS = Nothing
                            ic = Nothing
                    End Select


            End Select

        End If
    End Sub

    ''' <summary>
    ''' Timer1 drives the periodic refresh, so listener counts update even when no BroadCast raises
    ''' a notification.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        OnBroadCast_Notification(Me, Nothing)
    End Sub


    ''' <summary>
    ''' Closing is cancelled and the form is only hidden. The instance and every BroadCast
    ''' subscription to its handler survive, so encoders keep streaming and the panel can be shown
    ''' again; Active drops to False.
    ''' </summary>
    Private Sub EncoderControl_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        e.Cancel = True
        Me.Hide()
        Active = False
    End Sub
End Class
