Option Explicit On

Imports System.IO.Ports
Imports System.Net.Sockets
Imports System.IO

''' <summary>
''' Shared state for the whole host. Every public field here is one process-wide copy that all forms
''' read and write.
''' </summary>
Public Module mdGlobals

#Region "Cal Types"
    Public Enum CalType
        Normal = 1
        T_only = 2
    End Enum

#End Region
#Region "Version Numbers"
    Public Const TAG_VERSION_LOW_LIMIT As Single = 3.6    'this is the lowest tag version that the host software will support
    Public Const TAG_VERSION_HIGH_LIMIT As Single = 3.9
    Public Const pDST_VERSION As Single = 3.8             'this is the version of pDST firmware supported by the current host software
    Public Const GYRO_VERSION As Single = 3.9             'this is the version of G5 firmware which supports G5Gyro and X2Gyro
    Public Const TAG_CONFIGURATION_BOUNDARY As Single = 3.7    'this is the tag version included in worksheets 
    Public Const WETDRY_VERSION As Single = 3.6           ' this is the version of G7 WET/DRY Firmware
#End Region

#Region "Engineering Constants (also inthe em_logicins.mac) "

    Public Const VERSION3_0 As Integer = 3

    ' format of timestamps (for fast-logger binary file)
    '    and of some dialog and message boxes
    Public Const TS_FORMAT As String = "dd/MM/yyyy HH:mm:ss"

    'New constant needed for showIDBlock.vb
    Public Const DIVE_FORMAT As String = "dd/MM/yyyy HH:mm:ss.ffff"   'includes milliseconds.

    Public Const G_DPLVERSIONNUMBER As String = "8"

    ''' <summary>
    ''' Same value as TERMINATION_PERCENT_MIN further down, so changing one without the other makes
    ''' them disagree.
    ''' </summary>
    Public Const G_TERMINATION_PERCENT_MIN = -10

    Public Const G_CALIBRATION As Byte = 1

#End Region

#Region "File Download Constants"
    Public Const G_DOWNLOAD_BLOCK_SIZE = 8192
    ''' <summary>
    ''' Four times the normal block size, so one high-speed block covers 32768 bytes, the same as
    ''' four 8192-byte blocks.
    ''' </summary>
    Public Const G_DOWNLOAD_BLOCK_SIZE_HIGHSPEED = 32768
#End Region

#Region "Comms with Tag Byte Values"

#Region "Command Request values"
    Public commPort As String

#End Region

#End Region

#Region "Register Constants"
    Public Const G_ADC_REFERENCE_VOLTAGE As Single = 2.5
    Public Const G_STDATMOSPRESSURE = 1013
    Public G_TagSignature() As Single

#End Region

