''' <summary>
''' The Add/Edit dialog of one encoder entry. LoadEncoder is the list index of the entry to edit,
''' -1 for a new entry.
''' </summary>
Public Class FormEncoderDetails

    ''' <summary>
    ''' The encoder window whose LoadEncoders is called after each save, so its rows show the
    ''' changed list.
    ''' </summary>
    Private ReadOnly _owner As EncoderControl
    ''' <summary>
    ''' Set before the form is shown, because the Load handler reads it; any value above -1 must be
    ''' a valid index into EncoderList.
    ''' </summary>
    Public LoadEncoder As Integer = -1

    Public Sub New(ByVal owner As EncoderControl)
        InitializeComponent()
        _owner = owner
    End Sub

    Private Sub FormEncoderDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim entry As ClassEncoder
        ' A new entry starts from the ClassEncoder defaults: enabled, stream ID 1, "MP3 Lame" and
        ' "128".
        If LoadEncoder > -1 Then
            entry = EncoderList.Item(LoadEncoder)
        Else
            entry = New ClassEncoder
        End If
        txtName.Text = entry.Name
        cbEncoder.SelectedItem = entry.streamEncoder
        cbBitrate.Text = entry.streamBitrate
        ' The combo's item order must match the serverType numbers (0 SHOUTcast, 1 SHOUTcast v2, 2
        ' Icecast), because both directions use the index.
        cbServerType.SelectedIndex = entry.serverType
        txtServerIP.Text = entry.serverIP
        ' A NumericUpDown throws when Value lies outside its Minimum and Maximum; a new entry
        ' brings port 0 and reConnect 0.
        numServerPort.Value = entry.serverPort
        txtServerPass.Text = entry.serverPass
        numStreamID.Value = entry.streamID
        txtMountPoint.Text = entry.mountPoint
        txtGenre.Text = entry.streamGenre
        txtURL.Text = entry.streamURL
        txtIRC.Text = entry.streamIRC
        txtICQ.Text = entry.streamICQ
        txtAIM.Text = entry.streamAIM
        txtAutoTitle.Text = entry.AutoTitle
        numReconnect.Value = entry.reConnect
        chkEnabled.Checked = entry.IsEnabled
        chkPublic.Checked = entry.IsPublic
        chkAutoTitleOn.Checked = entry.AutoTitleOn
    End Sub

    ''' <summary>
    ''' An edited entry is updated in place, so its running XCast stays. The list is then saved
    ''' and the owner's rows are rebuilt.
    ''' </summary>
    Private Sub butSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSave.Click
        Dim entry As ClassEncoder
        If LoadEncoder > -1 Then
            entry = EncoderList.Item(LoadEncoder)
        Else
            ' The entry is added first and filled afterwards; the list holds the same object, so
            ' it gets the values too and ends up last in the list.
            entry = New ClassEncoder
            EncoderList.Add(entry)
        End If
        entry.Name = txtName.Text
        entry.streamEncoder = cbEncoder.Text
        entry.streamBitrate = cbBitrate.Text
        entry.serverType = cbServerType.SelectedIndex
        entry.serverIP = txtServerIP.Text
        entry.serverPort = CInt(numServerPort.Value)
        entry.serverPass = txtServerPass.Text
        entry.streamID = CInt(numStreamID.Value)
        entry.mountPoint = txtMountPoint.Text
        entry.streamGenre = txtGenre.Text
        entry.streamURL = txtURL.Text
        entry.streamIRC = txtIRC.Text
        entry.streamICQ = txtICQ.Text
        entry.streamAIM = txtAIM.Text
        entry.AutoTitle = txtAutoTitle.Text
        entry.reConnect = CInt(numReconnect.Value)
        entry.IsEnabled = chkEnabled.Checked
        entry.IsPublic = chkPublic.Checked
        entry.AutoTitleOn = chkAutoTitleOn.Checked
        ' The whole list is written, not just this entry.
        ClassUtils.SaveEncodersList(EncoderList, "Plugin_Encoders_List.xml")
        _owner.LoadEncoders()
        Close()
    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        ' Nothing was added to EncoderList yet, so closing here leaves the list unchanged.
        Close()
    End Sub
End Class
