''' <summary>
''' Keeps a device's release timer as two byte tables: one byte pair per day remaining and one byte
''' pair per hour, with the hours table stored one sector below the days table. GetRawTimer reads
''' both tables over cComms, counts the non-zero bytes and turns the counts into days, hours and a
''' release date. SetPopOffTimer does the reverse: it works out the days and hour until
''' ReleaseDateAndTime, fills the tables and writes them back along with an LED flash period. Both
''' functions share the cached counts and release date, which the read-only properties expose. Both
''' also return False on success and True on failure, following the cComms calls.
''' </summary>
Public Class clsReleaseTimer

#Region "CONSTANTS"
    Public Const TIMER_SECTOR_SIZE As Integer = 512
    Public Const TIMER_SIZE As Integer = TIMER_SECTOR_SIZE * 8
    Public Const TIMER_SIZE_HRS As Integer = TIMER_SIZE \ 64


    Private Const LED_INDICATOR_PERIOD As Integer = 600
#End Region

#Region "GLOBAL VARIABLES"
    Private abRawTimerDays(TIMER_SIZE - 1) As Byte
    Private abRawTimerHrs(TIMER_SIZE_HRS - 1) As Byte
#End Region

#Region "PRIVATE VARS"
    Private pHoursToGo As Integer
    Private pDaysToGo As Integer
    Private pConnectedReleaseDate As Date
#End Region

    '
    'Reads the timer 
    '
    Public Function GetRawTimer() As Boolean
        Dim i As Integer

        pDaysToGo = 0
        pHoursToGo = 0

        ' A False result from the comms call means the read worked, so analysis only runs once
        ' both tables have been read.
        If cComms.GetSectorBlockBinary("Retrieving Timer Data Days", cIDBlock.ReleaseTimerTableAddr, TIMER_SIZE, 1, ClsComms.eMemLocation.Internal, abRawTimerDays) = False Then
            If cComms.GetSectorBlockBinary("Retrieving Timer Data Hours", cIDBlock.ReleaseTimerTableAddr - TIMER_SECTOR_SIZE, TIMER_SIZE_HRS, 1, ClsComms.eMemLocation.Internal, abRawTimerHrs) = False Then
                '
                'Analyse to get date and time
                '
                For i = 0 To abRawTimerDays.GetUpperBound(0)
                    If abRawTimerDays(i) <> 0 Then pDaysToGo += 1
                Next
                ' Each day is marked by two non-zero bytes, so the byte count is halved to get
                ' days.
                pDaysToGo /= 2

                For i = 0 To abRawTimerHrs.GetUpperBound(0)
                    If abRawTimerHrs(i) <> 0 Then pHoursToGo += 1
                Next
                pHoursToGo /= 2
                ' Capped at 23 so the hour part never rolls over into another day.
                If pHoursToGo > 23 Then pHoursToGo = 23
                '
                'Get todays Date
                '
                pConnectedReleaseDate = DateAdd(DateInterval.Day, pDaysToGo, Now)
                pConnectedReleaseDate = pConnectedReleaseDate.Date
                pConnectedReleaseDate = DateAdd(DateInterval.Hour, HoursToGo, pConnectedReleaseDate)

                GetRawTimer = False
                Exit Function
            End If
        End If

        GetRawTimer = True
    End Function
    '
    'Resets timer with cut down function - has to be consitent with the release time
    '
    Public Function SetPopOffTimer() As Boolean
        Dim TodayMidnight As Date
        Dim i As Integer

        If cIDBlock.IntegratedPopoff = False Then
            SetPopOffTimer = False
            Exit Function
        End If

        TodayMidnight = Now.Date

        Array.Clear(abRawTimerDays, 0, abRawTimerDays.Length)
        Array.Clear(abRawTimerHrs, 0, abRawTimerHrs.Length)

        pHoursToGo = ReleaseTime
        ' Whole calendar days from today's midnight to the target date.
        pDaysToGo = DateDiff(DateInterval.Day, TodayMidnight, ReleaseDateAndTime)

        ReleaseDateAndTime = New Date(ReleaseDateAndTime.Year, ReleaseDateAndTime.Month, ReleaseDateAndTime.Day, ReleaseTime, 0, 0)
        ' The limit is on the whole time to release, in hours, as the release date picker's.
        If pDaysToGo * 24 + HoursToGo > 32768 Then
            MessageBox.Show("Release timer out of range", "Release Timer Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            SetPopOffTimer = True
            Exit Function
        End If

        i = 0
        ' Fills two 0xFF bytes per day from the start of the table, so 3 days sets bytes 0 to 5.
        Do Until pDaysToGo * 2 <= i
            abRawTimerDays(i) = &HFF
            abRawTimerDays(i + 1) = &HFF
            i += 2
        Loop

        ' Writes one fixed byte pair per hour, so 5 hours fills bytes 0 to 9.
        For i = 0 To (pHoursToGo * 2) - 1 Step 2
            abRawTimerHrs(i) = &H42
            abRawTimerHrs(i + 1) = &H59
        Next

        ' The days table goes out as 8 sectors of 512 bytes. Any failed write ends the function
        ' with True and leaves the cached date unchanged.
        If cComms.WriteData("Setting New Pop-Off Time", cIDBlock.ReleaseTimerTableAddr, TIMER_SECTOR_SIZE, 8, ClsComms.eMemLocation.Internal, abRawTimerDays) Then
            SetPopOffTimer = True
            Exit Function
        End If

        If cComms.WriteData("Setting LED Indicator", LED_FLASH_ADDRESS, LED_INDICATOR_PERIOD, eWriteOptions.Write_Only) Then
            cComms.GeneralError("Failed to Set Indicator LED Flashing")
            SetPopOffTimer = True
            Exit Function
        End If

        If cComms.WriteData("Setting New Pop Off Time", cIDBlock.ReleaseTimerTableAddr - TIMER_SECTOR_SIZE, TIMER_SIZE_HRS, 1, ClsComms.eMemLocation.Internal, abRawTimerHrs) Then
            SetPopOffTimer = True
            Exit Function
        End If

        ' The cached date is updated only after all three writes succeed.
        pConnectedReleaseDate = ReleaseDateAndTime
    End Function

    ReadOnly Property HoursToGo() As Integer
        Get
            Return pHoursToGo
        End Get
    End Property

    ReadOnly Property DaysToGo() As Integer
        Get
            Return pDaysToGo
        End Get
    End Property

    ReadOnly Property ConnectedReleaseDate() As Date
        Get
            Return pConnectedReleaseDate
        End Get
    End Property

    ''' <summary>
    ''' Drops minutes and seconds but keeps the hour, so 14:37:22 becomes 14:00:00.
    ''' </summary>
    Public Sub TrimTime(ByRef dtp As Date)
        dtp = DateAdd(DateInterval.Minute, -dtp.Minute, dtp)
        dtp = DateAdd(DateInterval.Second, -dtp.Second, dtp)
    End Sub
End Class
