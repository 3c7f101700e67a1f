''' <summary>
''' Holds one block of a mission as a set of typed properties. Most properties pass straight through
''' to members of the same name on blockdata, in both directions. BlockNumber and FlagError keep
''' their values in this class instead. The class adds no checks or logic of its own, so values come
''' back exactly as they were stored.
''' </summary>
Public Class clsMissionBlock

    'attached to block of a mission as part of clsMissions
    'and holds block information
    Private blockdata As DataSet
    Private pBlockNumber As Integer 'holds blocknumber
    ''' <summary>
    ''' Read and written only through FlagError. Nothing in this class sets it by itself, so it
    ''' stays False until a caller sets it.
    ''' </summary>
    Private pError As Boolean

#Region "Properties"


    Public Property StartDate() As Double
        Get
            Return blockdata.StartDate
        End Get
        Set(ByVal Value As Double)
            blockdata.StartDate = Value
        End Set
    End Property

    Public Property StartDOC() As Int64
        Get
            Return blockdata.StartDOC
        End Get
        Set(ByVal Value As Int64)
            blockdata.StartDOC = Value
        End Set
    End Property

    Public Property StartTime() As Integer
        Get
            Return blockdata.StartTime
        End Get
        Set(ByVal Value As Integer)
            blockdata.StartTime = Value
        End Set
    End Property
    ''' <summary>
    ''' The Stop properties match the Start properties in type and storage, and no code here checks
    ''' that a stop value comes after its start value.
    ''' </summary>
    Public Property StopDate() As Double
        Get
            Return blockdata.StopDate
        End Get
        Set(ByVal Value As Double)
            blockdata.StopDate = Value
        End Set
    End Property
    Public Property StopDOC() As Int64
        Get
            Return blockdata.StopDOC
        End Get
        Set(ByVal Value As Int64)
            blockdata.StopDOC = Value
        End Set
    End Property
    Public Property StopTime() As Integer
        Get
            Return blockdata.StopTime
        End Get
        Set(ByVal Value As Integer)
            blockdata.StopTime = Value
        End Set
    End Property

    ''' <summary>
    ''' The return converts to Byte, so a stored value outside 0 to 255 raises an OverflowException
    ''' instead of being truncated.
    ''' </summary>
    Public Property Sensors() As Byte
        Get
            Return blockdata.Sensors
        End Get
        Set(ByVal Value As Byte)
            blockdata.Sensors = Value
        End Set
    End Property

    Public Property Frate() As Integer
        Get
            Return blockdata.Frate
        End Get
        Set(ByVal Value As Integer)
            blockdata.Frate = Value
        End Set
    End Property

    Public Property LineStart() As Int64
        Get
            Return blockdata.LineStart
        End Get
        Set(ByVal Value As Int64)
            blockdata.LineStart = Value
        End Set
    End Property

    Public Property LineStep() As Int64
        Get
            Return blockdata.LineStep
        End Get
        Set(ByVal Value As Int64)
            blockdata.LineStep = Value
        End Set
    End Property

    Public Property Colour() As Int64
        Get
            Return blockdata.Colour
        End Get
        Set(ByVal Value As Int64)
            blockdata.Colour = Value
        End Set
    End Property

    Public Property Size() As Int64
        Get
            Return blockdata.Size
        End Get
        Set(ByVal Value As Int64)
            blockdata.Size = Value
        End Set
    End Property

    Public Property RptCount() As Integer
        Get
            Return blockdata.RptCount
        End Get
        Set(ByVal Value As Integer)
            blockdata.RptCount = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept apart from blockdata, so renumbering a block leaves its stored data unchanged.
    ''' </summary>
    Public Property BlockNumber() As Integer
        Get
            Return pBlockNumber
        End Get
        Set(ByVal Value As Integer)
            pBlockNumber = Value
        End Set
    End Property

    Public Property FlagError() As Boolean
        Get
            Return pError
        End Get
        Set(ByVal Value As Boolean)
            pError = Value
        End Set
    End Property

#End Region


End Class
