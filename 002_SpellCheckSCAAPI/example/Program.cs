/*
 * Runs one spell check from the command line, polling IsBusy every 100 ms until it clears, then
 * shutting down and releasing the instance.
 */
using System;
using System.Threading;
using SpellCheckSCA_API;

// Spell checks the window whose handle is the first argument.
class Program
{
    static void Main(string[] args)
    {
        var api = new SpellCheckScaApi();
        var sca = api.CreateScaapi();
        api.Initilize(sca);
        api.StartProcess(sca);
        api.MessageComplete(sca, true);
        // Throws before any waiting if args[0] is missing or does not parse as a long.
        api.SpellCheck(sca, long.Parse(args[0]), true);
        while (api.IsBusy(sca))
            Thread.Sleep(100);
        Console.WriteLine("Spell check done.");
        api.ShutDownProcess(sca);
        api.Release(sca);
    }
}
