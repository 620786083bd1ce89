namespace AppConfig
{
    /// <summary>
    /// The settings of the program: each public field is one setting, read and written by name
    /// through ConfigurationBase and kept in settings.xml.
    /// </summary>
    public class Config : ConfigurationBase
    {
        private static Config m_instance;

        /// <summary>
        /// Loaded from settings.xml on first use; later reads return that same instance.
        /// </summary>
        public static Config Instance
        {
            get
            {
                if (m_instance == null)
                    m_instance = LoadSettings<Config>();
                return m_instance;
            }
        }

        /// <summary>
        /// The database that the data layer opens.
        /// </summary>
        public string ConnectionString = "Data Source=RALBETO.db";
    }
}
