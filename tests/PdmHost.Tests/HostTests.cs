// The add-in started as the vault client starts it, through PdmHost's dispatch, on a stand-in vault in a
// temporary folder. The vault has no licence (the licence server stand-in refuses every key).
using System;
using System.IO;
using System.Windows.Forms;
using EPDM.Interop.epdm;
using Xunit;

namespace PdmHost.Tests
{
    public class HostTests : IDisposable
    {
        const string Refused = "The licence of the add-in is not valid";
        readonly string root = Path.Combine(Path.GetTempPath(), "PdmHostTests-" + Guid.NewGuid().ToString("N"));
        readonly StringWriter output = new StringWriter();
        readonly Host host;

        public HostTests()
        {
            Environment.SetEnvironmentVariable("PDM_VAULT_ROOT", root);
            // The task run deletes every export folder in its temporary folder: keep its own, so that
            // other test projects running at the same time keep theirs.
            string temp = Directory.CreateDirectory(Path.Combine(root, "tmp")).FullName;
            Environment.SetEnvironmentVariable("TMPDIR", temp);
            Environment.SetEnvironmentVariable("Temp", temp);
            host = new Host("Vault1", output);
        }

        public void Dispose()
        {
            try { Directory.Delete(root, true); } catch (IOException) { }
        }

        [Fact]
        public void RunOnUnlicensedVaultEndsFailedWithTheLicenceMessageInItsLog()
        {
            EdmTaskStatus status = host.Run("Export", new[] { host.Vault.RootFolderPath });

            Assert.Equal(EdmTaskStatus.EdmTaskStat_DoneFailed, status);
            Assert.Contains(Refused, output.ToString());
        }

        [Fact]
        public void DetailsReturnTheLogControlWithTheRunsLog()
        {
            host.Run("Export", new[] { host.Vault.RootFolderPath });

            EdmCmd cmd = host.Details("Export");

            Assert.Equal("Log", cmd.mbsComment);
            Assert.Contains(Host.Texts((Control)cmd.mpoExtra), text => text.Contains(Refused));
        }
    }
}
