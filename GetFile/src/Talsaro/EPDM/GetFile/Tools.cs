/*
 * Provides a shared event-log trace and a string decryption helper built on
 * Talsaro.Library.DESCrypto.
 */
using System;
using System.Diagnostics;
using log4net;
using System.Reflection;

namespace Talsaro.EPDM.GetFile
{
    public class Tools
    {
        /// <summary>
        /// This field is set from the declaring type here and assigned again in the constructor;
        /// both values name Tools.
        /// </summary>
        private readonly ILog _rol4nLogger = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType.FullName);
        public enum TraceLevel
        {
            Error = 0,
            Warning = 1,
            Info = 2
        }

        public bool DecryptString(string v_ssStringToDecrypt, ref string r_ssDecryptedString)
        {
            _rol4nLogger.Info("-----------------------------------");
            _rol4nLogger.Info("Decryptage d'une chaine de texte...");
            bool bRetour = false;
            string ssDecryptedString = "";
            try
            {
                // The two string fields Part1 and Part2 are passed to DESCrypto on every call.
                ssDecryptedString = new Talsaro.Library.DESCrypto(Part1, Part2).Decrypt(v_ssStringToDecrypt);
                // Only a non-null result returns true. A null result or an exception sets the
                // output to an empty string and returns false, and the output is assigned on every
                // path.
                if (ssDecryptedString is null)
                {
                    ssDecryptedString = "";
                    bRetour = false;
                }
                else
                {
                    bRetour = true;
                }
            }
            catch (Exception ex)
            {
                bRetour = false;
                _rol4nLogger.Error("Une erreur est survenue !", ex);
                ssDecryptedString = "";
            }

            r_ssDecryptedString = ssDecryptedString;
            _rol4nLogger.Info("Fin de: Decryptage d'une chaine de texte...");
            _rol4nLogger.Info("-------------------------------------------");
            return bRetour;
        }

        private EventLogHandler oEventLogger = new EventLogHandler();
        private string Part1 = "KEYPART1";
        private string Part2 = "KEYPART2";

        public void TraceLog(string v_ssMessage, EventLogEntryType EventType)
        {
            // The success flag from WriteToEventLog is discarded, so callers never see a failed
            // write.
            oEventLogger.WriteToEventLog(v_ssMessage, EventType);
        }

        public Tools()
        {
            Talsaro.Library.Trace.Initialize();
            _rol4nLogger = LogManager.GetLogger(typeof(Tools));
        }
    }
}
