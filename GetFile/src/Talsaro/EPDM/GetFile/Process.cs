/*
 * Fetches files named on the command line from an EPDM vault, can copy them to a destination
 * folder, and opens the file or a per-file log. Main reads the configuration, logs in once through
 * ConnectToEPDM, splits the file list and hands it to BatchProcess. For each entry, BatchProcess
 * searches with SearchFile and uses the match count and lock state to decide whether to fetch. It
 * writes warnings to a log, calls GetFileFromPath, and opens the results according to the
 * ResultManagement setting. The vault, user, user manager and configuration are static fields that
 * must be set before BatchProcess runs.
 */
using EPDM.Interop.epdm;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Talsaro.EPDM.GetFile
{
    internal static class Process
    {
        /// <summary>
        /// Holds the shared vault session: null until ConnectToEPDM creates it, and set back to
        /// null when automatic login fails.
        /// </summary>
        private static IEdmVault5 riedmVault;
        private static CConfigurationOperations _aegfcoConfiguration;
        private static string _ssVaultName;
        private static string _ssOutPutFileName;
        private static IEdmUser5 _iedmUser;
        private static IEdmUserMgr5 _iedmUserMgr;

        [STAThread()]
        public static int Main(string[] argv)
        {
            try
            {
                Talsaro.Library.Trace.Initialize();
                _aegfcoConfiguration = new CConfigurationOperations();
                string ssDestinationFolder = "";
                _ssVaultName = _aegfcoConfiguration.EpdmVaultName;
                if (_ssVaultName != "")
                    ConnectToEPDM();
                string[] aFile = null;
                // The first argument is read as "/F", one separator character, then a
                // semicolon-separated list. Substring(3) drops those three characters, so
                // "/F:a.sldprt;b.sldprt" gives two entries. Only argv[0] is read.
                if (argv[0].Contains("/F"))
                    aFile = argv[0].Substring(3).Split(Conversions.ToChar(";"));
                ssDestinationFolder = _aegfcoConfiguration.DestinationFolder;
                BatchProcess(aFile, ssDestinationFolder);
            }
            catch (Exception ex)
            {
                _aegftTools.TraceLog(ex.Message, EventLogEntryType.Error);
            }

            // The exit code is 0 in every case, including when an exception was traced.
            return 0;
        }

        public static bool BatchProcess(string[] v_arssFiles, string v_ssDestinationDirectoryPath)
        {
            bool retour = default;
            var r_ssFulFilePath= "";
            string ssFileName;
            var listeFichiers = new List<IEdmSearchResult5>();
            bool bWarnOrErr = false;
            // A value of 0 means the matched vault file is fetched and opened, and -1 means it is
            // skipped. Every match-count branch below sets it, so no value carries over from the
            // previous entry.
            int bSkipFile = default;
            string sfindVariable = null;
            string sfindVariableValue = null;
            try
            {
                foreach (string ssFileNameTemp in v_arssFiles)
                {
                    bWarnOrErr = false;
                    sfindVariable = null;
                    sfindVariableValue = null;
                    // An entry may carry a variable filter written as name$Variable=Value. For
                    // example, "part.sldprt$Number=42" searches for part.sldprt whose Number
                    // variable is 42. Without "=", the [1] index on the inner split throws, and
                    // the catch ends the whole batch.
                    if (ssFileNameTemp.Contains("$"))
                    {
                        ssFileName = ssFileNameTemp.Split(Conversions.ToChar("$"))[0];
                        sfindVariable = ssFileNameTemp.Split(Conversions.ToChar("$"))[1].Split(Conversions.ToChar("="))[0];
                        sfindVariableValue = ssFileNameTemp.Split(Conversions.ToChar("$"))[1].Split(Conversions.ToChar("="))[1];
                    }
                    else
                    {
                        ssFileName = ssFileNameTemp;
                    }

                    // The log name is the computer name, an underscore, and the file name without
                    // extension, so part.sldprt fetched from PC01 gives PC01_part.log. The old log
                    // is deleted first because the writes below append.
                    _ssOutPutFileName = Path.Combine(_aegfcoConfiguration.DestinationFolder, GetComputerName((EdmVault5)riedmVault) + "_" + Path.GetFileNameWithoutExtension(ssFileName) + ".log");
                    if (File.Exists(_ssOutPutFileName))
                        File.Delete(_ssOutPutFileName);
                    listeFichiers = SearchFile(ssFileName, sfindVariable, sfindVariableValue);
                    if (listeFichiers.Count == 1)
                    {
                        // A lock by another user is reported, but the vault copy is still fetched
                        // because bSkipFile is 0.
                        if (listeFichiers[0].LockedByUserID != 0 && listeFichiers[0].LockedByUserID != _iedmUser.ID)
                        {
                            using (StreamWriter w = File.AppendText(_ssOutPutFileName))
                            {
                                Log("le fichier : " + ssFileName + " est en cours de modification par : " + listeFichiers[0].LockedByUserName, w);
                                w.Close();
                            }

                            r_ssFulFilePath = listeFichiers[0].Path;
                            bWarnOrErr = true;
                            bSkipFile = 0;
                        }
                        else if (listeFichiers[0].LockedByUserID == _iedmUser.ID)
                        {
                            // Here the current user has the file checked out, so the local copy
                            // holds their edits. Fetching from the vault would overwrite it, so
                            // the entry is skipped and only the log reports it.
                            r_ssFulFilePath = listeFichiers[0].Path;
                            using (StreamWriter w = File.AppendText(_ssOutPutFileName))
                            {
                                Log("Vous avez extrait le fichier : " + ssFileName + ", sa copie depuis le coffre est impossible, car cela écraserai la version en cours de modification", w);
                                w.Close();
                            }

                            bWarnOrErr = true;
                            bSkipFile = -1;
                        }
                        else
                        {
                            // This branch is reached when LockedByUserID is 0. The file is fetched
                            // with no log entry and bWarnOrErr stays false, so ERROR mode opens
                            // nothing.
                            r_ssFulFilePath = listeFichiers[0].Path;
                            bSkipFile = 0;
                        }
                    }
                    else if (listeFichiers.Count == 0)
                    {
                        using (StreamWriter w = File.AppendText(_ssOutPutFileName))
                        {
                            string message;
                            if (sfindVariable != null && sfindVariableValue != null)
                            {
                                message = "le fichier : \"" + ssFileName + "\" qui a la propriété : \"" + sfindVariable + "\" avec la valeur : \"" + sfindVariableValue + "\" n'a pas été trouvé";
                            }
                            else
                            {
                                message = "le fichier : " + ssFileName + " n'a pas été trouvé";
                            }

                            Log(message, w);
                            w.Close();
                        }

                        bWarnOrErr = true;
                        bSkipFile = -1;
                    }
                    else if (listeFichiers.Count > 1)
                    {
                        // More than one match counts as ambiguous and nothing is fetched. This
                        // includes the same file found under two overlapping configured folders.
                        using (StreamWriter w = File.AppendText(_ssOutPutFileName))
                        {
                            Log("Plusieurs fichiers avec le nom : " + ssFileName + " ont été trouvés", w);
                            w.Close();
                        }

                        bWarnOrErr = true;
                        bSkipFile = -1;
                    }

                    // GetFileFromPath takes the path by reference and swaps in the destination
                    // copy when the copy succeeds, so the step below opens that copy. Otherwise it
                    // opens the vault path.
                    if (bSkipFile == 0)
                        GetFileFromPath(ref r_ssFulFilePath, v_ssDestinationDirectoryPath);
                    // ALL opens the log when anything was reported and opens the file when it was
                    // fetched. COPIED opens only the fetched file, and ERROR opens only the log.
                    // Any other setting opens nothing.
                    switch (_aegfcoConfiguration.ResultManagement)
                    {
                        case (int)ResultManagement.ALL:
                            {
                                if (bWarnOrErr)
                                {
                                    System.Diagnostics.Process oOpenLog = new System.Diagnostics.Process();
                                    oOpenLog.StartInfo.FileName = _ssOutPutFileName;
                                    oOpenLog.StartInfo.Verb = "open";
                                    oOpenLog.Start();
                                }

                                if (bSkipFile == 0)
                                {
                                    System.Diagnostics.Process oOpenFile = new System.Diagnostics.Process();
                                    oOpenFile.StartInfo.FileName = r_ssFulFilePath;
                                    oOpenFile.StartInfo.Verb = "open";
                                    oOpenFile.Start();
                                }

                                break;
                            }
                        case (int)ResultManagement.COPIED:
                            {
                                if (bSkipFile == 0)
                                {
                                    System.Diagnostics.Process oOpenFile = new System.Diagnostics.Process();
                                    oOpenFile.StartInfo.FileName = r_ssFulFilePath;
                                    oOpenFile.StartInfo.Verb = "open";
                                    oOpenFile.Start();
                                }

                                break;
                            }
                        case (int)ResultManagement.ERROR:
                            {
                                if (bWarnOrErr)
                                {
                                    System.Diagnostics.Process oOpenLog = new System.Diagnostics.Process();
                                    oOpenLog.StartInfo.FileName = _ssOutPutFileName;
                                    oOpenLog.StartInfo.Verb = "open";
                                    oOpenLog.Start();
                                }

                                break;
                            }
                    }
                }
            }
            catch (Exception ex)
            {
                // The try wraps the whole loop, so an exception abandons the remaining entries.
                _aegftTools.TraceLog(ex.Message, EventLogEntryType.Error);
            }

            return retour;
        }

        public static List<IEdmSearchResult5> SearchFile(string v_ssFileName, string v_ssEpdmVar, string v_ssEpdmVarValue)
        {
            var searchResults = new List<IEdmSearchResult5>();
            _glFolders = _aegfcoConfiguration.SearchFolders;
            foreach (string folder in _glFolders)
            {
                var search = riedmVault.CreateSearch();
                // Configured folders are relative to the vault root. A folder the vault cannot
                // resolve returns null and is skipped.
                var searchFolderPath = Path.Combine(riedmVault.RootFolderPath, folder);
                var searchFolder = riedmVault.GetFolderFromPath(searchFolderPath);
                if (searchFolder is not null)
                {
                    search.FileName = v_ssFileName;
                    // Each folder gets its own recursive search, and results are appended without
                    // removing duplicates.
                    search.Recursive = true;
                    search.StartFolderID = searchFolder.ID;
                    if (v_ssEpdmVar != null && v_ssEpdmVarValue != null)
                    {
                        object oVariableName = v_ssEpdmVar;
                        object oVariableValue = v_ssEpdmVarValue;
                        // AddVariable takes its arguments by reference as objects, so object
                        // locals are used and converted back afterwards.
                        search.AddVariable(ref oVariableName, ref oVariableValue);
                        v_ssEpdmVarValue = Conversions.ToString(oVariableValue);
                        v_ssEpdmVar = Conversions.ToString(oVariableName);
                    }

                    var result = search.GetFirstResult();
                    while (result is not null)
                    {
                        searchResults.Add(result);
                        result = search.GetNextResult();
                    }
                }
            }

            return searchResults;
        }

        public static void GetFileFromPath(ref string r_ssFulFilePath, string v_ssDestinationDirectoryPath)
        {
            IEdmFile5 oeEdmFile = null;
            try
            {
                IEdmFolder5 oeEdmFolder = default;
                oeEdmFile = riedmVault.GetFileFromPath(r_ssFulFilePath, out oeEdmFolder);
                if (oeEdmFile is not null)
                {
                    object oVersion = null;
                    object oPathOrFolder = null;
                    // The wait form's window handle is passed as the parent window for any vault
                    // dialog, and the version and target arguments are passed as null.
                    oeEdmFile.GetFileCopy(_frmWait.Handle.ToInt32(), ref oVersion, ref oPathOrFolder, 1, "");
                }

                // A file still missing locally after the copy request raises an exception that the
                // catch below only traces. The caller then goes on and opens the unchanged path.
                if (File.Exists(r_ssFulFilePath))
                {
                    // An empty destination folder leaves the file at its vault path, with no copy.
                    if (v_ssDestinationDirectoryPath != "")
                    {
                        string ssDestinationPath = Path.Combine(v_ssDestinationDirectoryPath, Path.GetFileName(r_ssFulFilePath));
                        if (File.Exists(ssDestinationPath))
                        {
                            var fileInfo = new FileInfo(ssDestinationPath);
                            // A read-only destination file has the flag cleared and is deleted
                            // before copying. A writable file that already exists stays in place;
                            // File.Copy without overwrite then throws, the error is traced, and
                            // r_ssFulFilePath keeps the vault path.
                            if ((fileInfo.Attributes & FileAttributes.ReadOnly) > 0)
                            {
                                fileInfo.Attributes = fileInfo.Attributes & ~FileAttributes.ReadOnly;
                                File.Delete(ssDestinationPath);
                            }
                        }

                        File.Copy(r_ssFulFilePath, ssDestinationPath);
                        if (File.Exists(ssDestinationPath))
                            r_ssFulFilePath = ssDestinationPath;
                    }
                }
                else
                {
                    throw new UnauthorizedAccessException("File : " + r_ssFulFilePath + " Not Found");
                }
            }
            catch (Exception ex)
            {
                _aegftTools.TraceLog(ex.Message, EventLogEntryType.Error);
            }
        }

        private static void Log(string v_slogMessage, TextWriter v_siotwWriter)
        {
            v_siotwWriter.WriteLine("{0}", v_slogMessage);
            v_siotwWriter.Flush();
        }

        public static void ConnectToEPDM()
        {
            try
            {
                if (riedmVault is null)
                {
                    riedmVault = new EdmVault5Class();
                }

                if (!riedmVault.IsLoggedIn)
                {
                    try
                    {
                        // Logs in with the vault name, using the wait form's handle as parent
                        // window. On failure the error is traced and the session is set to null.
                        riedmVault.LoginAuto(_ssVaultName, _frmWait.Handle.ToInt32());
                    }
                    catch (Exception ex)
                    {
                        _aegftTools.TraceLog(ex.Message, EventLogEntryType.Error);
                        riedmVault = null;
                    }
                }

                // The vault object also serves as the user manager. The logged-in user read here
                // is compared with lock owners in BatchProcess and with login names in
                // GetComputerName.
                _iedmUserMgr = (IEdmUserMgr5)riedmVault;
                _iedmUser = _iedmUserMgr.GetLoggedInUser();
            }
            catch (Exception ex)
            {
            }
        }
        private static string GetComputerName(EdmVault5 vault)
        {
            string computerName = "";
            // Walks the logged-in users from the first position and returns the computer of the
            // first entry whose user name matches the current user, ignoring case. With no match
            // the result is empty, so the log name starts with an underscore.
            IEdmPos5 pos =_iedmUserMgr.GetFirstLoggedInUserPosition("");
            object oObj = null;
            while (!pos.IsNull)
            {
                string CompName, sComputerName, sDeviceName;
                _iedmUserMgr.GetNextLoggedInUser(pos, out CompName, out sComputerName, out sDeviceName, ref oObj);
                if (CompName.ToUpper() == _iedmUser.Name.ToUpper())
                {
                    computerName = sComputerName;
                    break;
                }
            }

            return computerName;
        }

        /// <summary>
        /// Created when the class is first used. Only its window handle is used, as the parent
        /// window for vault calls.
        /// </summary>
        private static frmWaitForm _frmWait = new frmWaitForm();
        private static Tools _aegftTools = new Tools();
        private static List<string> _glFolders = new List<string>();
    }
}
