/*
 * Writes messages to the Windows event log under a source named after the application's product
 * name, and registers that source on first use.
 */
using System;
using System.Diagnostics;
using System.Windows.Forms;
using Microsoft.VisualBasic;

namespace Talsaro.EPDM.GetFile
{
    [System.CLSCompliant(true)]
    public class EventLogHandler
    {
        private string AppName;

        public EventLogHandler()
        {
            AppName = Application.ProductName;
        }

        public bool WriteToEventLog(string Entry, EventLogEntryType EventType, string LogName = "Application")
        {
            EventLog objEventLog = new EventLog();
            try
            {
                // Registering a source normally needs administrative rights. Any failure here or
                // in WriteEntry is caught and reported as false.
                if (!EventLog.SourceExists(AppName))
                    EventLog.CreateEventSource(AppName, LogName);

                objEventLog.Source = AppName;
                objEventLog.WriteEntry(Entry, EventType);
                return true;
            }
            catch (Exception e)
            {
                return false;
            }
        }
    }
}