#Region "DataSet Structure"
    ''' <summary>
    ''' Field order and widths are kept as declared, so keep them in step with whatever fills this
    ''' structure.
    ''' </summary>
    Public Structure DSPB
        Public StartDOC As Integer
        Public StartTOD As Integer
        Public StopDOC As Integer
        Public StopTOD As Integer
        Public Rate As Long
        Public Pointer As Long
        Public PaInc As Byte
        Public Sensors As Byte
        Public Flags As Byte
        Public pad As Byte
        Public FastRate As Integer
        Public RepeatRate As Integer
        Public RepeatCount As Integer
    End Structure
    Public Structure DataSet
        Public Version As Boolean
        Public StartDate As Double
        Public StopDate As Double
        Public BlockPeriod As Long
        Public LineStart As Long
        Public LineStep As Long
        Public StartDOC As Long
        Public StopDOC As Long
        Public StartTime As Long
        Public StopTime As Long
        Public Rate As Long
        Public Frate As Integer
        Public Pointer As Long
        Public Colour As Long
        Public Samples As Long
        Public packets As Long
        Public Size As Long
        Public FastSize As Long
        Public Sensors As Byte
        Public PaInc As Byte
        ''' <summary>
        ''' Left unsized, so each DataSet needs a ReDim before Resolution is indexed.
        ''' </summary>
        Public Resolution() As Integer
        Public Flags As Byte
        Public RptRate As Long
        Public RptCount As Integer
        Public ActiveSensors As Integer

    End Structure
    Public DataBlocks() As DataSet


#End Region

#Region "Tag Mode Constants"
    ''' <summary>
    ''' Same values as eTagMode: eFastLogger equals Fast_Logging (&amp;H3FFF) and eNormalLogger
    ''' equals Standard (&amp;H7FFF).
    ''' </summary>
    Public Enum TagModes
        eFastLogger = &H3FFF
        eNormalLogger = &H7FFF
    End Enum
    Public Const MAX_BLOCKS = 10      '10 blocks in binary file
    ''' <summary>
    ''' 43200 seconds is 12 hours x 3600. RepeatRateMax (&amp;HA8C0) holds the same value.
    ''' </summary>
    Public Const MAX_REPEAT_RATE = 43200   'every Half a day in seconds
    ''' <summary>
    ''' RepeatCountMax (&amp;H3E8) holds the same value, 1000.
    ''' </summary>
    Public Const MAX_REPEAT_COUNT = 1000

    Public Enum Bitstatus                           'to be used with the clear & set bit functions
        SetBit = 1
        clearbit = 0
    End Enum

#End Region

#Region "PGM mode register addresses"
    ''' <summary>
    ''' Same addresses and values as Lpm4_pw1, Lpm4_pw2, DOZE_1 and DOZE_2 below.
    ''' </summary>
    Public Const G_LPM4_PW1 = &H432
    Public Const G_LPM4_PW2 = &H433

    Public Const G_DOZE_1 As Byte = &H55
    Public Const G_DOZE_2 As Byte = &HAA
#End Region

#Region "Memory Addresses"
    'RAM address 
    Public Const RAMBASE As Integer = &H200
    ''' <summary>
    ''' Offsets from RAMBASE resolve to Gflags &amp;H20E, Tagtod &amp;H20A, Tagdoc &amp;H20C,
    ''' Tagnavcount &amp;H207 and mode &amp;H20F. Mode2 and Mode3 land at &amp;H42E and &amp;H42F.
    ''' </summary>
    Public Const Gflags As Integer = RAMBASE + &HE
    Public Const Tagtod As Integer = RAMBASE + &HA
    Public Const Tagdoc As Integer = RAMBASE + &HC
    Public Const Tagnavcount As Integer = RAMBASE + 7
    Public Const mode As Integer = RAMBASE + &HF
    Public Const Mode2 As Integer = RAMBASE + &H22E
    Public Const Mode3 As Integer = RAMBASE + &H22F
    Public Const CALIBRATION As Integer = 1

    Public Const oCycles = &H210
    Public Const MissionDay = &H422

    Public Const pOffset = &H424
    Public Const pGain = &H426
    Public Const ramWETTHRESHOLD = &H428
    Public Const ramSHALLOWDEPTH = &H42A
    Public Const ramSHALLOWCOUNT = &H42C

    Public Const Lpm4_pw1 = &H432      'lpm4 wakeup setting
    Public Const Lpm4_pw2 = &H433      'lpm4 wakeup setting
    Public Const DOZE_1 = &H55
    Public Const DOZE_2 = &HAA

    'RAM Location of Clock Counter Value
    Public Const ClkError = &H434
    'Calibration address
    Public Const ClkCal = &H1000   'calibration address for 32.768 clock
    'FLOGPTR Address 
    Public Const FlogPtr = &H438
    Public Const CH0 = &H3200
    Public Const CH1 = &H5200
    Public Const TempONPres = &H1200
    Public Const RepeatRateMax = &HA8C0
    Public Const RepeatCountMax = &H3E8
    'To store active sensors of DTF/DPL
    Public Active_SensorsTmp As Integer
    Public commfault As Boolean
    Public txcommfault As Boolean
    Public rxcommfault As Boolean
    Public uarttimeout As Boolean
    ''' <summary>
    ''' Created when the module is first used. All callers share this one comms object and its
    ''' state.
    ''' </summary>
    Public cComms As ClsComms = New ClsComms

