' Browses Windows Management Instrumentation data in two steps. Choosing a category in ListView2
' fills ComboBox_Podkategorije with class-name suffixes, and choosing a suffix makes InsertInfo
' query "Win32_" plus that suffix and rebuild ListView1, with one group per returned object and
' one row per property. The long loops call DoEvents so the Nalaganje progress form can repaint,
' and they share the Ustavi flag, which InsertInfo checks to stop early. Button1 writes ListView1
' to a text file and relies on each group's rows sitting next to each other in insertion order. At
' load a BackgroundWorker downloads a version file; its completion handler, back on the UI thread,
' compares the first line with the running version and extends the window title when the listed
' version is newer.
Imports System.Management
Imports System.Drawing
Imports System.IO
Imports Microsoft.Win32

Public Class Form1
    ''' <summary>
    ''' Stop flag shared by InsertInfo and Button1_Click. Both reset it to False before they start.
    ''' InsertInfo checks it before each object and before each property and leaves its loops once
    ''' it is True.
    ''' </summary>
    Public Ustavi As Boolean = False
    ''' <summary>
    ''' Address handed to the shell when ToolStripStatusLabel4 is clicked.
    ''' </summary>
    Public KAM_URL As String = "http://www.sysprobe.example/app_watch.php"
    ''' <summary>
    ''' Base folder for the update check. BackgroundWorker_Verzija_DoWork appends the file name
    ''' directly with no separator, so this value has to end with a slash. It is declared without
    ''' As, so its type is Object holding a String.
    ''' </summary>
    Public Prog_Download_URL = "http://www.sysprobe.example/download/ksi/"
    ''' <summary>
    ''' First line of the downloaded version file. It is written on the worker thread and read only
    ''' in RunWorkerCompleted, after DoWork has returned. It stays empty when the download or read
    ''' fails.
    ''' </summary>
    Public Verzija_na_Voljo As String = ""
    Public Trenutna_Verzija = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build
    ''' <summary>
    ''' Base window title. The update check builds its notice from this text rather than from
    ''' Me.Text, so the notice is always added to the plain title.
    ''' </summary>
    Public Standardni_Naslov As String = "Kiwi System Info " & Trenutna_Verzija


    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Standardni_Naslov
        ' Starts the update check straight away. It runs alongside the first WMI query below and
        ' changes nothing on the form until RunWorkerCompleted runs on the UI thread.
        BackgroundWorker_Verzija.RunWorkerAsync()
        ' Selecting the first category raises ListView2_SelectedIndexChanged, which fills the
        ' combo with the hardware class names. The next line needs that list to already contain
        ' "Processor", so these two lines must stay in this order.
        ListView2.Items(0).Selected = True
        ' Choosing an item in the list raises ComboBox_Podkategorije_SelectedIndexChanged, so the
        ' form opens with the processor query already loaded.
        ComboBox_Podkategorije.SelectedItem = "Processor"

    End Sub

    ''' <summary>
    ''' Every change of the chosen class rebuilds ListView1 from a fresh query, and the selected
    ''' text becomes the suffix of the WMI class name.
    ''' </summary>
    Private Sub ComboBox_Podkategorije_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_Podkategorije.SelectedIndexChanged
        InsertInfo(ComboBox_Podkategorije.SelectedItem.ToString, ListView1, CheckBox_Not_Notning.Checked)
    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        ' Stretches the value column to fill what the name column leaves, less 21 pixels. For
        ' example, a 600-pixel list with a 200-pixel first column gives a 379-pixel second column.
        ListView1.Columns(1).Width = ListView1.Width - ListView1.Columns(0).Width - 21
    End Sub

    ''' <summary>
    ''' Runs "select * from Win32_" &amp; Kljuc and lists the results in Seznam. Each returned
    ''' object becomes one group, and each of its properties becomes one row, with the name in the
    ''' first column and the value text in the second. Progress goes to the Nalaganje form, and the
    ''' final group and property counts go to the status bar.
    ''' </summary>
    Sub InsertInfo(ByVal Kljuc As String, ByVal Seznam As System.Windows.Forms.ListView, ByVal Ne_Prikazi_Null As Boolean)


        Seznam.Items.Clear()
        ' Groups are cleared along with the items, so groups from the previously shown class do
        ' not stay in the collection.
        Seznam.Groups.Clear()
        Ustavi = False
        ' d is the number of objects the query returns, i counts objects processed so far (the
        ' groups), and o counts properties visited.
        Dim d As Integer = 0
        Dim i As Integer = 0
        Dim o As Integer = 0
        ToolStripStatusLabel1.Text = "Groups: " & 0
        ToolStripStatusLabel2.Text = "Entries: " & 0
        Nalaganje.Label1.Text = "Getting count. This can take a while..."
        Nalaganje.Show()
        ' DoEvents lets the progress form paint its label before the count below blocks the UI
        ' thread.
        My.Application.DoEvents()
        ' "Processor" becomes the query for Win32_Processor. A suffix that names no class makes
        ' Get throw, and the Catch at the end reports it.
        Dim searcher As New _
        ManagementObjectSearcher( _
            "select * from Win32_" & Kljuc)
        ' NumericUpDown1 gives the timeout in seconds; this TimeSpan overload takes days, hours,
        ' minutes and seconds. Convert.ToInt32 rounds a fraction to the nearest whole number, with
        ' halves going to the even one, so 2.5 gives 2 seconds.
        Dim cas As New System.TimeSpan(0, 0, 0, Convert.ToInt32(NumericUpDown1.Value))
        searcher.Options.Timeout = cas
        Try
            ' This Get runs the query only to count the results. The loop below calls Get again,
            ' so the query runs twice, and the count shown can differ from the number of objects
            ' the loop actually sees.
            d = searcher.Get().Count
            Nalaganje.ProgressBar1.Maximum = d
            My.Application.DoEvents()
            Dim group As ListViewGroup
            ' Each object is handled completely, with its group and all its rows, before the next
            ' one starts. This keeps every group's rows next to each other in Seznam.Items, which
            ' the export in Button1_Click depends on.
            For Each queryObj As ManagementObject In searcher.Get()
                ' Exit Try leaves both loops at once and carries on after End Try. The status bar
                ' and Button1 are then still set, using the partial counts.
                If Ustavi = True Then Exit Try
                i += 1
                ' The bar is moved only while i is below the maximum, so it never goes past its
                ' range. With d = 3, i = 1 and 2 set the value and i = 3 leaves it at 2.
                If Nalaganje.ProgressBar1.Maximum > i Then Nalaganje.ProgressBar1.Value = i
                Nalaganje.Label1.Text = "Loading...  [Group: " & i & "/" & d & "]"
                My.Application.DoEvents()
                Try
                    ' The key adds the running index, so two objects with the same Name still get
                    ' separate groups; the header shows the bare Name. If the class has no Name
                    ' property or its value is Nothing, the lookup or ToString throws, and the
                    ' Catch falls back to the object's own text.
                    group = Seznam.Groups.Add(queryObj("Name").ToString & "_" & i, queryObj("Name").ToString)
                Catch ex As Exception
                    group = Seznam.Groups.Add(queryObj.ToString, queryObj.ToString)
                End Try
                ' An object with no properties shows a message and returns at once. The remaining
                ' objects, the status bar update and the disposal of Nalaganje further down are
                ' all skipped.
                If queryObj.Properties.Count <= 0 Then
                    MessageBox.Show("No Information available", "No Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                For Each myProperty As PropertyData In queryObj.Properties
                    If Ustavi = True Then Exit Try
                    o += 1
                    ' Creating the item with the group places the row under the current object's
                    ' header.
                    Dim NABOR As New ListViewItem(group)

                    ' Not binds more loosely than Mod and =, so this reads as Not ((Count Mod 2) =
                    ' 0). The colour depends on how many rows are already listed, counted across
                    ' all groups: the first row (count 0) is Beige and the second (count 1) is
                    ' Bisque. Hidden properties never add rows, so the alternation follows only
                    ' the visible rows.
                    If (Not (Seznam.Items.Count) Mod 2 = 0) Then
                        NABOR.BackColor = Color.Bisque
                    Else
                        NABOR.BackColor = Color.Beige
                    End If
                    'Ime lastnosti se izpiše takoj!
                    NABOR.Text = myProperty.Name
                    'Nato še podatke lastnosti
                    If (Not myProperty.Value Is Nothing) Then
                        ' An empty string takes the same path as a Nothing value, so it either
                        ' shows the placeholder text or is hidden.
                        If myProperty.Value.ToString = "" Then
                            GoTo DEJ_IZPIT_NOKO_PREDNO
                        End If
                        ' The value is sorted by its run-time type name. Only the three array
                        ' types below are joined element by element.
                        Dim valueTypeName As String = myProperty.Value.GetType.ToString

                        If valueTypeName = "System.String[]" Then

                            Dim joined As String = ""

                            ' Each element gets a trailing space, so {"a", "b"} shows as "a b ".
                            For Each element As String In myProperty.Value
                                joined &= element & " "
                            Next
                            NABOR.SubItems.Add(joined)
                        ElseIf valueTypeName = "System.UInt16[]" Then

                            Dim joined As String = ""
                            ' Numbers are joined as decimal text with a trailing space each, so
                            ' {1, 2} becomes "1 2 ". The byte branch below works the same way.
                            For Each element As UInt16 In myProperty.Value
                                joined &= Convert.ToString(element) & " "
                            Next
                            NABOR.SubItems.Add(joined)
                        ElseIf valueTypeName = "System.Byte[]" Then
                            Dim joined As String = ""
                            For Each element As Byte In myProperty.Value
                                joined &= Convert.ToString(element) & " "
                            Next
                            NABOR.SubItems.Add(joined)
                        Else
                            ' Scalars show their own text. An array of any type other than the
                            ' three above shows its type name, such as "System.UInt32[]", because
                            ' that is what an array's ToString returns.
                            NABOR.SubItems.Add(myProperty.Value.ToString)
                        End If

SEM_ICEL:
                    Else
DEJ_IZPIT_NOKO_PREDNO:
                        ' The hide option is read from the checkbox as each property is handled,
                        ' for both Nothing values and empty ones.
                        If CheckBox_Not_Notning.Checked = False Then
                            ' Every row added to Seznam has a second column, either the value or
                            ' this text. ListView1_SelectedIndexChanged relies on that when it
                            ' reads SubItems(1).
                            NABOR.SubItems.Add("No Information available")
                        Else
                            ' "Hide items with no values" jumps past the Add, so the property gets
                            ' no row, but it has already been counted in o.
                            GoTo JST_MOJ
                        End If
                    End If
ZAKLJUCEK:
                    ' Rows that have a value and rows that show the placeholder both reach this
                    ' line. Hidden ones jump past it.
                    Seznam.Items.Add(NABOR)
JST_MOJ:
                Next myProperty
            Next queryObj
        Catch ex As Exception
            ' Any failure during the query or the listing lands here. That includes an unknown
            ' class, an access error and the timeout set above. Rows already added stay in the
            ' list.
            MessageBox.Show("Can't get data on this OS: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        ' The export button is enabled only when there is at least one row to write.
        If ListView1.Items.Count > 0 Then
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
        ' Disposing the default instance closes the progress window. The next use of Nalaganje
        ' creates a fresh form, which is why both InsertInfo and Button1_Click can call Show
        ' again.
        Nalaganje.Dispose()
        ToolStripStatusLabel1.Text = "Groups: " & i
        ' o also counts properties whose rows were hidden, so with the hide option on this can be
        ' larger than the number of rows shown.
        ToolStripStatusLabel2.Text = "Entries: " & o
        searcher.Dispose()
        ListView1.Focus()
    End Sub

    ''' <summary>
    ''' Fills ComboBox_Podkategorije with the class suffixes for the chosen category; positions 0 to
    ''' 7 each have a fixed list. A suffix can appear under more than one category. Filling the list
    ''' does not run a query by itself; InsertInfo runs only when the combo selection changes.
    ''' </summary>
    Private Sub ListView2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView2.SelectedIndexChanged
        ' Changing the selection in a ListView raises this event for the deselection as well, and
        ' at that moment nothing is selected.
        If ListView2.SelectedIndices.Count = 0 Then
            Exit Sub
        End If
        With ComboBox_Podkategorije
            ' Position 8 keeps the current list, so the combo still shows the previous category
            ' while Oprog is open.
            If ListView2.SelectedIndices(0) <> 8 Then .Items.Clear()
            Select Case ListView2.SelectedIndices(0)
                Case 0
                    .Items.Add("1394Controller")
                    .Items.Add("1394ControllerDevice")
                    .Items.Add("BaseBoard")
                    .Items.Add("Battery")
                    .Items.Add("BIOS")
                    .Items.Add("Bus")
                    .Items.Add("CDROMDrive")
                    .Items.Add("CIMLogicalDeviceCIMDataFile")
                    .Items.Add("DeviceBus")
                    .Items.Add("DeviceMemoryAddress")
                    .Items.Add("DeviceSettings")
                    .Items.Add("DisplayConfiguration")
                    .Items.Add("DisplayControllerConfiguration")
                    .Items.Add("DMAChannel")
                    .Items.Add("DriverVXD")
                    .Items.Add("FloppyController")
                    .Items.Add("FloppyDrive")
                    .Items.Add("HeatPipe")
                    .Items.Add("IDEController")
                    .Items.Add("IDEControllerDevice")
                    .Items.Add("InfraredDevice")
                    .Items.Add("IRQResource")
                    .Items.Add("Keyboard")
                    .Items.Add("MotherboardDevice")
                    .Items.Add("OnBoardDevice")
                    .Items.Add("PCMCIAController")
                    .Items.Add("PNPAllocatedResource")
                    .Items.Add("PnPDevice")
                    .Items.Add("PnPEntity")
                    .Items.Add("PointingDevice")
                    .Items.Add("PortableBattery")
                    .Items.Add("PortConnector")
                    .Items.Add("PortResource")
                    .Items.Add("POTSModem")
                    .Items.Add("POTSModemToSerialPort")
                    .Items.Add("PowerManagementEvent")
                    .Items.Add("Printer")
                    .Items.Add("PrinterConfiguration")
                    .Items.Add("PrinterController")
                    .Items.Add("PrinterDriverDll")
                    .Items.Add("PrinterSetting")
                    .Items.Add("PrinterShare")
                    .Items.Add("PrintJob")
                    .Items.Add("Processor")
                    .Items.Add("SCSIController")
                    .Items.Add("SCSIControllerDevice")
                    .Items.Add("SerialPort")
                    .Items.Add("SerialPortConfiguration")
                    .Items.Add("SerialPortSetting")
                    .Items.Add("SMBIOSMemory")
                    .Items.Add("SoundDevice")
                    .Items.Add("TemperatureProbe")
                    .Items.Add("USBController")
                    .Items.Add("USBControllerDevice")
                    .Items.Add("VideoConfiguration")
                    .Items.Add("VideoController")
                    .Items.Add("VideoSettings")
                    .Items.Add("VoltageProbe")

                Case 1
                    .Items.Add("DiskDrive")
                    .Items.Add("DiskDriveToDiskPartition")
                    .Items.Add("DiskPartition")
                    .Items.Add("LogicalDisk")
                    .Items.Add("LogicalDiskRootDirectory")
                    .Items.Add("LogicalDiskToPartition")
                    .Items.Add("LogicalFileAccess")
                    .Items.Add("LogicalFileAuditing")
                    .Items.Add("LogicalFileGroup")
                    .Items.Add("LogicalFileOwner")
                    .Items.Add("LogicalFileSecuritySetting")
                    .Items.Add("TapeDrive")

                Case 2
                    .Items.Add("CacheMemory")
                    .Items.Add("MemoryArray")
                    .Items.Add("MemoryArrayLocation")
                    .Items.Add("MemoryDevice")
                    .Items.Add("MemoryDeviceArray")
                    .Items.Add("MemoryDeviceLocation")
                    .Items.Add("AssociatedProcessorMemory")
                    .Items.Add("DeviceMemoryAddress")
                    .Items.Add("LogicalMemoryConfiguration")
                    .Items.Add("PerfRawData_PerfOS_Memory")
                    .Items.Add("PhysicalMemory")
                    .Items.Add("PhysicalMemoryArray")
                    .Items.Add("PhysicalMemoryLocation")
                    .Items.Add("SMBIOSMemory")
                    .Items.Add("SystemLogicalMemoryConfiguration")
                    .Items.Add("SystemMemoryResource")

                Case 3
                    .Items.Add("ACE")
                    .Items.Add("ActionCheck")
                    .Items.Add("AllocatedResource")
                    .Items.Add("ApplicationCommandLine")
                    .Items.Add("ApplicationService")
                    .Items.Add("ApplicationCommandLine")
                    .Items.Add("ApplicationService")
                    .Items.Add("Account")
                    .Items.Add("AccountSID")
                    .Items.Add("ACE")
                    .Items.Add("ActionCheck")
                    .Items.Add("AllocatedResource")
                    .Items.Add("AssociatedBattery")
                    .Items.Add("AssociatedProcessorMemory")
                    .Items.Add("Process")
                    .Items.Add("ProcessStartup")
                    .Items.Add("Product")
                    .Items.Add("ProductCheck")
                    .Items.Add("ProductResource")
                    .Items.Add("ProductSoftwareFeatures")
                    .Items.Add("ProgIDSpecification")
                    .Items.Add("ProgramGroup")
                    .Items.Add("ProgramGroupContents")
                    .Items.Add("ProgramGroupOrItem")
                    .Items.Add("Property")
                    .Items.Add("ProtocolBinding")
                    .Items.Add("PublishComponentAction")
                    .Items.Add("QuickFixEngineering")
                    .Items.Add("Refrigeration")
                    .Items.Add("Registry")
                    .Items.Add("RegistryAction")
                    .Items.Add("SystemAccount")
                    .Items.Add("SystemBIOS")
                    .Items.Add("SystemBootConfiguration")
                    .Items.Add("SystemDesktop")
                    .Items.Add("SystemDevices")
                    .Items.Add("SystemDriver")
                    .Items.Add("SystemDriverPNPEntity")
                    .Items.Add("SystemEnclosure")
                    .Items.Add("SystemLoadOrderGroups")
                    .Items.Add("SystemLogicalMemoryConfiguration")
                    .Items.Add("SystemMemoryResource")
                    .Items.Add("SystemOperatingSystem")
                    .Items.Add("SystemPartitions")
                    .Items.Add("SystemProcesses")
                    .Items.Add("SystemProgramGroups")
                    .Items.Add("SystemResources")
                    .Items.Add("SystemServices")
                    .Items.Add("SystemSetting")
                    .Items.Add("SystemSlot")
                    .Items.Add("SystemSystemDriver")
                    .Items.Add("SystemTimeZone")
                    .Items.Add("ComputerSystem")
                    .Items.Add("ComputerSystemProcessor")
                    .Items.Add("ComputerSystemProduct")
                    .Items.Add("Service")
                    .Items.Add("ServiceControl")
                    .Items.Add("ServiceSpecification")
                    .Items.Add("ServiceSpecificationService")
                Case 4
                    .Items.Add("NetworkAdapter")
                    .Items.Add("NetworkAdapterConfiguration")
                    .Items.Add("NetworkAdapterSetting")
                    .Items.Add("NetworkClient")
                    .Items.Add("NetworkConnection")
                    .Items.Add("NetworkLoginProfile")
                    .Items.Add("NetworkProtocol")
                    .Items.Add("PerfRawData_Tcpip_ICMP")
                    .Items.Add("PerfRawData_Tcpip_IP")
                    .Items.Add("PerfRawData_Tcpip_NBTConnection")
                    .Items.Add("PerfRawData_Tcpip_NetworkInterface")
                    .Items.Add("PerfRawData_Tcpip_TCP")
                    .Items.Add("PerfRawData_Tcpip_UDP")
                    .Items.Add("PerfRawData_W3SVC_WebService")
                    .Items.Add("SystemNetworkConnections")
                Case 5
                    .Items.Add("SystemUsers")
                    .Items.Add("Account")
                    .Items.Add("AccountSID")
                    .Items.Add("SecurityDescriptor")
                    .Items.Add("SecuritySetting")
                    .Items.Add("SecuritySettingAccess")
                    .Items.Add("SecuritySettingAuditing")
                    .Items.Add("SecuritySettingGroup")
                    .Items.Add("SecuritySettingOfLogicalFile")
                    .Items.Add("SecuritySettingOfLogicalShare")
                    .Items.Add("SecuritySettingOfObject")
                    .Items.Add("SecuritySettingOwner")
                    .Items.Add("NTEventlogFile")
                    .Items.Add("NTLogEvent")
                    .Items.Add("NTLogEventComputer")
                    .Items.Add("NTLogEventLog")
                    .Items.Add("NTLogEventUser")
                Case 6
                    .Items.Add("COMApplication")
                    .Items.Add("COMApplicationClasses")
                    .Items.Add("COMApplicationSettings")
                    .Items.Add("COMClass")
                    .Items.Add("ComClassAutoEmulator")
                    .Items.Add("ComClassEmulator")
                    .Items.Add("COMSetting")
                    .Items.Add("ODBCAttribute")
                    .Items.Add("ODBCDataSourceAttribute")
                    .Items.Add("ODBCDataSourceSpecification")
                    .Items.Add("ODBCDriverAttribute")
                    .Items.Add("ODBCDriverSoftwareElement")
                    .Items.Add("ODBCDriverSpecification")
                    .Items.Add("ODBCSourceAttribute")
                    .Items.Add("ODBCTranslatorSpecification")
                    .Items.Add("Perf")
                    .Items.Add("PerfRawData")
                    .Items.Add("PerfRawData_NETFramework_NETCLRExceptions")
                    .Items.Add("PerfRawData_NETFramework_NETCLRInterop")
                    .Items.Add("PerfRawData_NETFramework_NETCLRJit")
                    .Items.Add("PerfRawData_NETFramework_NETCLRLoading")
                    .Items.Add("PerfRawData_NETFramework_NETCLRLocksAndThreads")
                    .Items.Add("PerfRawData_NETFramework_NETCLRMemory")
                    .Items.Add("PerfRawData_NETFramework_NETCLRRemoting")
                    .Items.Add("PerfRawData_NETFramework_NETCLRSecurity")
                    .Items.Add("PerfRawData_PerfDisk_PhysicalDisk")
                    .Items.Add("PerfRawData_PerfNet_Browser")
                    .Items.Add("PerfRawData_PerfNet_Redirector")
                    .Items.Add("PerfRawData_PerfNet_Server")
                    .Items.Add("PerfRawData_PerfNet_ServerWorkQueues")
                    .Items.Add("PerfRawData_PerfOS_Cache")
                    .Items.Add("PerfRawData_PerfOS_Memory")
                    .Items.Add("PerfRawData_PerfOS_Objects")
                    .Items.Add("PerfRawData_PerfOS_PagingFile")
                    .Items.Add("PerfRawData_PerfOS_Processor")
                    .Items.Add("PerfRawData_PerfOS_System")
                    .Items.Add("PerfRawData_PerfProc_FullImage_Costly")
                    .Items.Add("PerfRawData_PerfProc_Image_Costly")
                    .Items.Add("PerfRawData_PerfProc_JobObject")
                    .Items.Add("PerfRawData_PerfProc_JobObjectDetails")
                    .Items.Add("PerfRawData_PerfProc_Process")
                    .Items.Add("PerfRawData_PerfProc_ProcessAddressSpace_Costly")
                    .Items.Add("PerfRawData_PerfProc_Thread")
                    .Items.Add("PerfRawData_PerfProc_ThreadDetails_Costly")
                    .Items.Add("PerfRawData_RemoteAccess_RASPort")
                    .Items.Add("PerfRawData_RemoteAccess_RASTotal")
                    .Items.Add("PerfRawData_Spooler_PrintQueue")
                    .Items.Add("PerfRawData_TapiSrv_Telephony")
                    .Items.Add("SoftwareElement")
                    .Items.Add("SoftwareElementAction")
                    .Items.Add("SoftwareElementCheck")
                    .Items.Add("SoftwareElementCondition")
                    .Items.Add("SoftwareElementResource")
                    .Items.Add("SoftwareFeature")
                    .Items.Add("SoftwareFeatureAction")
                    .Items.Add("SoftwareFeatureCheck")
                    .Items.Add("SoftwareFeatureParent")
                    .Items.Add("SoftwareFeatureSoftwareElements")
                    .Items.Add("ClassicCOMApplicationClasses")
                    .Items.Add("ClassicCOMClass")
                    .Items.Add("ClassicCOMClassSetting")
                    .Items.Add("ClassicCOMClassSettings")
                    .Items.Add("ClassInfoAction")
                    .Items.Add("ClientApplicationSetting")
                    .Items.Add("CodecFile")
                    .Items.Add("DCOMApplication")
                    .Items.Add("DCOMApplicationAccessAllowedSetting")
                    .Items.Add("DCOMApplicationLaunchAllowedSetting")
                    .Items.Add("DCOMApplicationSetting")
                ' The longest list, combining most of the classes in the other categories with
                ' many more.
                Case 7
                    .Items.Add("1394Controller")
                    .Items.Add("1394ControllerDevice")
                    .Items.Add("Account")
                    .Items.Add("AccountSID")
                    .Items.Add("ACE")
                    .Items.Add("ActionCheck")
                    .Items.Add("AllocatedResource")
                    .Items.Add("ApplicationCommandLine")
                    .Items.Add("ApplicationService")
                    .Items.Add("AssociatedBattery")
                    .Items.Add("AssociatedProcessorMemory")
                    .Items.Add("BaseBoard")
                    .Items.Add("BaseService")
                    .Items.Add("Battery")
                    .Items.Add("Binary")
                    .Items.Add("BindImageAction")
                    .Items.Add("BIOS")
                    .Items.Add("BootConfiguration")
                    .Items.Add("Bus")
                    .Items.Add("CacheMemory")
                    .Items.Add("CDROMDrive")
                    .Items.Add("CheckCheck")
                    .Items.Add("CIMLogicalDeviceCIMDataFile")
                    .Items.Add("ClassicCOMApplicationClasses")
                    .Items.Add("ClassicCOMClass")
                    .Items.Add("ClassicCOMClassSetting")
                    .Items.Add("ClassicCOMClassSettings")
                    .Items.Add("ClassInfoAction")
                    .Items.Add("ClientApplicationSetting")
                    .Items.Add("CodecFile")
                    .Items.Add("COMApplication")
                    .Items.Add("COMApplicationClasses")
                    .Items.Add("COMApplicationSettings")
                    .Items.Add("COMClass")
                    .Items.Add("ComClassAutoEmulator")
                    .Items.Add("ComClassEmulator")
                    .Items.Add("CommandLineAccess")
                    .Items.Add("ComponentCategory")
                    .Items.Add("ComputerSystem")
                    .Items.Add("ComputerSystemProcessor")
                    .Items.Add("ComputerSystemProduct")
                    .Items.Add("COMSetting")
                    .Items.Add("Condition")
                    .Items.Add("CreateFolderAction")
                    .Items.Add("CurrentProbe")
                    .Items.Add("DCOMApplication")
                    .Items.Add("DCOMApplicationAccessAllowedSetting")
                    .Items.Add("DCOMApplicationLaunchAllowedSetting")
                    .Items.Add("DCOMApplicationSetting")
                    .Items.Add("DependentService")
                    .Items.Add("Desktop")
                    .Items.Add("DesktopMonitor")
                    .Items.Add("DeviceBus")
                    .Items.Add("DeviceMemoryAddress")
                    .Items.Add("DeviceSettings")
                    .Items.Add("Directory")
                    .Items.Add("DirectorySpecification")
                    .Items.Add("DiskDrive")
                    .Items.Add("DiskDriveToDiskPartition")
                    .Items.Add("DiskPartition")
                    .Items.Add("DisplayConfiguration")
                    .Items.Add("DisplayControllerConfiguration")
                    .Items.Add("DMAChannel")
                    .Items.Add("DriverVXD")
                    .Items.Add("DuplicateFileAction")
                    .Items.Add("Environment")
                    .Items.Add("EnvironmentSpecification")
                    .Items.Add("ExtensionInfoAction")
                    .Items.Add("Fan")
                    .Items.Add("FileSpecification")
                    .Items.Add("FloppyController")
                    .Items.Add("FloppyDrive")
                    .Items.Add("FontInfoAction")
                    .Items.Add("Group")
                    .Items.Add("GroupUser")
                    .Items.Add("HeatPipe")
                    .Items.Add("IDEController")
                    .Items.Add("IDEControllerDevice")
                    .Items.Add("ImplementedCategory")
                    .Items.Add("InfraredDevice")
                    .Items.Add("IniFileSpecification")
                    .Items.Add("InstalledSoftwareElement")
                    .Items.Add("IRQResource")
                    .Items.Add("Keyboard")
                    .Items.Add("LaunchCondition")
                    .Items.Add("LoadOrderGroup")
                    .Items.Add("LoadOrderGroupServiceDependencies")
                    .Items.Add("LoadOrderGroupServiceMembers")
                    .Items.Add("LogicalDisk")
                    .Items.Add("LogicalDiskRootDirectory")
                    .Items.Add("LogicalDiskToPartition")
                    .Items.Add("LogicalFileAccess")
                    .Items.Add("LogicalFileAuditing")
                    .Items.Add("LogicalFileGroup")
                    .Items.Add("LogicalFileOwner")
                    .Items.Add("LogicalFileSecuritySetting")
                    .Items.Add("LogicalMemoryConfiguration")
                    .Items.Add("LogicalProgramGroup")
                    .Items.Add("LogicalProgramGroupDirectory")
                    .Items.Add("LogicalProgramGroupItem")
                    .Items.Add("LogicalProgramGroupItemDataFile")
                    .Items.Add("LogicalShareAccess")
                    .Items.Add("LogicalShareAuditing")
                    .Items.Add("LogicalShareSecuritySetting")
                    .Items.Add("ManagedSystemElementResource")
                    .Items.Add("MemoryArray")
                    .Items.Add("MemoryArrayLocation")
                    .Items.Add("MemoryDevice")
                    .Items.Add("MemoryDeviceArray")
                    .Items.Add("MemoryDeviceLocation")
                    .Items.Add("MethodParameterClass")
                    .Items.Add("MIMEInfoAction")
                    .Items.Add("MotherboardDevice")
                    .Items.Add("MoveFileAction")
                    .Items.Add("MSIResource")
                    .Items.Add("NetworkAdapter")
                    .Items.Add("NetworkAdapterConfiguration")
                    .Items.Add("NetworkAdapterSetting")
                    .Items.Add("NetworkClient")
                    .Items.Add("NetworkConnection")
                    .Items.Add("NetworkLoginProfile")
                    .Items.Add("NetworkProtocol")
                    .Items.Add("NTEventlogFile")
                    .Items.Add("NTLogEvent")
                    .Items.Add("NTLogEventComputer")
                    .Items.Add("NTLogEventLog")
                    .Items.Add("NTLogEventUser")
                    .Items.Add("ODBCAttribute")
                    .Items.Add("ODBCDataSourceAttribute")
                    .Items.Add("ODBCDataSourceSpecification")
                    .Items.Add("ODBCDriverAttribute")
                    .Items.Add("ODBCDriverSoftwareElement")
                    .Items.Add("ODBCDriverSpecification")
                    .Items.Add("ODBCSourceAttribute")
                    .Items.Add("ODBCTranslatorSpecification")
                    .Items.Add("OnBoardDevice")
                    .Items.Add("OperatingSystem")
                    .Items.Add("OperatingSystemQFE")
                    .Items.Add("OSRecoveryConfiguration")
                    .Items.Add("PageFile")
                    .Items.Add("PageFileElementSetting")
                    .Items.Add("PageFileSetting")
                    .Items.Add("PageFileUsage")
                    .Items.Add("ParallelPort")
                    .Items.Add("Patch")
                    .Items.Add("PatchFile")
                    .Items.Add("PatchPackage")
                    .Items.Add("PCMCIAController")
                    .Items.Add("Perf")
                    .Items.Add("PerfRawData")
                    .Items.Add("PerfRawData_NETFramework_NETCLRExceptions")
                    .Items.Add("PerfRawData_NETFramework_NETCLRInterop")
                    .Items.Add("PerfRawData_NETFramework_NETCLRJit")
                    .Items.Add("PerfRawData_NETFramework_NETCLRLoading")
                    .Items.Add("PerfRawData_NETFramework_NETCLRLocksAndThreads")
                    .Items.Add("PerfRawData_NETFramework_NETCLRMemory")
                    .Items.Add("PerfRawData_NETFramework_NETCLRRemoting")
                    .Items.Add("PerfRawData_NETFramework_NETCLRSecurity")
                    .Items.Add("PerfRawData_PerfDisk_PhysicalDisk")
                    .Items.Add("PerfRawData_PerfNet_Browser")
                    .Items.Add("PerfRawData_PerfNet_Redirector")
                    .Items.Add("PerfRawData_PerfNet_Server")
                    .Items.Add("PerfRawData_PerfNet_ServerWorkQueues")
                    .Items.Add("PerfRawData_PerfOS_Cache")
                    .Items.Add("PerfRawData_PerfOS_Memory")
                    .Items.Add("PerfRawData_PerfOS_Objects")
                    .Items.Add("PerfRawData_PerfOS_PagingFile")
                    .Items.Add("PerfRawData_PerfOS_Processor")
                    .Items.Add("PerfRawData_PerfOS_System")
                    .Items.Add("PerfRawData_PerfProc_FullImage_Costly")
                    .Items.Add("PerfRawData_PerfProc_Image_Costly")
                    .Items.Add("PerfRawData_PerfProc_JobObject")
                    .Items.Add("PerfRawData_PerfProc_JobObjectDetails")
                    .Items.Add("PerfRawData_PerfProc_Process")
                    .Items.Add("PerfRawData_PerfProc_ProcessAddressSpace_Costly")
                    .Items.Add("PerfRawData_PerfProc_Thread")
                    .Items.Add("PerfRawData_PerfProc_ThreadDetails_Costly")
                    .Items.Add("PerfRawData_RemoteAccess_RASPort")
                    .Items.Add("PerfRawData_RemoteAccess_RASTotal")
                    .Items.Add("PerfRawData_Spooler_PrintQueue")
                    .Items.Add("PerfRawData_TapiSrv_Telephony")
                    .Items.Add("PerfRawData_Tcpip_ICMP")
                    .Items.Add("PerfRawData_Tcpip_IP")
                    .Items.Add("PerfRawData_Tcpip_NBTConnection")
                    .Items.Add("PerfRawData_Tcpip_NetworkInterface")
                    .Items.Add("PerfRawData_Tcpip_TCP")
                    .Items.Add("PerfRawData_Tcpip_UDP")
                    .Items.Add("PhysicalMemory")
                    .Items.Add("PhysicalMemoryArray")
                    .Items.Add("PhysicalMemoryLocation")
                    .Items.Add("PNPAllocatedResource")
                    .Items.Add("PnPDevice")
                    .Items.Add("PnPEntity")
                    .Items.Add("PointingDevice")
                    .Items.Add("PortableBattery")
                    .Items.Add("PortConnector")
                    .Items.Add("PortResource")
                    .Items.Add("POTSModem")
                    .Items.Add("POTSModemToSerialPort")
                    .Items.Add("PowerManagementEvent")
                    .Items.Add("Printer")
                    .Items.Add("PrinterConfiguration")
                    .Items.Add("PrinterController")
                    .Items.Add("PrinterDriverDll")
                    .Items.Add("PrinterSetting")
                    .Items.Add("PrinterShare")
                    .Items.Add("PrintJob")
                    .Items.Add("PrivilegesStatus")
                    .Items.Add("Process")
                    .Items.Add("Processor")
                    .Items.Add("ProcessStartup")
                    .Items.Add("Product")
                    .Items.Add("ProductCheck")
                    .Items.Add("ProductResource")
                    .Items.Add("ProductSoftwareFeatures")
                    .Items.Add("ProgIDSpecification")
                    .Items.Add("ProgramGroup")
                    .Items.Add("ProgramGroupContents")
                    .Items.Add("ProgramGroupOrItem")
                    .Items.Add("Property")
                    .Items.Add("ProtocolBinding")
                    .Items.Add("PublishComponentAction")
                    .Items.Add("QuickFixEngineering")
                    .Items.Add("Refrigeration")
                    .Items.Add("Registry")
                    .Items.Add("RegistryAction")
                    .Items.Add("RemoveFileAction")
                    .Items.Add("RemoveIniAction")
                    .Items.Add("ReserveCost")
                    .Items.Add("ScheduledJob")
                    .Items.Add("SCSIController")
                    .Items.Add("SCSIControllerDevice")
                    .Items.Add("SecurityDescriptor")
                    .Items.Add("SecuritySetting")
                    .Items.Add("SecuritySettingAccess")
                    .Items.Add("SecuritySettingAuditing")
                    .Items.Add("SecuritySettingGroup")
                    .Items.Add("SecuritySettingOfLogicalFile")
                    .Items.Add("SecuritySettingOfLogicalShare")
                    .Items.Add("SecuritySettingOfObject")
                    .Items.Add("SecuritySettingOwner")
                    .Items.Add("SelfRegModuleAction")
                    .Items.Add("SerialPort")
                    .Items.Add("SerialPortConfiguration")
                    .Items.Add("SerialPortSetting")
                    .Items.Add("Service")
                    .Items.Add("ServiceControl")
                    .Items.Add("ServiceSpecification")
                    .Items.Add("ServiceSpecificationService")
                    .Items.Add("SettingCheck")
                    .Items.Add("Share")
                    .Items.Add("ShareToDirectory")
                    .Items.Add("ShortcutAction")
                    .Items.Add("ShortcutFile")
                    .Items.Add("ShortcutSAP")
                    .Items.Add("SID")
                    .Items.Add("SMBIOSMemory")
                    .Items.Add("SoftwareElement")
                    .Items.Add("SoftwareElementAction")
                    .Items.Add("SoftwareElementCheck")
                    .Items.Add("SoftwareElementCondition")
                    .Items.Add("SoftwareElementResource")
                    .Items.Add("SoftwareFeature")
                    .Items.Add("SoftwareFeatureAction")
                    .Items.Add("SoftwareFeatureCheck")
                    .Items.Add("SoftwareFeatureParent")
                    .Items.Add("SoftwareFeatureSoftwareElements")
                    .Items.Add("SoundDevice")
                    .Items.Add("StartupCommand")
                    .Items.Add("SubDirectory")
                    .Items.Add("SystemAccount")
                    .Items.Add("SystemBIOS")
                    .Items.Add("SystemBootConfiguration")
                    .Items.Add("SystemDesktop")
                    .Items.Add("SystemDevices")
                    .Items.Add("SystemDriver")
                    .Items.Add("SystemDriverPNPEntity")
                    .Items.Add("SystemEnclosure")
                    .Items.Add("SystemLoadOrderGroups")
                    .Items.Add("SystemLogicalMemoryConfiguration")
                    .Items.Add("SystemMemoryResource")
                    .Items.Add("SystemNetworkConnections")
                    .Items.Add("SystemOperatingSystem")
                    .Items.Add("SystemPartitions")
                    .Items.Add("SystemProcesses")
                    .Items.Add("SystemProgramGroups")
                    .Items.Add("SystemResources")
                    .Items.Add("SystemServices")
                    .Items.Add("SystemSetting")
                    .Items.Add("SystemSlot")
                    .Items.Add("SystemSystemDriver")
                    .Items.Add("SystemTimeZone")
                    .Items.Add("SystemUsers")
                    .Items.Add("TapeDrive")
                    .Items.Add("TemperatureProbe")
                    .Items.Add("Thread")
                    .Items.Add("TimeZone")
                    .Items.Add("Trustee")
                    .Items.Add("TypeLibraryAction")
                    .Items.Add("UninterruptiblePowerSupply")
                    .Items.Add("USBController")
                    .Items.Add("USBControllerDevice")
                    .Items.Add("UserAccount")
                    .Items.Add("UserDesktop")
                    .Items.Add("VideoConfiguration")
                    .Items.Add("VideoController")
                    .Items.Add("VideoSettings")
                    .Items.Add("VoltageProbe")
                    .Items.Add("WMIElementSetting")
                    .Items.Add("WMISetting")
                Case 8
                    ' Shows Oprog and keeps it above other windows. The combo list is left
                    ' unchanged.
                    Oprog.Show()
                    Oprog.TopMost = True
            End Select
            ' Lets the drop-down reach the bottom edge of the form, whatever the category. For
            ' example, a 700-pixel form with the combo at top 40 gets a 660-pixel list.
            .DropDownHeight = Me.Height - .Top
        End With
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Disposing the form closes its window.
        Dispose()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        ' Same guard as in ListView2, against the event raised when a row is deselected.
        If ListView1.SelectedIndices.Count = 0 Then
            Exit Sub
        End If
        ' Shows the full value of the chosen row, which can be too long for the column. Every
        ' listed row has a second column, so SubItems(1) exists.
        TextBox1.Text = ListView1.SelectedItems(0).SubItems(1).Text
    End Sub

    Private Sub ToolStripStatusLabel4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel4.Click
        ' Process.Start hands the address to the shell, which opens it in the default browser.
        System.Diagnostics.Process.Start(KAM_URL)
    End Sub

    ''' <summary>
    ''' Writes ListView1 to the chosen file, one header per group, each followed by "name: value"
    ''' lines. The k index makes the item scan resume where the previous group stopped, so every row
    ''' is visited once. For example, group A with rows 0 to 2 and group B with rows 3 and 4: A
    ''' writes rows 0 to 2 and sets k to 3, row 3 belongs to B and ends A's inner loop, and B then
    ''' starts at row 3.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Cancelling writes nothing, even when an earlier export left its FileName set.
        If SaveFileDialog1.ShowDialog() <> DialogResult.OK OrElse SaveFileDialog1.FileName = "" Then
            Exit Sub
        End If
        ' Ustavi is reset here, but this loop never checks it, so the export always runs to the
        ' end or to an error.
        Ustavi = False
        ' i goes from 0 to Count - 1 below, so with 10 rows the bar runs from 0 to 9.
        Nalaganje.ProgressBar1.Maximum = ListView1.Items.Count
        Nalaganje.Show()
        My.Application.DoEvents()
        Dim k As Integer = 0
        Dim i As Integer
        Dim vrednost As String = ""
        With ListView1
            Try
                For q As Integer = 0 To ListView1.Groups.Count - 1
                    ' AppendAllText creates the file if needed and otherwise adds to its end, so
                    ' exporting to an existing file keeps its old text. Each header is preceded by
                    ' two line breaks.
                    IO.File.AppendAllText(SaveFileDialog1.FileName, vbCrLf & vbCrLf & .Groups(q).Header)
                    For i = k To ListView1.Items.Count - 1
                        ' The first row of another group ends this group. That works only because
                        ' InsertInfo adds each group's rows one after another.
                        If Not .Items(i).Group Is .Groups(q) Then Exit For
                        vrednost = .Items(i).Text & ": " & .Items(i).SubItems(1).Text
                        IO.File.AppendAllText(SaveFileDialog1.FileName, vbCrLf & vrednost)
                        ' k moves past each row as it is written, so the next group starts right
                        ' after the last written row.
                        k = i + 1
                        Nalaganje.ProgressBar1.Value = i
                        Nalaganje.Label1.Text = "Exporting data to a text file...[Line: " & i & "/" & ListView1.Items.Count & "]"
                        My.Application.DoEvents()
                    Next
                Next
            Catch ex As Exception
                ' Any write error stops the export. Lines already appended stay in the file.
                MsgBox("Error writing to the file: " & vbCrLf & vbCrLf & ex.ToString, MsgBoxStyle.Critical)
            End Try
        End With
        Nalaganje.Dispose()
    End Sub

    ''' <summary>
    ''' Downloads the version file next to the program, keeps its first line in Verzija_na_Voljo and
    ''' deletes the file. It runs on a worker thread, so it touches no controls. Any failure is
    ''' swallowed, which leaves Verzija_na_Voljo as it was.
    ''' </summary>
    Private Sub BackgroundWorker_Verzija_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker_Verzija.DoWork
        Dim Verzija_destination As String = My.Application.Info.DirectoryPath & "\version_ksi.txt"
        Try
            ' The arguments are source, destination, empty user name and password, no progress
            ' dialog, a 6000-millisecond connection timeout and permission to overwrite, so a copy
            ' left by an earlier run is replaced.
            My.Computer.Network.DownloadFile(Prog_Download_URL & "version_ksi.txt", Verzija_destination, "", "", False, 6000, True)
            Dim lnCount As Integer = 0
            Using sr As New StreamReader(Verzija_destination)
                Dim s As String = ""
                ' Only the first line is kept, but the loop reads to the end of the file. An empty
                ' file sets Verzija_na_Voljo to Nothing, which the completion handler's Version
                ' constructor then rejects.
                Do
                    lnCount += 1
                    s = sr.ReadLine()
                    If lnCount = 1 Then
                        Verzija_na_Voljo = s
                    End If
                Loop While Not s Is Nothing
                sr.Close()
            End Using
            ' Runs only when the download and the read succeed. A failure skips it and goes
            ' straight to the empty Catch.
            File.Delete(Verzija_destination)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork, so it can set the title. When Verzija_na_Voljo is empty,
    ''' Nothing or not a valid version, the Version constructor throws and the title stays as it is.
    ''' </summary>
    Private Sub BackgroundWorker_Verzija_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker_Verzija.RunWorkerCompleted
        Try
            ' The comparison goes part by part: "1.3.0" beats "1.2.9". A listed "1.2" is lower
            ' than a running "1.2.0", because a missing build number counts as lower than 0.
            If New Version(Verzija_na_Voljo) > New Version(Trenutna_Verzija) Then Me.Text = Standardni_Naslov & "    [NEW version available: " & Verzija_na_Voljo & "]"

        Catch ex As Exception

        End Try

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Opens a fixed payment-page address in the default browser, the same way as
        ' ToolStripStatusLabel4.
        System.Diagnostics.Process.Start("https://www.paypal.com/cgi-bin/webscr?cmd=_s-xclick&hosted_button_id=YOUR_BUTTON_ID")
    End Sub
End Class
