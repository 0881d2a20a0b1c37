Imports System.IO
Imports System.Text.RegularExpressions

Public Class IntruderAlarmTests
    Friend Const Project As String = "008_GadgeteerApp1GadgeteerApp1/src/GadgeteerApp1GadgeteerApp1"

    ''' <summary>
    ''' Reads the alert log that the program wrote in the card folder, one entry per line.
    ''' File.ReadAllLines throws if the folder or the file is missing.
    ''' </summary>
    Friend Shared Function Alerts(alarm As Device) As String()
        Return File.ReadAllLines(Path.Combine(alarm.Folder, "sdcard", "alerts.txt"))
    End Function

    <Fact>
    Public Sub ABrightReadingSoundsTheAlarmAndSavesTheAlert()
        Using alarm As New Device(Project, card:=True)
            ' Socket 2 is the light sensor, and a reading of 70 counts as bright enough to raise
            ' the alarm.
            alarm.Send("light 2 70")
            alarm.WaitFor("Intruder detected")
            Dim output As List(Of String) = alarm.Finish()
            Assert.Contains("Speaker[4] Play 800/300 300/300 700/300 200/300", output)
            Dim saved As String = Assert.Single(Alerts(alarm))
            ' The saved entry is an up-time stamp in brackets followed by the alert with its
            ' reading. The next check wants the same text printed as well.
            Assert.Matches("^\[Up time[^\]]+\]Alert! Light level: 70$", saved)
            Assert.Contains(saved, output)
        End Using
    End Sub

    <Fact>
    Public Sub WithoutACardTheMessagesOnlyReachTheOutput()
        Using alarm As New Device(Project)
            alarm.Send("light 2 70")
            ' With no sdcard folder the program still prints the alert, then this prompt, instead
            ' of writing the log.
            alarm.WaitFor("Insert the SD Card into the SD Module")
            Dim output As List(Of String) = alarm.Finish()
            Assert.Contains(output, Function(line) line.EndsWith("]Alert! Light level: 70"))
            Assert.Contains("Intruder detected but cannot save this record to file!", output)
            ' The program must not create the card folder itself when no card is present.
            Assert.False(Directory.Exists(Path.Combine(alarm.Folder, "sdcard")))
        End Using
    End Sub
End Class

Public Class PoliceCallTests
    <Fact>
    Public Sub LightThatStaysCallsThePoliceOnce12SecondsAfterTheFirstAlert()
        Using alarm As New Device(IntruderAlarmTests.Project, card:=True)
            alarm.Send("light 2 70")
            Dim firstAlert As Integer = alarm.WaitFor("]Alert! Light level: 70")
            Dim called As Integer = alarm.WaitFor("]Police called")
            ' The call is due 12 s after the first alert, and 11 to 14 s leaves room for delay on
            ' the output.
            Assert.InRange((alarm.TimeOf(called) - alarm.TimeOf(firstAlert)).TotalSeconds, 11, 14)
            alarm.Finish()
            ' Bright readings keep coming, yet the log must hold exactly one police call.
            Assert.Single(IntruderAlarmTests.Alerts(alarm), Function(line) line.EndsWith("]Police called"))
        End Using
    End Sub
End Class

Public Class AlarmCancelTests
    <Fact>
    Public Sub ALowReadingCancelsTheAlarmAndThePoliceCall()
        Using alarm As New Device(IntruderAlarmTests.Project, card:=True)
            alarm.Send("light 2 70")
            alarm.WaitFor("Intruder detected")
            ' Any later reading is low, so every reading taken from here on prints the all-clear
            ' line.
            alarm.Send("light 2 10")
            ' The fifth low reading comes 15 s after the alert, 3 s after the police call was due.
            alarm.WaitFor("No intruder detected, all OK", 5)
            Dim output As List(Of String) = alarm.Finish()
            Assert.Contains("Speaker[4] Stop", output)
            Dim saved As String() = IntruderAlarmTests.Alerts(alarm)
            ' saved(0) is the alert and saved(1) the cancel entry.
            Assert.EndsWith("]Alarm cancelled: low light level.", saved(1))
            ' Only the raised alarm is cancelled: the low readings after it log nothing more.
            Assert.Equal(2, saved.Length)
            Assert.DoesNotContain(saved, Function(line) line.Contains("Police"))
        End Using
    End Sub
End Class