#End Region

#Region "Identification Block Settings"
    ''' <summary>
    ''' One shared instance of each block class for the life of the host.
    ''' </summary>
    Public cIDBlock As clsIDBlock = New clsIDBlock
    Public cRam As clsRam = New clsRam
    Public cLifeNote As clsLifeNote = New clsLifeNote
    Public cDiary As clsDiary = New clsDiary
    Public cDeploynote As clsDeployNote = New clsDeployNote
    Public cDiveLogs As clsDiveLogs = New clsDiveLogs
    Public cCalTables As clsCalTables = New clsCalTables
    Public cReleaseTimer As clsReleaseTimer = New clsReleaseTimer
    'to give a default way of terminating a dive
    Public LifeNote As Integer
    Public binarybuffer() As Byte
    ' Dive Termination Values
    Public DiveTerminationPercentage As Integer
    Public MissionGrange As Integer
    Public Default_Termination_Percentage As Boolean
    ''' <summary>
    ''' The default sits inside the allowed range of -10 to 200 percent set by the next two
    ''' constants.
    ''' </summary>
    Public Const DEFAULTTERMINATIONPERCENTAGE = 3
    Public Const TERMINATION_PERCENT_MAX As Integer = 200
    Public Const TERMINATION_PERCENT_MIN As Integer = -10

    Public DiveTerminationCaption As String
    Public DiveTerminationColour As System.Drawing.ColorConverter
    Public DiveterminationCaptionFont As Boolean

    Public InhibitDivedata As Boolean
    Public LogWetDry As Boolean
    Public ReleaseDateAndTime As DateTime
    Public ReleaseTime As Integer
    Public Enum eLoggingMode
        Calibration = 0
        Verification = 1
        Normal = 2
        AirTest = 3
        XT_Calibration = 4
    End Enum
    Public Enum ePressureSensorType
        eAnalogue = 0
        eI2C_Digital = 1
    End Enum
    Public Enum eTagFixedRam
        ''' <summary>
        ''' TAGDOC, TAGTOD, TAGSECS and TAGMODE equal Tagdoc, Tagtod, Tagnavcount and mode.
        ''' MODE2FLAGS (1070) and MODE3FLAGS (1071) are &amp;H42E and &amp;H42F, the same as Mode2
        ''' and Mode3.
        ''' </summary>
        TAGDOC = &H20C
        TAGTOD = &H20A
        TAGSECS = &H207
        TAGMODE = &H20F
        MODE2FLAGS = 1070
        MODE3FLAGS = 1071

    End Enum
    'This identifies the Tags mode, i.e. standard or fast logging
    Public Enum eTagMode
        Standard = &H7FFF
        Fast_Logging = &H3FFF
    End Enum

    Public Enum eMemMapCodes
        Blank = 0
        Needs_Download = 1
        FastLog_Index_Block = 2
        Diary_Block = 3
        Block_Downloaded = 7
    End Enum

    Public Enum G_BaudRates
        br115200 = 115200
    End Enum

    Public Enum eAccelType
        NotEnabled = 0
        OneBytePerAxisMode = 8
        TwoBytesPerAxisMode = 12
    End Enum

    Public Enum eMMA_Grange
        G2_0 = 0
        G4_0 = 16
        G8_0 = 32
        G24_0 = 48
    End Enum

    Public Enum eMMA_GyroYawRates
        YawRate500 = 0
        YawRate1000 = 4
        YawRate2000 = 8
        YawRate4000 = 12
    End Enum

    Public Enum eDiaryType
        eDeploy = &H8
        eDownload = &H9
        eClockSetTime = &HA
        eDeepSleepEntry = &HB
        eShipped = &HC
        ePopOffDT = &HD
        eSpare3 = &HE
    End Enum

    Public Enum eWriteOptions
        Write_Only = 0
        Write_Validate = 1
    End Enum
#End Region

    Public Structure G_SensorInformation
        Dim Name As String
        Dim Abbreviation As String
        Dim MaxResolution As Integer
        Dim Dimension As String
        Dim CSV_Format As String
    End Structure

