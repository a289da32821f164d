Imports System.IO
Imports Xunit

Public Class TraceTests
    ' GetFile configures its logging through Trace: the configuration file named is found beside the
    ' calling assembly and log4net is configured from it.
    <Fact>
    Public Sub Initialize_FindsTheNamedConfigBesideTheCaller()
        ' The directory comes from the assembly's CodeBase URI turned into a local path, so the
        ' config file lands where FindTraceConfig looks beside the caller.
        Dim dir = Path.GetDirectoryName(New Uri(GetType(TraceTests).Assembly.CodeBase).LocalPath)
        Dim logFile = Path.Combine(dir, "trace-test.log")
        ' The config routes every level to one file appender with a bare message pattern, so the
        ' log holds just the written text.
        File.WriteAllText(Path.Combine(dir, "tracetest.config"),
            "<log4net><appender name=""f"" type=""log4net.Appender.FileAppender""><file value=""" & logFile & """/>" &
            "<layout type=""log4net.Layout.PatternLayout""><conversionPattern value=""%message%newline""/></layout></appender>" &
            "<root><level value=""ALL""/><appender-ref ref=""f""/></root></log4net>")

        ' FindTraceConfig must return the full path beside the test assembly, not the bare name.
        Assert.Equal(Path.Combine(dir, "tracetest.config"), Talsaro.Library.Trace.FindTraceConfig("tracetest.config"))
        Talsaro.Library.Trace.Initialize("tracetest.config")
        log4net.LogManager.GetLogger(GetType(TraceTests)).Info("written through Trace")
        ' Shutdown closes the appender before the log file is read back.
        log4net.LogManager.Shutdown()
        Assert.Contains("written through Trace", File.ReadAllText(logFile))
    End Sub
End Class
