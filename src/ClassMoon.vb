Public Class ClassMoon
    Public Shared Sub Main()
        Dim days As Double = MoonPhase(Now.ToUniversalTime())

        Dim output As String = "UTC is now: " & Now.ToUniversalTime().ToString("u") + ControlChars.NewLine + ControlChars.NewLine

        ' Negative means the coming new moon is closer than the last one.
        If days < 0 Then
            output &= "Approx days until new moon: " + (-days).ToString("F1")
        Else
            output &= "Approx days since new moon: " + days.ToString("F1")
        End If

        Console.WriteLine(output)
    End Sub

    ' Return approximate number of days since last new moon
    ' When result is negative, returns approx. days until next new moon
    Public Shared Function MoonPhase(dateUtc As DateTime) As Double
        Dim delta As Double, DaysSinceReferenceDate As Double, Phases As Double

        ' Number of days since the reference date
        DaysSinceReferenceDate = dateUtc.Subtract(#1/1/1600#).TotalDays

        ' Convert to number of "moon phases"
        ' The new moon cycle repeats every ~29.5 days
        Phases = DaysSinceReferenceDate * 0.03386319 - 12.5

        ' Days since new moon
        delta = Math.IEEERemainder(Phases, 1) * 29.53059
        ' IEEERemainder rounds to the nearest whole phase, so delta stays within about ±14.8 days;
        ' a remainder of 0.25 gives 7.4 days.
        Return delta
    End Function


End Class