#Region "User Interface variables"
    ''' <summary>
    ''' Upper bound 16 gives 17 entries, indexed by eSensorType from eBattery (0) to eGyroz (16).
    ''' </summary>
    Public G_SensorInfo(16) As G_SensorInformation

    Public Enum eSensorType      'Sensor Ordinal Types
        eBattery = 0
        ePressure = 1
        eTemperature = 2
        eFeeding = 3
        eXaxis8bit = 4
        eYaxis8bit = 5
        eZaxis8bit = 6
        eChipTemp = 7
        eWaterSample = 8
        eGPS = 9
        eXaxis12bit = 10
        eYaxis12bit = 11
        eZaxis12bit = 12
        eAuxPressure = 13
        eGyrox = 14
        eGyroy = 15
        eGyroz = 16
        ''' <summary>
        ''' Takes the value 17, one past the last index, which is the number of sensor types.
        ''' </summary>
        eNextSensor
    End Enum
    Public Enum eMDIMainMode
        Normal = 0
        Calibration = 1
        Verification = 2
    End Enum


    Public Enum eFormWorking
        eDownloading_G5 = 0
        eDownloading_G6A = 1
    End Enum
    Public Enum eFormWiz
        eWizStart = 0
        eWizComplete = 1
        eWizError = 2
    End Enum

    Public Enum eHostVersion
        UserMode = 0 'Original Value.
        EngineeringMode = 1 'Original Value.   
        ProductionMode = 2 'Production Mode should have the same Value as UserMode. Otherwise, the unit will not clock properly. 
    End Enum
    Public G_HostMode As eHostVersion
    Public G_CalAtmospheric As Integer = 0

#End Region
#Region "Display constants"
    Public G_DatumDate As DateTime = New DateTime(2000, 1, 1)

#End Region


#Region "Message Boxes"
    Public msgboxrslt As Microsoft.VisualBasic.MsgBoxResult
    Public G_msgboxrslt As Microsoft.VisualBasic.MsgBoxResult
    Public G_dlgresult As System.Windows.Forms.DialogResult

#End Region

    Public G_binarybuffer() As Byte    'this variable is so making the filename can be handled in the module

    Public G_abFileData() As Byte       'bytes from the file to be downloaded
    Public G_DownLoadMap() As Integer
    Public G_DownloadMap2(,) As Integer
    Public Enum eDownLoadFileType       'type of file to be downloaded i.e. CSV/BinaryFile
        SingleCSV = 0
        MultipleCSV = 1
        IgorBinary = 2
        BinaryFile = 3
    End Enum
    Public G_DownloadType As eDownLoadFileType  'variable containing the type of file to be downloaded i.e. CSV/BinaryFile
    Public RegimeStart As DateTime
    Public HostFLogPtr As Long
    Public HostFLogPtr_Wiz As Long
    Public Change_Clock As Integer
    Public Const INFODELAYTIME = 10
    Public InfoDelay As Integer
    Public InstantTagTime As DateTime
    Public dtpTime As DateTime
    Public Stp_Temp As Boolean
    Public Sen_Close As Boolean
    Public Tem As Integer
    Public G_TemperatureOffset As Integer
    Public TempTime As DateTime
    Public Sectordata() As Byte
    Public DownloadFlag As Boolean
    Public Download_Cancel As Boolean
    Public ID_SECTOR_SIZE As Integer = 128

    Public Enum PTagType_Enum
        Standard_G5 = 0
        FlatPack_G5 = 1
        pDST = 2
    End Enum

    ''' <summary>
    ''' Values run 0 to 5 in declaration order, so inserting a member renumbers every member after
    ''' it.
    ''' </summary>
    Public Enum eTagType
        G5_Std = 0
        G6Aplus
        G5_LL
        pDST
        G7
        G7_pDST
    End Enum

#Region "Calibration bit mapped selection flags"
    Public Const STDATMOSPRESSURE = 1013
    Public Cal_Conditional As Boolean
    Public Cal_AirTest As Boolean
    Public MBox_Check As Boolean
