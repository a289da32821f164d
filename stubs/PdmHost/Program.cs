// STAND-IN. This program is not the vault client: it is the part of the client that loads an add-in
// and sends it its commands, on the stand-in vault (stubs/EPDM.Interop.epdm), so that the add-in can be
// started here. It logs into vault NAME under $PDM_VAULT_ROOT, creates the class implementing IEdmAddIn5
// found in the dlls beside it, calls GetAddInInfo with a command manager that records (and prints) the
// hooks and menu commands, then sends one command, if the add-in hooked it:
//   PdmHost.exe <vault> menu <id> [path...]     EdmCmd_Menu with that command and the selection
//   PdmHost.exe <vault> setup <task>            EdmCmd_TaskSetup (the task is made if new); the pages in one
//                                               dialog, a tab each; OK sends EdmCmd_TaskSetupButton
//   PdmHost.exe <vault> run <task> <path...>    EdmCmd_TaskLaunch here, then, unless cancelled, EdmCmd_TaskRun
//                                               in the task host; prints the task's status and log
//   PdmHost.exe <vault> details <task>          EdmCmd_TaskDetails on the task's last run; shows the control
// The task host is this program as PdmTaskHost.exe, since the add-in runs a task only in a process whose
// name holds "task": `run` starts it with `--instance <guid>` and the selection the launch left.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using System.Xml.Linq;
using EPDM.Interop.epdm;

namespace PdmHost
{
    // Records what the add-in registers in GetAddInInfo.
    public class CmdMgr : IEdmCmdMgr5
    {
        readonly TextWriter output;
        public readonly List<EdmCmdType> Hooks = new List<EdmCmdType>();
        public readonly List<EdmTaskMenuCmd> Cmds = new List<EdmTaskMenuCmd>();

        public CmdMgr(TextWriter output) { this.output = output; }

        public void AddCmd(int lCmdID, string bsMenuString, int lEdmMenuFlags, string bsStatusBarHelp = "", string bsToolTip = "")
        {
            Cmds.Add(new EdmTaskMenuCmd { mlCmdID = lCmdID, mbsMenuString = bsMenuString, mlEdmMenuFlags = lEdmMenuFlags, mbsStatusBarHelp = bsStatusBarHelp });
            output.WriteLine("Menu command {0}: \"{1}\" (flags {2})", lCmdID, bsMenuString, lEdmMenuFlags);
        }

        public void AddHook(EdmCmdType eCmdType)
        {
            Hooks.Add(eCmdType);
            output.WriteLine("Hook: {0}", eCmdType);
        }
    }

    public class Host
    {
        readonly TextWriter output;
        public readonly EdmVault5 Vault = new EdmVault5();
        public readonly IEdmAddIn5 AddIn;
        public readonly CmdMgr CmdMgr;

        public Host(string vaultName, TextWriter output)
        {
            this.output = output;
            // The add-in finds its temporary folder as on Windows, under the name Temp.
            if (Environment.GetEnvironmentVariable("Temp") == null) Environment.SetEnvironmentVariable("Temp", Path.GetTempPath());
            Vault.LoginAuto(vaultName, 0);
            AddIn = LoadAddIn(Folder);
            CmdMgr = new CmdMgr(output);
            EdmAddInInfo info = new EdmAddInInfo();
            AddIn.GetAddInInfo(ref info, Vault, CmdMgr);
            output.WriteLine("Add-in {0} ({1}), {2}, version {3}, needs {4}.{5}", info.mbsAddInName, AddIn.GetType().FullName,
                info.mbsDescription, info.mlAddInVersion, info.mlRequiredVersionMajor, info.mlRequiredVersionMinor);
        }

        public static string Folder { get { return Path.GetDirectoryName(new Uri(typeof(Host).Assembly.CodeBase).LocalPath); } }

        // The first class implementing IEdmAddIn5 in the dlls that use the vault API.
        static IEdmAddIn5 LoadAddIn(string folder)
        {
            string api = typeof(IEdmAddIn5).Assembly.GetName().Name;
            foreach (string dll in Directory.GetFiles(folder, "*.dll"))
            {
                Assembly assembly;
                try { assembly = Assembly.LoadFrom(dll); } catch (BadImageFormatException) { continue; }
                if (!assembly.GetReferencedAssemblies().Any(a => a.Name == api)) continue;
                Type[] types;
                try { types = assembly.GetTypes(); } catch (ReflectionTypeLoadException e) { types = e.Types; }
                Type type = types.FirstOrDefault(t => t != null && t.IsClass && !t.IsAbstract && typeof(IEdmAddIn5).IsAssignableFrom(t));
                if (type != null) return (IEdmAddIn5)Activator.CreateInstance(type);
            }
            throw new InvalidOperationException("No add-in (a class implementing IEdmAddIn5) in the dlls of " + folder);
        }

