''' <summary>
''' Tests ClassMoon with xUnit: one captures Main's console output and checks its format; the other
''' checks MoonPhase is near zero at a known new moon, positive after it and negative before it.
''' </summary>
Public Class ClassMoonTests
    <Fact>
    Public Sub MainPrintsUtcTimeAndDaysToNearestNewMoon()
        Dim captured As New StringWriter()
        Dim original As TextWriter = Console.Out
        Console.SetOut(captured)
        Try
            ClassMoon.Main()
        Finally
            ' Restoring in Finally keeps a throwing Main from leaving later tests writing into the
            ' capture.
            Console.SetOut(original)
        End Try
        Assert.Matches("^UTC is now: \d{4}-\d\d-\d\d \d\d:\d\d:\d\dZ\r?\n\r?\nApprox days (since|until) new moon: \d+\.\d\r?\n$", captured.ToString())
    End Sub

    <Fact>
    Public Sub MoonPhaseCountsFromNearestNewMoon()
        Dim newMoon As New DateTime(2000, 1, 6, 18, 14, 0, DateTimeKind.Utc)
        Assert.InRange(ClassMoon.MoonPhase(newMoon), -1.0, 1.0)
        ' Seven days later should read about 7.
        Assert.InRange(ClassMoon.MoonPhase(newMoon.AddDays(7)), 6.0, 8.0)
        Assert.InRange(ClassMoon.MoonPhase(newMoon.AddDays(-3)), -4.0, -2.0)
    End Sub
End Class
