''' <summary>
''' Builds and holds the program's connection settings at start-up, backed by one XML file in a
''' per-user or shared settings folder. The constructor resolves folders, defines the connection,
''' add-in and signature tables in the shared dataset, and then fills the connections from the
''' settings file, a legacy connections file in Documents, or one default row. The first connection
''' row then sets host, protocol and channel. Later changes go through the properties, but only
''' SignatureFolder and SaveToFile write the dataset back. CheckConfig shows the setup dialog only
''' when nothing counted as configured.
''' </summary>
Public Class RSConfiguration

    ''' <summary>
    ''' The constructor overwrites this default, first from the install-folder check and then from
    ''' the first connection row.
    ''' </summary>
    Private dataServiceHost As String = "localhost"
    Private dataProtocol As String
    Private dataChannel As String = ""
    Private addInModules As New ArrayList()
    Private url As String = ""
    Private webPassword As String = ""
    Private serviceVersion As String = ""
    ''' <summary>
    ''' Set True when settings come from the file, the legacy import or a local default row;
    ''' CheckConfig then skips the dialog.
    ''' </summary>
    Private isConfig As Boolean = False
    Private config As System.Configuration.Configuration
    Private currentAddInsList As New ArrayList
    Private useConnectionTable As Boolean = False
    Private configFilename As String = ""
    Public Sub New()
        Try
            RRdata.configFoldername = GetConfigFolder()
        Catch ex As Exception
            MessageBox.Show("Error moving config file")
        End Try
        ' The trailing backslash lets later checks append subfolder names directly.
        RRdata.programFolder = My.Computer.FileSystem.SpecialDirectories.ProgramFiles + "\"
        Try
            RRdata.sMyDocs = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        Catch ex As Exception
            RRdata.sMyDocs = ""
        End Try

        ' If either local service folder exists under Program Files, the default host is
        ' "localhost". Otherwise it is empty, which marks a network setup whose address is still
        ' unknown.
        If IO.Directory.Exists(RRdata.programFolder + "EVRORO\GarteLix") Or
            IO.Directory.Exists(RRdata.programFolder + "EVRORO\RSDBService2") Then
            dataServiceHost = "localhost"
        Else
            dataServiceHost = ""
        End If
        ' The columns must exist before any read, because the legacy import clones this schema and
        ' ReadXml fills these tables.
        CreateConfigTables()

        ' The folder may be missing on first run; creating it lets the first save and the
        ' Signatures subfolder succeed.
        If Not IO.Directory.Exists(RRdata.configFoldername) Then
            IO.Directory.CreateDirectory(RRdata.configFoldername)
        End If
        configFilename = RRdata.configFoldername + "RSConfiguration.xml"
        If Not IO.Directory.Exists(RRdata.configFoldername + "Signatures") Then
            IO.Directory.CreateDirectory(RRdata.configFoldername + "Signatures")
        End If

        Dim newrow As DataRow
        Dim firstrow As DataRow = Nothing

        Try
            If Not IO.File.Exists(configFilename) Then
                ReadFromLegacyTable()
                If RRdata.connectionTable.Rows.Count = 0 Then
                    ' The default protocol follows the current culture. For example, "en-GB" gives
                    ' "en" and so IPC, while "fr-FR" gives "fr" and so TCP. The network row below
                    ' always uses TCP.
                    If System.Threading.Thread.CurrentThread.CurrentCulture.TwoLetterISOLanguageName.ToLower = "en" Then
                        dataProtocol = "IPC"
                    Else
                        dataProtocol = "TCP"
                    End If
                    newrow = RRdata.connectionTable.NewRow()

                    ' A local row is complete, so isConfig becomes True. The network row has an
                    ' empty Connection and leaves isConfig False, so CheckConfig will show the
                    ' dialog.
                    If dataServiceHost.ToLower = "localhost" Then
                        newrow("Name") = "Local"
                        newrow("Connection") = "localhost"
                        newrow("Protocol") = dataProtocol
                        newrow("ChannelNo") = "19999"
                        isConfig = True
                    Else
                        newrow("Name") = "LocalNetwork"
                        newrow("Connection") = ""
                        newrow("Protocol") = "TCP"
                        newrow("ChannelNo") = "19999"
                        isConfig = False
                    End If
                    RRdata.connectionTable.Rows.Add(newrow)
                    firstrow = newrow

                    ' Only this default-row branch saves; rows imported from the legacy file reach
                    ' the settings file at a later SaveToFile.
                    SaveToFile()
                Else
                    firstrow = RRdata.connectionTable.Rows(0)
                    isConfig = True
                End If
            Else
                ' Rows load in file order, so row 0 is the first saved connection.
                RRdata.dsConfiguration.ReadXml(configFilename)
                If RRdata.connectionTable.Rows.Count = 0 Then
                    firstrow = Nothing
                Else
                    firstrow = RRdata.connectionTable.Rows(0)
                End If
                isConfig = True
            End If
        Catch ex As Exception
            ' Any failure in loading, importing or first save lands here. The settings file, or
            ' failing that the legacy list, is deleted and the process ends, so the next start
            ' rebuilds it from the legacy list or from defaults.
            If IO.File.Exists(configFilename) Then
                IO.File.Delete(configFilename)
            ElseIf IO.File.Exists(RRdata.connectionsfile) Then
                IO.File.Delete(RRdata.connectionsfile)
            End If
            MessageBox.Show("RS connections data file is corrupt. RS will close. Please re-open.")
            End
        End Try
        ' UseConnectTable starts True only with two or more rows; a single row leaves it False.
        If RRdata.connectionTable.Rows.Count > 1 Then useConnectionTable = True
        ' firstrow stays Nothing when an existing file has no connections. The host then keeps
        ' the folder-based value, the protocol stays
        ' Nothing and the channel stays empty.
        If firstrow IsNot Nothing Then
            dataServiceHost = firstrow("Connection").ToString
            dataProtocol = firstrow("Protocol").ToString
            dataChannel = firstrow("ChannelNo").ToString
        End If
    End Sub
    ''' <summary>
    ''' get appropriate folder for config file. Use the User app data folder if it exists,
    ''' else the Common app data folder if it exists, else the User app data folder
    ''' </summary>
    ''' <returns></returns>
    Public Function GetConfigFolder() As String
        ' The folders are checked in order. If only the shared folder exists, it is returned; if
        ' neither exists, the user path is returned and the constructor creates it.
        If IO.Directory.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Recruitstudio\") Then
            Return System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Recruitstudio\"
        End If
        If IO.Directory.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Recruitstudio\") Then
            Return System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Recruitstudio\"
        End If
        Return System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Recruitstudio\"
    End Function
    Private Sub CreateConfigTables()
        Dim col As DataColumn
        col = New DataColumn()
        ' Every column is a string, so ChannelNo "19999" is stored as text.
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "Name"
        RRdata.connectionTable.Columns.Add(col)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "Connection"
        RRdata.connectionTable.Columns.Add(col)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "Protocol"
        RRdata.connectionTable.Columns.Add(col)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "ChannelNo"
        RRdata.connectionTable.Columns.Add(col)
        RRdata.dsConfiguration.Tables.Add(RRdata.connectionTable)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "Name"
        RRdata.dtAddIns.Columns.Add(col)
        ' The dataset now holds three tables, and SaveToFile writes all of them into one file.
        RRdata.dsConfiguration.Tables.Add(RRdata.dtAddIns)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "SignatureFolder"
        RRdata.dtOutlook.Columns.Add(col)
        RRdata.dsConfiguration.Tables.Add(RRdata.dtOutlook)
    End Sub
    Private Sub ReadFromLegacyTable()
        ' Clone copies the columns but no rows, so the legacy file is read with the same
        ' four-column schema. Values are then copied by position in Name, Connection, Protocol,
        ' ChannelNo order.
        Dim tempdt As DataTable = RRdata.connectionTable.Clone
        ' The path is stored even when the file is absent, so the constructor's error handler can
        ' test and delete it.
        RRdata.connectionsfile = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\RSConnections\Connections.xml"
        If IO.File.Exists(RRdata.connectionsfile) Then
            tempdt.ReadXml(RRdata.connectionsfile)
            For Each row As DataRow In tempdt.Rows
                Dim newrow As DataRow = RRdata.connectionTable.NewRow
                newrow(0) = row(0)
                newrow(1) = row(1)
                newrow(2) = row(2)
                newrow(3) = row(3)
                RRdata.connectionTable.Rows.Add(newrow)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Save system parameters to file
    ''' </summary>
    Public Sub SaveToFile()
        RRdata.dsConfiguration.WriteXml(configFilename)
    End Sub
    Public Sub ClearConfigFolder()
        ' Clear empties every table but keeps the columns. The file becomes an empty dataset,
        ' while fields such as the host keep their values.
        RRdata.dsConfiguration.Clear()
        RRdata.dsConfiguration.WriteXml(configFilename)
    End Sub
    ''' <summary>
    ''' The dialog is skipped if the settings are configured or GarteLix is installed locally.
    ''' </summary>
    Public Sub CheckConfig()
        If isConfig Then Exit Sub
        If IO.Directory.Exists(RRdata.programFolder + "EVRORO\GarteLix") Then Exit Sub
        ' A modal form is not disposed when ShowDialog returns, so it is disposed explicitly.
        Dim dialogbox As New Configure2(False)
        dialogbox.ShowDialog()
        dialogbox.Dispose()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Setters on these properties change only the fields; neither the connection table nor the
    ''' file is updated.
    ''' </summary>
    Public Property DataService() As String
        Get
            Return dataServiceHost
        End Get
        Set(ByVal Value As String)
            dataServiceHost = Value
        End Set
    End Property
    Public Property Protocol() As String
        Get
            Return dataProtocol
        End Get
        Set(ByVal Value As String)
            dataProtocol = Value
        End Set
    End Property
    Public Property Channel() As String
        Get
            Return dataChannel
        End Get
        Set(ByVal Value As String)
            dataChannel = Value
        End Set
    End Property
    Public Property DataServiceVersion() As String
        Get
            Return serviceVersion
        End Get
        Set(ByVal Value As String)
            serviceVersion = Value
        End Set
    End Property
    Public Property IsConfigured() As Boolean
        Get
            Return isConfig
        End Get
        Set(ByVal Value As Boolean)
            isConfig = Value
        End Set
    End Property
    Public Property UseConnectTable() As Boolean
        Get
            Return useConnectionTable
        End Get
        Set(ByVal Value As Boolean)
            useConnectionTable = Value
        End Set
    End Property
    Public Property SignatureFolder As String
        Get
            ' Only row 0 is used, and an empty string is returned when no folder has been set.
            If RRdata.dtOutlook.Rows.Count = 0 Then Return ""
            Return RRdata.dtOutlook.Rows(0).Item(0)
        End Get
        Set(sfolder As String)
            ' The setter either adds the single row or overwrites it, then saves the whole dataset
            ' at once.
            Dim newrow As DataRow
            If RRdata.dtOutlook.Rows.Count = 0 Then
                newrow = RRdata.dtOutlook.NewRow
                newrow(0) = sfolder
                newrow.EndEdit()
                RRdata.dtOutlook.Rows.Add(newrow)
            Else
                RRdata.dtOutlook.Rows(0).Item(0) = sfolder
                RRdata.dtOutlook.Rows(0).EndEdit()
            End If

            SaveToFile()
        End Set
    End Property
    Public ReadOnly Property DataFolder As String
        Get
            ' The value ends with a backslash, because GetConfigFolder returns it that way.
            Return RRdata.configFoldername
        End Get
    End Property
    Public Function IsAdded(ByVal item As String) As Boolean
        ' Apostrophes are doubled so the Select filter stays one quoted literal; for example,
        ' O'Neil becomes 'O''Neil'. Nothing is searched as an empty name.
        Dim rows() As DataRow = RRdata.dtAddIns.Select(String.Format("Name = '{0}'", If(item, "").Replace("'", "''")))
        Return (rows.Length > 0)
    End Function
    Public Sub AddModule(ByVal item As String)
        ' Duplicates are skipped using the table's comparison, which is case-insensitive by
        ' default, so "Tools" and "tools" count as the same. The new row is not saved here.
        If Not IsAdded(item) Then
            Dim newrow As DataRow = RRdata.dtAddIns.NewRow
            newrow(0) = item
            RRdata.dtAddIns.Rows.Add(newrow)
        End If
    End Sub
End Class
