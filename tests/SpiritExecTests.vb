' 005_SpiritExec: the launcher for the 32-bit host stops at its licence check (no dongle, no licence server).
Public Class SpiritExecTests

    <Fact>
    Public Sub WithNoLicenceItEndsWithItsMessage()
        Dim r As New SpiritExec64Tests.Run
        Dim f = Path.Combine(r.Dir, "a.mdg")
        File.WriteAllText(f, "drawing")
        r.Start("SpiritExec", "SpiritExec.exe", f)
        Assert.Contains("サーバーアドレスが設定されていません。", r.WaitFor("サーバーアドレスが設定されていません。"))
        Assert.DoesNotContain("OpenFile", r.Log)
    End Sub

End Class
