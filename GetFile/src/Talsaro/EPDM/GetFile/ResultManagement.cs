namespace Talsaro.EPDM.GetFile
{
    /// <summary>
    /// What is opened after each file (configuration key ResultManagement): ALL the file and,
    /// after a warning, its log; COPIED the file only; ERROR the log only; any other value nothing.
    /// </summary>
    public enum ResultManagement
    {
        ALL = 0,
        COPIED = 1,
        ERROR = 2
    }
}
