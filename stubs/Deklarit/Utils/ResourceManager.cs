// Stand-in for the Deklarit runtime (written from RALBETO's callers): the messages the adapters
// put in the exceptions they throw.
using System.Collections.Generic;
using System.Globalization;

namespace Deklarit.Utils
{
    /// <summary>
    /// Answers the message keys the adapters ask for; {0} takes the name of the table (for del,
    /// the table whose rows still refer to the row).
    /// </summary>
    public class ResourceManager : System.Resources.ResourceManager
    {
        private static readonly ResourceManager instance = new ResourceManager();

        private static readonly Dictionary<string, string> messages = new Dictionary<string, string>
        {
            { "inex", "No matching '{0}' was found." },
            { "waschg", "The '{0}' row was changed by another user since it was read." },
            { "lock", "The '{0}' row is locked by another user." },
            { "del", "The row can't be deleted: '{0}' rows refer to it." },
            { "nulldset", "The DataSet to update is null or not of the adapter's type." },
            { "noupdate", "A row with the same key already exists." },
            { "refinterror", "A row refers to a row that does not exist." },
        };

        public static ResourceManager Instance
        {
            get { return instance; }
        }

        public override string GetString(string name)
        {
            return GetString(name, null);
        }

        public override string GetString(string name, CultureInfo culture)
        {
            string message;
            return messages.TryGetValue(name, out message) ? message : null;
        }
    }
}
