// Stand-in of the vault client's API (EPDM.Interop.epdm): a task's properties (its named values, flags,
// setup pages and menu commands) and a task instance (values, status, progress), kept in the vault.
// The host creates them and hands them to the add-in.
using System;
using System.Linq;
using System.Xml.Linq;

namespace EPDM.Interop.epdm
{
    // Named values kept under an element of vault.xml.
    public abstract class EdmTaskValues
    {
        internal readonly EdmVault5 Vault;

        internal EdmTaskValues(IEdmVault5 vault) { Vault = (EdmVault5)vault; }

        internal abstract XElement El { get; }

        public object GetValEx(string bsValName)
        {
            XElement value = El.Elements("value").FirstOrDefault(v => Store.Str(v, "name") == bsValName);
            return value == null ? null : value.Value;
        }

        public void SetValEx(string bsValName, object oValue)
        {
            XElement value = El.Elements("value").FirstOrDefault(v => Store.Str(v, "name") == bsValName);
            string text = EdmVariable.Write(oValue);
            if (value == null) El.Add(new XElement("value", new XAttribute("name", bsValName), text));
            else value.Value = text;
            Vault.Store.Save();
        }
    }

    // The task NAME of the vault, made on first use.
    public class EdmTaskProperties : EdmTaskValues, IEdmTaskProperties
    {
        public EdmTaskProperties(IEdmVault5 vault, string taskName) : base(vault)
        {
            TaskName = taskName;
            if (El == null) { Vault.Store.Doc.Add(new XElement("task", new XAttribute("name", taskName), new XAttribute("flags", 0))); Vault.Store.Save(); }
        }

        internal override XElement El { get { return Vault.Store.All("task").FirstOrDefault(t => Store.Str(t, "name") == TaskName); } }

        public string TaskName { get; private set; }

        public int TaskFlags
        {
            get { return Store.Int(El, "flags"); }
            set { El.SetAttributeValue("flags", value); Vault.Store.Save(); }
        }

        // Set by the add-in, shown by the host.
        public EdmTaskSetupPage[] SetupPages { get; private set; }
        public EdmTaskMenuCmd[] MenuCmds { get; private set; }

        public void GetSetupPages(out EdmTaskSetupPage[] ppoPages) { ppoPages = SetupPages; }
        public void SetSetupPages(EdmTaskSetupPage[] ppoPages) { SetupPages = ppoPages; }
        public void SetMenuCmds(EdmTaskMenuCmd[] ppoCmds) { MenuCmds = ppoCmds; }
    }

    // A run of the task NAME; a new one (no GUID given) starts running with a copy of the task's values.
    public class EdmTaskInstance : EdmTaskValues, IEdmTaskInstance
    {
        public EdmTaskInstance(IEdmVault5 vault, string taskName, string taskGuid = null) : base(vault)
        {
            TaskName = taskName;
            TaskGUID = string.IsNullOrEmpty(taskGuid) ? Guid.NewGuid().ToString("B").ToUpperInvariant() : taskGuid;
            if (El != null) return;
            XElement task = Vault.Store.All("task").FirstOrDefault(t => Store.Str(t, "name") == taskName);
            Vault.Store.Doc.Add(new XElement("taskinstance", new XAttribute("guid", TaskGUID), new XAttribute("task", taskName),
                new XAttribute("status", EdmTaskStatus.EdmTaskStat_Running), task == null ? null : task.Elements("value").Select(v => new XElement(v))));
            Vault.Store.Save();
        }

        internal override XElement El { get { return Vault.Store.All("taskinstance").FirstOrDefault(t => Store.Str(t, "guid") == TaskGUID); } }

        public string TaskName { get; private set; }
        public string TaskGUID { get; private set; }

        public EdmTaskStatus GetStatus() { return (EdmTaskStatus)Enum.Parse(typeof(EdmTaskStatus), Store.Str(El, "status")); }

        // The host sets EdmTaskStat_CancelPending to ask the add-in to stop.
        public void SetStatus(EdmTaskStatus eStatus, int lHResult = 0, string bsCustomMsg = "", object poNextTaskVars = null, string bsExtraInfo = "")
        {
            El.SetAttributeValue("status", eStatus);
            Vault.Store.Save();
            StatusMessage = bsCustomMsg;
            ExtraInfo = bsExtraInfo;
        }

        // Shown by the host.
        public string StatusMessage { get; private set; }
        public string ExtraInfo { get; private set; }
        public int ProgressMax { get; private set; }
        public int ProgressPos { get; private set; }
        public string ProgressText { get; private set; }

        public void SetProgressRange(int lMax, int lPos, string bsDocStr) { ProgressMax = lMax; ProgressPos = lPos; ProgressText = bsDocStr; }
        public void SetProgressPos(int lPos, string bsDocStr) { ProgressPos = lPos; ProgressText = bsDocStr; }
    }
}
