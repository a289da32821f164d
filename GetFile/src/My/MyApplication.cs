namespace My
{
    /// <summary>
    /// The computer and application objects of the My template (My.Computer, My.Application).
    /// </summary>
    internal class MyComputer : global::Microsoft.VisualBasic.Devices.Computer
    {
    }

    internal class MyApplication : global::Microsoft.VisualBasic.ApplicationServices.ConsoleApplicationBase
    {
    }
}
