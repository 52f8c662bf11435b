/*
 * Tests SpellCheckScaApi: IsBusy on a null instance throws NullReferenceException, and a check
 * queued before StartProcess stays busy until the process answers, after which Release makes
 * StartProcess throw.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Threading;
using SpellCheckSCA_API;
using Xunit;

// Runs against the stand-in for sa.exe in stubs/ (install.sh), with MONO_IOMAP=all.
public class SpellCheckScaApiTests
{
    [Fact]
    public void NullInstanceThrows()
    {
        Assert.Throws<NullReferenceException>(() => new SpellCheckScaApi().IsBusy(null));
    }

    [Fact]
    public void SpellCheckIsBusyUntilAnswered()
    {
        var api = new SpellCheckScaApi();
        var sca = api.CreateScaapi();
        Directory.CreateDirectory(@"C:\Program Files (x86)\Spell Check Anywhere");
        api.Initilize(sca);
        api.SpellCheck(sca, 1, true);
        // Busy is already true here, before StartProcess, so the request is pending rather than
        // served.
        Assert.True(api.IsBusy(sca));
        api.StartProcess(sca);
        try
        {
            var waited = Stopwatch.StartNew();
            // The 30-second cap stops the test hanging if the process never answers; the assert
            // below then fails instead.
            while (api.IsBusy(sca) && waited.Elapsed.TotalSeconds < 30)
                Thread.Sleep(100);
            Assert.False(api.IsBusy(sca));
        }
        finally
        {
            api.ShutDownProcess(sca);
        }
        api.Release(sca);
        Assert.ThrowsAny<InvalidOperationException>(() => api.StartProcess(sca));
    }
}