#End Region

    Private pCal_Mode As Integer
    Public Property Cal_Mode() As Integer
        Get
            Return pCal_Mode
        End Get
        Set(ByVal value As Integer)
            pCal_Mode = value
        End Set
    End Property

    Private pVeri_Mode As Integer

    Public App_Mode As String

    Private pConnectTag_Type As String
    Public Property ConnectTag_Type() As String
        Get
            Return pConnectTag_Type
        End Get
        Set(ByVal value As String)
            pConnectTag_Type = value
        End Set
    End Property

    Public pClockset As Boolean
    Public Const SENSOR_COUNT As Integer = 7
    ''' <summary>
    ''' With 4 samples per packet, 4 x 12 bits = 48 bits = 6 bytes, 4 x 10 bits = 40 bits = 5 bytes
    ''' and 4 x 8 bits = 32 bits = 4 bytes.
    ''' </summary>
    Public Const SAMPLES_PER_PACKET As Integer = 4
    Public Const BYTES_PER_PACKET_12BIT As Integer = 6
    Public Const BYTES_PER_PACKET_10BIT As Integer = 5
    Public Const BYTES_PER_PACKET_8BIT As Integer = 4

#Region "sources of calibration data, known circuit or known nominal pressure and temperature values"
    Public Const TEMPCHANNEL As Byte = 1
    Public Const DEPTHCHANNEL As Byte = 2
#End Region

#Region "Functions"
    Public Sub Trace(ByVal Id As String, ByVal Action As String, ByVal whendate As String, ByVal whentime As String, ByVal comment As String)


    End Sub
    ''' <summary>
    ''' Reads the string one character at a time, multiplying the total by 16 each step. For
    ''' example, "1F" gives 1 x 16 + 15 = 31.
    ''' </summary>
    Public Function hex2dec(ByVal hex As String) As Object
        Dim n As Integer
        Dim nib As Byte
        For n = 1 To Len(hex)
            ' '0' to '9' give 0 to 9 here. 'A' to 'F' give 17 to 22, and subtracting 7 brings them
            ' to 10 to 15, so only uppercase letters map to the right digit values.
            nib = Asc(Mid(hex, n, 1)) - 48
            ' A character below '0' makes the subtraction negative, and that raises an overflow
            ' when assigned to the Byte.
            If nib <= 9 Then
                hex2dec = (hex2dec * 16) + nib
            Else
                hex2dec = (hex2dec * 16) + nib - 7
            End If
        Next n
    End Function

#End Region
    Public Cal_run As Boolean      'defines the start and stop of the cal interfaces so being able to clock a tag.
    Public Veri_Run As Boolean
    ''' <summary>
    ''' Pass and fail are inverted from the usual Boolean sense: functions return False on success
    ''' and True on failure.
    ''' </summary>
    Public Const FN_FAILED As Boolean = True
    Public Const FN_PASS As Boolean = False
    Public Const LED_FLASH_ADDRESS As Integer = &H418
    ''' <summary>
    ''' Upper bound 17 gives 18 bytes, indexed 0 to 17.
    ''' </summary>
    Public ADCValues(17) As Byte
    'Variable identical to that of the  variable declared in frmnewltm. This variable is used specially by frmtempandpress form
    Public abFileData() As Byte
    'bytes from the file to be downloaded
    Public Class oDataPoint
        Public SensorData() As Single
        Public DataTimeStamp As Double

        ''' <summary>
        ''' ReDim uses c as the upper bound, so SensorData holds c + 1 values. For example, c = 6
        ''' gives 7.
        ''' </summary>
        Sub New(ByVal c As Int16)
            ReDim Me.SensorData(c)

        End Sub
    End Class
End Module

Namespace Tx
    ''' <summary>
    ''' Life-note slots of Gee X, Y and Z, the same in both life-note templates.
    ''' </summary>
    Public Enum eSDATA_Config
        GravX = 5
        GravY = 6
        GravZ = 7
    End Enum
End Namespace
