''' <summary>
''' Module1's waits, logs and sound, through the native stand-ins built beside the program.
''' </summary>
Public Class Module1Tests

    ''' <summary>
    ''' Module1 writes its logs to this folder, so the tests read and delete files here.
    ''' </summary>
    Private Shared ReadOnly ProgramFolder As String = Global.KANTCTL2.My.MyProject.Application.Info.DirectoryPath

    <Fact>
    Public Sub Waits_CountAndLastAtLeastTheTimeAsked()
        Dim clock = Stopwatch.StartNew()
        ' sleepTimer returns msec, so 0.2 s gives 0.2 * 1000 = 200.
        Assert.Equal(200.0, Module1.sleepTimer(0.2F))
        Assert.True(clock.ElapsedMilliseconds >= 200)

        clock.Restart()
        ' 250 ms / 10 = 25 slices. For 0.005 s, Int(0.5) is 0, so the For loop from 0 to -1 never
        ' runs and 0 is returned.
        Assert.Equal(25.0, Module1.WaitTimer1(0.25F))
        Assert.True(clock.ElapsedMilliseconds >= 250)
        Assert.Equal(0.0, Module1.WaitTimer1(0.005F))

        clock.Restart()
        ' WaitTimer returns Timer, so only the elapsed time is checked.
        Module1.WaitTimer(0.2F)
        Assert.True(clock.ElapsedMilliseconds >= 200)
        ' After about 24.8 days of uptime the signed tick count is negative.
        Environment.SetEnvironmentVariable("KERNEL32_TICKS_FROM", "3000000000")
        clock.Restart()
        Module1.WaitTimer(0.2F)
        Assert.True(clock.ElapsedMilliseconds >= 200)
        ' Clearing the variable keeps the shifted tick count away from the WaitTimer2 check below.
        Environment.SetEnvironmentVariable("KERNEL32_TICKS_FROM", Nothing)

        clock.Restart()
        ' 200 ms / 10 gives 20 slices, with a DoEvents before each.
        Assert.Equal(20.0, Module1.WaitTimer2(0.2F))
        Assert.True(clock.ElapsedMilliseconds >= 200)
    End Sub

    <Fact>
    Public Sub Logmake_sp_AppendsAndRollsOverAtOneMillionBytes()
        Dim log = IO.Path.Combine(ProgramFolder, "KANTCTL3.log")
        Dim bak = IO.Path.Combine(ProgramFolder, "KANTCTL3_bak.log")
        ' With no log, FileLen fails, so logmake_sp skips rollover, jumps to noploge and creates
        ' the file. With no backup, no Kill is needed later.
        IO.File.Delete(log)
        IO.File.Delete(bak)

        Module1.logmake_sp("first")
        Assert.Matches("^\d\d年\d\d月\d\d日　\d\d時\d\d分\d\d秒\d{3}ミリ  first$", IO.File.ReadAllLines(log).Single())

        ' Under the limit the log only grows; from 1,000,000 bytes on it becomes the backup.
        IO.File.WriteAllText(log, New String("a"c, 999999))
        ' 999,999 bytes is under the limit, so this only appends, and the appended line lifts the
        ' size past it.
        Module1.logmake_sp("under")
        Assert.False(IO.File.Exists(bak))
        Dim full = IO.File.ReadAllText(log)
        ' The log is now at least 1,000,000 bytes with no backup, so it is renamed as is and
        ' "second" starts a new log.
        Module1.logmake_sp("second")
        Assert.Equal(full, IO.File.ReadAllText(bak))
        Assert.EndsWith("  second", IO.File.ReadAllLines(log).Single())

        ' Exactly 1,000,000 passes the >= test. A backup now exists, so the Kill branch runs
        ' before Rename.
        IO.File.WriteAllText(log, New String("b"c, 1000000))
        Module1.logmake_sp("third")
        Assert.Equal(New String("b"c, 1000000), IO.File.ReadAllText(bak))
        Assert.EndsWith("  third", IO.File.ReadAllLines(log).Single())
    End Sub

    <Fact>
    Public Sub LOG_write_WritesOnlyWhenDebugFlagIsOne()
        Dim log = IO.Path.Combine(ProgramFolder, "kantctl_log.LOG")
        IO.File.Delete(log)
        Module1.DEBUG_FLG = "0"
        ' With DEBUG_FLG "0", LOG_write exits before opening any file.
        Module1.LOG_write("hidden")
        Assert.False(IO.File.Exists(log))
        Module1.DEBUG_FLG = "1"
        Module1.LOG_write("shown")
        Assert.Equal({"shown"}, IO.File.ReadAllLines(log))
    End Sub

    <Fact>
    Public Sub WavePlay_IgnoresASoundThatCannotBePlayed()
        ' sndPlaySound's result is never checked, so the test passes as long as nothing throws.
        Module1.WavePlay("no such sound.wav")
    End Sub
End Class