        // Sends a command the add-in hooked (a menu command: one it added).
        bool Send(ref EdmCmd cmd, ref EdmCmdData[] data)
        {
            int id = cmd.mlCmdID;
            if (cmd.meCmdType == EdmCmdType.EdmCmd_Menu ? !CmdMgr.Cmds.Any(c => c.mlCmdID == id) : !CmdMgr.Hooks.Contains(cmd.meCmdType))
            {
                output.WriteLine("Not sent: the add-in did not register {0} {1}.", cmd.meCmdType, cmd.mlCmdID);
                return false;
            }
            cmd.mpoVault = Vault;
            AddIn.OnCmd(ref cmd, ref data);
            return true;
        }

        // The selection as the client hands it over: a row per file (mlLongData1 1) or folder.
        public EdmCmdData[] Selection(IEnumerable<string> paths)
        {
            return paths.Select(p =>
            {
                string path = Path.GetFullPath(p);
                IEdmFolder5 parent;
                IEdmFile5 file = Vault.GetFileFromPath(path, out parent);
                if (file != null) return new EdmCmdData { mbsStrData1 = path, mlLongData1 = 1, mlObjectID1 = file.ID, mlObjectID2 = parent.ID };
                IEdmFolder5 folder = Vault.GetFolderFromPath(path);
                if (folder == null) throw new ArgumentException("Not in the vault: " + p);
                return new EdmCmdData { mbsStrData1 = path, mlObjectID1 = folder.ID, mlObjectID2 = folder.ParentFolder == null ? 0 : folder.ParentFolder.ID };
            }).ToArray();
        }

        public void Menu(int id, string[] paths)
        {
            EdmCmd cmd = new EdmCmd { meCmdType = EdmCmdType.EdmCmd_Menu, mlCmdID = id };
            EdmCmdData[] data = Selection(paths);
            if (Send(ref cmd, ref data)) output.WriteLine("Menu command {0} done.", id);
        }

        public void Setup(string task)
        {
            EdmTaskProperties properties = new EdmTaskProperties(Vault, task);
            EdmCmd cmd = new EdmCmd { meCmdType = EdmCmdType.EdmCmd_TaskSetup, mpoExtra = properties };
            EdmCmdData[] data = new EdmCmdData[0];
            DateTime sent = DateTime.Now.AddSeconds(-1);
            if (!Send(ref cmd, ref data)) return;
            if (cmd.mbCancel) { output.WriteLine("Setup of {0} cancelled by the add-in.", task); return; }
            EdmTaskSetupPage[] pages;
            properties.GetSetupPages(out pages);
            if (pages == null || pages.Length == 0)
            {
                // The add-in keeps the error of a page it could not create to its log: the logs written meanwhile.
                output.WriteLine("The add-in set no setup page for {0}.", task);
                string logs = Path.Combine(Environment.GetEnvironmentVariable("Temp"), "PDMGatewayLogFiles");
                foreach (string log in Directory.Exists(logs) ? Directory.GetFiles(logs, "*.log").Where(f => File.GetLastWriteTime(f) >= sent) : new string[0])
                    output.WriteLine(File.ReadAllText(log));
                return;
            }
            if (!ShowPages(task, pages)) { output.WriteLine("Setup of {0} closed without saving.", task); return; }
            cmd = new EdmCmd { meCmdType = EdmCmdType.EdmCmd_TaskSetupButton, mpoExtra = properties };
            if (!Send(ref cmd, ref data)) return;
            output.WriteLine("Task {0} saved: flags {1}", task, properties.TaskFlags);
            foreach (EdmTaskMenuCmd menu in properties.MenuCmds ?? new EdmTaskMenuCmd[0])
                output.WriteLine("Task menu command {0}: \"{1}\" (flags {2})", menu.mlCmdID, menu.mbsMenuString, menu.mlEdmMenuFlags);
        }

