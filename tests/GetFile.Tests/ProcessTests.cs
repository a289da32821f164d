using System;
using System.IO;
using EPDM.Interop.epdm;
using Talsaro.EPDM.GetFile;
using Xunit;

namespace GetFile.Tests
{
    /// <summary>
    /// A stand-in vault "GetFileTests" under a temp PDM_VAULT_ROOT: Projects\a.txt,
    /// Projects\Sub\b.txt, and bracket.txt twice (Projects\A with Number=A-1, Projects\B with
    /// Number=B-1). GetFile keeps its vault connection across runs, so the tests share it.
    /// </summary>
    public class VaultFixture
    {
        public readonly string Root = Path.Combine(Path.GetTempPath(), "GetFileTests-" + Guid.NewGuid().ToString("N"));
        private readonly IEdmVault5 vault;

        public VaultFixture()
        {
            Directory.CreateDirectory(Root);
            Environment.SetEnvironmentVariable("PDM_VAULT_ROOT", Root);
            vault = new EdmVault5Class();
            vault.LoginAuto("GetFileTests", 0);
            var projects = vault.GetFolderFromPath(vault.RootFolderPath).AddFolder(0, "Projects");
            Add(projects, "a.txt", "A", null);
            Add(projects.AddFolder(0, "Sub"), "b.txt", "B", null);
            Add(projects.AddFolder(0, "A"), "bracket.txt", "bracket A", "A-1");
            Add(projects.AddFolder(0, "B"), "bracket.txt", "bracket B", "B-1");
        }

        private void Add(IEdmFolder5 folder, string name, string text, string number)
        {
            var source = Path.Combine(Root, name);
            File.WriteAllText(source, text);
            folder.AddFile(0, source);
            IEdmFolder5 parent;
            var file = vault.GetFileFromPath(Path.Combine(folder.LocalPath, name), out parent);
            if (number != null)
            {
                object value = number;
                var variables = file.GetEnumeratorVariable("");
                variables.SetVar("Number", "@", ref value);
                variables.Flush();
            }
            file.UnlockFile(0, "");
            File.Delete(source);
        }

        /// <summary>Writes GetFile's configuration beside it and runs Main; returns the destination.</summary>
        public string Run(string files)
        {
            var destination = Path.Combine(Root, "dest-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(destination);
            var exe = new Uri(typeof(CConfigurationOperations).Assembly.CodeBase).LocalPath;
            File.WriteAllText(exe + ".config",
                "<configuration><epdm><VaultName>GetFileTests</VaultName><DestinationFolder>" + destination +
                "</DestinationFolder><ResultManagement>3</ResultManagement><Folders>Projects</Folders></epdm></configuration>");
            Assert.Equal(0, Process.Main(new[] { "/F:" + files }));
            return destination;
        }
    }

    public class ProcessTests : IClassFixture<VaultFixture>
    {
        private readonly VaultFixture _vault;
        private readonly string _log = Environment.MachineName + "_";

        public ProcessTests(VaultFixture vault)
        {
            _vault = vault;
        }

        // The files found in the configured folders (sub folders included) are copied to the
        // destination; the missing name gets a log of its own, the files found none.
        [Fact]
        public void Main_CopiesTheFilesFoundAndLogsTheMissingOne()
        {
            var destination = _vault.Run("a.txt;b.txt;missing.txt");

            Assert.Equal("A", File.ReadAllText(Path.Combine(destination, "a.txt")));
            Assert.Equal("B", File.ReadAllText(Path.Combine(destination, "b.txt")));
            Assert.False(File.Exists(Path.Combine(destination, "missing.txt")));
            Assert.Equal(new[] { "le fichier : missing.txt n'a pas été trouvé" },
                File.ReadAllLines(Path.Combine(destination, _log + "missing.log")));
            Assert.False(File.Exists(Path.Combine(destination, _log + "a.log")));
        }

        // name$Prop=Value picks, of two files with that name, the one whose property has the value;
        // with a value no file has, nothing is fetched and the log names the property and value.
        [Fact]
        public void Main_FiltersOnThePropertyValue()
        {
            var destination = _vault.Run("bracket.txt$Number=B-1");
            Assert.Equal("bracket B", File.ReadAllText(Path.Combine(destination, "bracket.txt")));
            Assert.False(File.Exists(Path.Combine(destination, _log + "bracket.log")));

            destination = _vault.Run("bracket.txt$Number=C-1");
            Assert.False(File.Exists(Path.Combine(destination, "bracket.txt")));
            Assert.Equal(new[] { "le fichier : \"bracket.txt\" qui a la propriété : \"Number\" avec la valeur : \"C-1\" n'a pas été trouvé" },
                File.ReadAllLines(Path.Combine(destination, _log + "bracket.log")));
        }
    }
}
