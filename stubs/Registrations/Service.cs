// Stand-in of the licence server "Registrations.Service" that ePDMGatewayStandard2014
// (clmyCAD.RegistrationsPDM, CheckValidity) and SYVERIOControlsRdWpfTitle (swfAbout) call. The real
// component cannot be had. This one keeps the encrypted keys it is given (*.Lynkey files in the
// Registrations folders) and hands them back, but it never grants anything: every product, edition,
// serial and key is refused (NotValid), and its licence form says so. The licence checks of
// ePDMGatewayStandard2014 and TalsaroEPDMGateway stay in force.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Microsoft.Win32;

namespace Registrations
{
    public class Service
    {
        // NotValid must stay 0: clmyCAD converts the result to Boolean.
        public enum ValidityType
        {
            NotValid = 0,
            Free = 1
        }

        public string LocalePDMID { get; set; } = "";
        public string SerialSOLIDWORKSPDM { get; set; } = "";
        public bool ShowFormLicenceInCheck { get; set; }

        // The folders clmyCAD writes the keys into: all users first, then the current user.
        static IEnumerable<string> KeyFolders()
        {
            foreach (var root in new[] { Environment.SpecialFolder.CommonApplicationData, Environment.SpecialFolder.LocalApplicationData })
            {
                string folder = Path.Combine(Environment.GetFolderPath(root), "Raldelix", "Registrations");
                if (Directory.Exists(folder)) yield return folder;
            }
        }

        static IEnumerable<string> KeyFiles()
        {
            return KeyFolders().SelectMany(f => Directory.GetFiles(f, "*.Lynkey"));
        }

        static string ReadKey(string file)
        {
            try { return File.ReadAllText(file).Trim(); } catch (IOException) { return ""; }
        }

        public bool CheckLicenseAlreadyExists(string encryptedKey, bool showMessage)
        {
            if (string.IsNullOrEmpty(encryptedKey)) return true; // nothing to add
            bool known = KeyFiles().Any(f => ReadKey(f) == encryptedKey.Trim());
            if (known && showMessage) MessageBox.Show("This licence key is already registered.", "Registrations");
            return known;
        }

        public IEnumerable<string> GetEncryptedLicensesPDM()
        {
            return KeyFiles().Select(ReadKey).Where(k => k != "").Distinct().ToList();
        }

        // Every product and edition is refused, whatever keys, serial or PDM ID were given.
        public ValidityType CheckToolPDM(string product, string edition, string version, ref int nbExported,
                                         string vaultName, string pdmId, bool showMessage)
        {
            nbExported = 0;
            if (showMessage) ShowRefusal(product + " " + edition, version);
            return ValidityType.NotValid;
        }

        public void ShowLicense(bool modal, bool checkAll, string product, string version)
        {
            if (ShowFormLicenceInCheck || modal) ShowRefusal(product, version);
        }

        public static void RegistrationsShow(string suiteName, bool modal)
        {
            ShowRefusal(suiteName, "");
        }

        // "26.1.0" -> "SP26.01.00", the shape of swfAbout's placeholder "SP##.##.##".
        public static string FormatSPVersion(string displayVersion)
        {
            var parts = (displayVersion ?? "").Split('.').Where(p => p != "").Take(3)
                        .Select(p => p.Trim().PadLeft(2, '0')).ToArray();
            return parts.Length == 0 ? "" : "SP" + string.Join(".", parts);
        }

        // An improvement request is written as a text file in the user's Registrations folder;
        // the stand-in sends nothing anywhere. Returns the file written.
        public static string CreateRequest(string productName, string productVersion, string suiteName, string suiteVersion)
        {
            string folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Raldelix", "Registrations");
            Directory.CreateDirectory(folder);
            string file = Path.Combine(folder, "Request " + DateTime.Now.ToString("yyyy-MM-dd HH.mm.ss") + ".txt");
            File.WriteAllLines(file, new[] { "Product: " + productName, "Version: " + productVersion,
                                             "Suite: " + suiteName, "Suite version: " + suiteVersion });
            return file;
        }

        public static string GetSolidWorksSerial()
        {
            try
            {
                using (var key = Registry.LocalMachine.OpenSubKey(@"SOFTWARE\SolidWorks\Security"))
                    return key?.GetValue("Serial Number")?.ToString() ?? "";
            }
            catch (Exception) { return ""; }
        }

        static void ShowRefusal(string product, string version)
        {
            string text = "No licence is valid for " + (product + " " + version).Trim() + ".\r\n" +
                          "This licence server is a stand-in: it refuses every serial, key and product.";
            using (var form = new Form { Text = "Registrations", Width = 460, Height = 170, StartPosition = FormStartPosition.CenterScreen,
                                         FormBorderStyle = FormBorderStyle.FixedDialog, MinimizeBox = false, MaximizeBox = false })
            {
                var label = new Label { Text = text, Dock = DockStyle.Fill, Padding = new Padding(10) };
                var close = new Button { Text = "Close", DialogResult = DialogResult.OK, Dock = DockStyle.Bottom };
                form.Controls.Add(label);
                form.Controls.Add(close);
                form.AcceptButton = close;
                form.ShowDialog();
            }
        }
    }
}
