''' <summary>
''' Estimates how long a running operation still needs by extrapolating the time since construction
''' or the last Start call from a completion ratio between 0 and 1. RemainingTime caches its result
''' and recomputes at most every five seconds, rounding more coarsely as the estimate grows.
''' RemainingTimeText puts that estimate into German words for its two largest units, and
''' ElapsedTimeText shows the elapsed time as a clock-style string.
''' </summary>
Public Class RemainingTimeEstimater
    Private myStartTime As DateTime = Now
    ''' <summary>
    ''' -1 means no estimate is cached yet, so the next RemainingTime read must compute one.
    ''' </summary>
    Private lastReturnedTicks As Long = -1L
    Private lastReturnTime As DateTime = DateTime.MinValue

    Public Sub Start()
        myStartTime = Now
        lastReturnedTicks = -1
    End Sub

    Default Public ReadOnly Property RemainingTime(ByVal completionRatio As Single) As TimeSpan
        Get
            ' After the first read, for 5 s (50,000,000 ticks) after the last computation the
            ' cached value is returned, even if completionRatio has changed.
            If lastReturnedTicks < 0 Or (Now - lastReturnTime).Ticks >= 50000000L Then
                lastReturnTime = Now

                Dim elapsed As TimeSpan = Now - myStartTime
                If elapsed.Ticks <= 0L Then
                    lastReturnedTicks = TimeSpan.MaxValue.Ticks
                    Return TimeSpan.FromTicks(lastReturnedTicks)
                End If

                If completionRatio < 0.0F Then
                    completionRatio = 0.0F
                ElseIf completionRatio > 1.0F Then
                    completionRatio = 1.0F
                End If

                ' Zero progress gives TimeSpan.MaxValue, which RemainingTimeText shows as an empty
                ' string; full progress gives zero.
                If completionRatio = 0.0F Then
                    lastReturnedTicks = TimeSpan.MaxValue.Ticks
                    Return TimeSpan.FromTicks(lastReturnedTicks)
                ElseIf completionRatio = 1.0F Then
                    lastReturnedTicks = 0L
                    Return TimeSpan.FromTicks(lastReturnedTicks)
                End If

                ' Linear extrapolation is elapsed × (1/ratio − 1), so 60 s elapsed at ratio 0.25
                ' gives 60 × 3 = 180 s.
                Dim ticksEstimated As Long = CLng(CSng(elapsed.Ticks) * (1.0 / completionRatio - 1.0))

                'schätzt runden, um den Blick der Benutzer nicht zu verwirren
                Dim roundTicks As Long
                ' From one day on, estimates round to whole hours; from one hour on, to minutes;
                ' below that, to 5 s steps.
                If ticksEstimated >= 864000000000L Then
                    roundTicks = 36000000000L
                ElseIf ticksEstimated >= 36000000000L Then
                    roundTicks = 600000000L
                Else
                    roundTicks = 50000000L
                End If

                ' Rounds half up, so a 180 s estimate gives (1,800,000,000 + 25,000,000) \
                ' 50,000,000 = 36 steps, still 180 s. A 2 s estimate rounds to 0 and is then
                ' raised to 5 s, so an unfinished operation never shows zero.
                ticksEstimated = ((ticksEstimated + (roundTicks >> 1)) \ roundTicks) * roundTicks
                If ticksEstimated = 0L Then
                    ticksEstimated = roundTicks
                End If

                lastReturnedTicks = ticksEstimated
            End If

            Return TimeSpan.FromTicks(lastReturnedTicks)
        End Get
    End Property


    Public ReadOnly Property RemainingTimeText(ByVal completionRatio As Single) As String
        Get
            Dim remaining As TimeSpan = Me.RemainingTime(completionRatio)
            If remaining = TimeSpan.MaxValue Then Return String.Empty

            Dim nPart(3) As Integer
            nPart(0) = remaining.Days
            nPart(1) = remaining.Hours
            nPart(2) = remaining.Minutes
            nPart(3) = remaining.Seconds

            Dim singularPartName() As String = {"Tag", "Stunde", "Minute", "Sekunde"}
            Dim pluralPartName() As String = {"Tage", "Stunden", "Minuten", "Sekunden"}

            Dim sb As New System.Text.StringBuilder
            Dim partIndex As Integer = 0

            ' Writes the first nonzero unit, plus the next smaller one only if it is nonzero. For
            ' example, 1 day 3 h 20 min gives "1 Tag 3 Stunden" and 2 h 0 min 30 s gives "2
            ' Stunden"; an all-zero span gives an empty string.
            Do
                If nPart(partIndex) > 0 Then
                    sb.Append(nPart(partIndex).ToString)
                    sb.Append(" "c)
                    If nPart(partIndex) = 1 Then
                        sb.Append(singularPartName(partIndex))
                    Else
                        sb.Append(pluralPartName(partIndex))
                    End If

                    If partIndex >= 3 Then Exit Do

                    If nPart(partIndex + 1) > 0 Then
                        sb.Append(" "c)
                        sb.Append(nPart(partIndex + 1).ToString)
                        sb.Append(" "c)
                        If nPart(partIndex + 1) = 1 Then
                            sb.Append(singularPartName(partIndex + 1))
                        Else
                            sb.Append(pluralPartName(partIndex + 1))
                        End If
                    End If
                    Exit Do
                End If

                partIndex += 1
            Loop Until partIndex > 3

            Return sb.ToString
        End Get
    End Property

    Public ReadOnly Property ElapsedTime() As TimeSpan
        Get
            Return Now - myStartTime
        End Get
    End Property

    Public ReadOnly Property ElapsedTimeText() As String
        Get
            Dim sb As New System.Text.StringBuilder
            Dim elapsed As TimeSpan = Me.ElapsedTime
            ' Yields d.hh:mm:ss, h:mm:ss or m:ss, so 65 s gives "1:05" and 1 day 2 h 3 min 4 s
            ' gives "1.02:03:04".
            If elapsed.Days > 0 Then
                sb.Append(elapsed.Days.ToString)
                sb.Append("."c)
                sb.Append(elapsed.Hours.ToString("00"))
                sb.Append(":"c)
            ElseIf elapsed.Hours > 0 Then
                sb.Append(elapsed.Hours.ToString)
                sb.Append(":"c)
            End If

            If sb.Length > 0 Then
                sb.Append(elapsed.Minutes.ToString("00"))
            Else
                sb.Append(elapsed.Minutes.ToString)
            End If

            sb.Append(":"c)
            sb.Append(elapsed.Seconds.ToString("00"))

            Return sb.ToString
        End Get
    End Property

End Class
