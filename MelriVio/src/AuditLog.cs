/*
 * Writes audit entries for the current site to the database through one lazily created data
 * context that all methods share. Write builds an entry and submits it at once, while WriteQueue
 * only adds one to the pending inserts for FlushWriteQueue to submit later. Because the context is
 * shared, a Write call made between them also submits the queued entries. A failed submit discards
 * the context, and Logged fires only after a successful one.
 */
using System;
using System.Diagnostics;
using System.Net;

using MelriVio.Data;

namespace MelriVio
{
    public static class AuditLog
    {
        private static MelriVio.Data.DataContext dataContext;

        public static MelriVio.Data.DataContext DataContext
        {
            get
            {
                if (dataContext == null)
                {
                    // Built on first use from the configured connection string, so after
                    // ClearWriteQueue the next access gets a context with no pending inserts.
                    dataContext = new MelriVio.Data.DataContext(MelriVio.Properties.Settings.Default.ConnectionString);
                }
                return dataContext;
            }
        }

        public static void Write(EventLogEntryType entryType, AuditTaskCategory taskCategory, string source)
        {
            // Entity id 0 and an empty string are passed on, and the empty string leaves the
            // entry's Data unset.
            Write(entryType, taskCategory, source, 0, string.Empty);
        }

        public static void Write(EventLogEntryType entryType, AuditTaskCategory taskCategory, string source, int entityId)
        {
            Write(entryType, taskCategory, source, entityId, string.Empty);
        }

        public static event EventHandler Logged;

        public static void OnLogged()
        {
            if (Logged != null)
            {
                Logged(null, new EventArgs());
            }
        }

        public static void Write(EventLogEntryType entryType, AuditTaskCategory taskCategory, string source, int entityId, string data)
        {
            MelriVio.Data.AuditLog log = new MelriVio.Data.AuditLog();

            log.SiteId = Properties.Settings.Default.CurrentSiteId;
            log.EntryType = entryType;
            log.EntityId = entityId;
            log.Source = source;
            log.TaskCategory = taskCategory;
            // The host name is looked up through DNS on every call, so name resolution can delay
            // this line or make it throw.
            log.Computer = Dns.GetHostEntry(Dns.GetHostName()).HostName;

            if (!string.IsNullOrWhiteSpace(data))
            {
                log.Data = data;
            }

            if (Core.AuthenticatedUser != null)
            {
                log.UserId = Core.AuthenticatedUser.Id;
            }

            DataContext.AuditLogs.InsertOnSubmit(log);
            try
            {
                DataContext.SubmitChanges();
            }
            catch
            {
                // Dropping the context also drops every entry queued with WriteQueue, so a retry
                // starts clean; the exception still reaches the caller.
                ClearWriteQueue();
                throw;
            }
            OnLogged();
        }


        public static void WriteQueue(EventLogEntryType entryType, AuditTaskCategory taskCategory, string source, int entityId, string data)
        {
            MelriVio.Data.AuditLog log = new MelriVio.Data.AuditLog();

            log.SiteId = Properties.Settings.Default.CurrentSiteId;
            log.EntryType = entryType;
            log.EntityId = entityId;
            log.Source = source;
            log.TaskCategory = taskCategory;
            log.Computer = Dns.GetHostEntry(Dns.GetHostName()).HostName;

            if (!string.IsNullOrWhiteSpace(data))
            {
                log.Data = data;
            }

            if (Core.AuthenticatedUser != null)
            {
                log.UserId = Core.AuthenticatedUser.Id;
            }

            // Nothing is saved yet; the entry waits for FlushWriteQueue or for the next Write call
            // on the shared context.
            DataContext.AuditLogs.InsertOnSubmit(log);
        }

        public static void FlushWriteQueue()
        {
            // Listeners are notified only after SubmitChanges returns; an exception skips the
            // event, and a failed submit drops the queue as Write does.
            try
            {
                DataContext.SubmitChanges();
            }
            catch
            {
                ClearWriteQueue();
                throw;
            }
            OnLogged();
        }

        public static void ClearWriteQueue()
        {
            // Pending inserts held by the old context are lost with it.
            dataContext = null;
        }
    }
}