        // The pages in one dialog, a tab each; true for OK.
        bool ShowPages(string task, EdmTaskSetupPage[] pages)
        {
            using (Form form = new Form { Text = "Task " + task, Width = 900, Height = 700 })
            {
                TabControl tabs = new TabControl { Dock = DockStyle.Fill };
                foreach (EdmTaskSetupPage page in pages)
                {
                    TabPage tab = new TabPage(page.mbsPageName) { AutoScroll = true };
                    try
                    {
                        if (page.mpoPageImpl == null) throw new InvalidOperationException("The add-in gave no control.");
                        tab.Controls.Add((Control)page.mpoPageImpl);
                    }
                    catch (Exception e)
                    {
                        output.WriteLine("Page {0} could not be created: {1}", page.mbsPageName, e.Message);
                        tab.Controls.Add(new Label { Text = e.Message, Dock = DockStyle.Fill });
                    }
                    tabs.TabPages.Add(tab);
                    output.WriteLine("Page: {0}", page.mbsPageName);
                }
                Button ok = new Button { Text = "OK", DialogResult = DialogResult.OK };
                Button cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel };
                FlowLayoutPanel buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, FlowDirection = FlowDirection.RightToLeft, AutoSize = true };
                buttons.Controls.AddRange(new Control[] { cancel, ok });
                form.Controls.Add(tabs);
                form.Controls.Add(buttons);
                form.AcceptButton = ok;
                form.CancelButton = cancel;
                return form.ShowDialog() == DialogResult.OK;
            }
        }

        // Launch on the client, then the run in the task host; there (guid given) the run itself.
        public EdmTaskStatus Run(string task, string[] paths, string guid = null)
        {
            EdmTaskInstance instance = new EdmTaskInstance(Vault, task, guid);
            EdmCmdData[] data = Selection(paths);
            EdmCmd cmd;
            if (guid == null)
            {
                cmd = new EdmCmd { meCmdType = EdmCmdType.EdmCmd_TaskLaunch, mpoExtra = instance };
                if (Send(ref cmd, ref data) && cmd.mbCancel)
                {
                    instance.SetStatus(EdmTaskStatus.EdmTaskStat_Cancelled);
                    output.WriteLine("Task {0} cancelled at launch.", task);
                    return instance.GetStatus();
                }
                string args = string.Join(" ", new[] { Vault.Name, "run", task, "--instance", instance.TaskGUID }.Concat((data ?? new EdmCmdData[0]).Select(d => d.mbsStrData1)).Select(a => "\"" + a + "\""));
                ProcessStartInfo start = new ProcessStartInfo(Path.Combine(Folder, "PdmTaskHost.exe"), args) { UseShellExecute = false, RedirectStandardOutput = true, RedirectStandardError = true };
                using (Process process = Process.Start(start))
                {
                    process.ErrorDataReceived += (s, e) => { if (e.Data != null) output.WriteLine(e.Data); };
                    process.BeginErrorReadLine();
                    output.Write(process.StandardOutput.ReadToEnd());
                    process.WaitForExit();
                }
                return instance.GetStatus();
            }
            cmd = new EdmCmd { meCmdType = EdmCmdType.EdmCmd_TaskRun, mpoExtra = instance };
            Send(ref cmd, ref data);
            output.WriteLine("Task {0} ({1}): {2}", task, instance.TaskGUID, instance.GetStatus());
            if (!string.IsNullOrEmpty(instance.StatusMessage)) output.WriteLine(instance.StatusMessage);
            if (!string.IsNullOrEmpty(instance.ExtraInfo)) output.WriteLine(instance.ExtraInfo.Replace("<BR>", Environment.NewLine));
            return instance.GetStatus();
        }

        // TaskDetails on the task's last run: the command with the add-in's control in mpoExtra.
        public EdmCmd Details(string task)
        {
            XElement last = XDocument.Load(Path.Combine(Vault.RootFolderPath, ".vault", "vault.xml")).Root
                .Elements("taskinstance").LastOrDefault(t => (string)t.Attribute("task") == task);
            if (last == null) throw new ArgumentException("Task " + task + " has not run.");
            EdmCmd cmd = new EdmCmd { meCmdType = EdmCmdType.EdmCmd_TaskDetails, mpoExtra = new EdmTaskInstance(Vault, task, (string)last.Attribute("guid")) };
            EdmCmdData[] data = new EdmCmdData[0];
            Send(ref cmd, ref data);
            return cmd;
        }

        // The text a control shows in its text boxes.
        public static IEnumerable<string> Texts(Control control)
        {
            return (control is TextBoxBase ? new[] { control.Text } : new string[0]).Concat(control.Controls.Cast<Control>().SelectMany(Texts));
        }
    }

    public static class Program
    {
        [STAThread]
        public static int Main(string[] args)
        {
            if (args.Length < 3)
            {
                Console.Error.WriteLine("Usage: PdmHost.exe <vault> menu <id> [path...] | setup <task> | run <task> <path...> | details <task>   (PDM_VAULT_ROOT names the folder of the vaults)");
                return 2;
            }
            try
            {
                Host host = new Host(args[0], Console.Out);
                string[] rest = args.Skip(3).ToArray();
                switch (args[1])
                {
                    case "menu":
                        host.Menu(int.Parse(args[2]), rest);
                        return 0;
                    case "setup":
                        host.Setup(args[2]);
                        return 0;
                    case "run":
                        bool taskHost = rest.Length > 1 && rest[0] == "--instance";
                        return host.Run(args[2], taskHost ? rest.Skip(2).ToArray() : rest, taskHost ? rest[1] : null) == EdmTaskStatus.EdmTaskStat_DoneOK ? 0 : 1;
                    case "details":
                        EdmCmd cmd = host.Details(args[2]);
                        Control control = cmd.mpoExtra as Control;
                        if (control == null) { Console.WriteLine("The add-in returned no control."); return 1; }
                        Console.WriteLine("{0}:", cmd.mbsComment);
                        foreach (string text in Host.Texts(control)) Console.WriteLine(text);
                        using (Form form = new Form { Text = args[2] + " - " + cmd.mbsComment, Width = 800, Height = 600 })
                        {
                            Button close = new Button { Text = "Close", DialogResult = DialogResult.Cancel, Dock = DockStyle.Bottom };
                            control.Dock = DockStyle.Fill;
                            form.Controls.Add(control);
                            form.Controls.Add(close);
                            form.CancelButton = close;
                            form.ShowDialog();
                        }
                        return 0;
                }
                Console.Error.WriteLine("Unknown command: " + args[1]);
                return 2;
            }
            catch (Exception e)
            {
                Console.Error.WriteLine(e.Message);
                return 1;
            }
        }
    }
}
