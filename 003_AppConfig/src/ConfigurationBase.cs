using AppConfig;
using System;
using System.Linq;
using System.IO;
using System.Xml.Serialization;
using System.Reflection;

namespace AppConfig
{
    public abstract class ConfigurationBase
    {
        private string m_strSettingsFile;

        /// <summary>
        /// A path to the file containing the configuration folder.
        /// <para>
        /// This uses relative local path to handle deployment issues.
        /// </para>
        /// </summary>
        private static string ConfigFolder
        {
            get
            {
                // The folder name is read once and cached for the life of the process; only the
                // first line of SettingsPath.txt is used, and a missing file or an empty file
                // throws here.
                if ((m_strConfigFolder == null))
                {
                    //Get configuration for directory in ApplicationData and not in Program Files since setup executables cannot write in Program Files for vista and up
                    m_strConfigFolder = System.IO.File.ReadAllLines(System.IO.Path.Combine(new System.IO.FileInfo(Assembly.GetExecutingAssembly().Location).DirectoryName, "SettingsPath.txt"))[0];      
                   
                }

                return m_strConfigFolder;
            }
        }
        private static string m_strConfigFolder = null;

        /// <summary>
        /// Gets value of setting by friendly string name
        /// </summary>
        /// <param name="strName">
        /// Friendly string name of the setting (should be name of property or public field)
        /// </param>
        /// <returns>
        /// Returns boxed value of given setting
        /// </returns>
        public object GetValueByName(string strName)
        {
            // Matching is case-insensitive and covers only public instance fields of Config, not
            // properties; an unknown name returns null, which a field whose value is null also
            // returns.
            foreach (FieldInfo info in typeof(Config).GetFields(BindingFlags.Public | BindingFlags.Instance))
            {
                if (strName.Equals(info.Name, StringComparison.OrdinalIgnoreCase))
                    return info.GetValue(Config.Instance);
            }
            return null;
        }
        /// <summary>
        /// Sets value of setting by friendly string name
        /// </summary>
        /// <param name="strName">
        /// Friendly string name of the setting (should be name of property or public field)
        /// </param>
        /// <param name="objValue">Contains value to be set</param>
        public void SetValueByName(string strName, object objValue)
        {
            // Every field whose name matches is set, and an unknown name does nothing without any
            // error; a value of the wrong type makes FieldInfo.SetValue throw.
            foreach (FieldInfo info in typeof(Config).GetFields(BindingFlags.Public | BindingFlags.Instance))
            {
                if (strName.Equals(info.Name, StringComparison.OrdinalIgnoreCase))
                    info.SetValue(Config.Instance, objValue);
            }
        }
        public bool ContainsSetting(string strName)
        {
            foreach (FieldInfo info in typeof(Config).GetFields(BindingFlags.Public | BindingFlags.Instance))
            {
                if (strName.Equals(info.Name, StringComparison.OrdinalIgnoreCase))
                    return true;
            }
            return false;
        }

        /// <summary>
        /// Saves settings in given settings file
        /// </summary>
        public void SaveSettings()
        {
            // m_strSettingsFile is set only by LoadSettings, so an instance created any other way
            // has no file to save to.
            FileInfo file = new FileInfo(m_strSettingsFile);
            if ((!file.Directory.Exists))
                file.Directory.Create();

            XmlSerializerNamespaces xns = new XmlSerializerNamespaces();
            // An empty prefix and namespace keep the xsi and xsd declarations out of the root
            // element.
            xns.Add("", "");

            // FileMode.Create truncates an existing file, so a failure during serialization can
            // leave it partly written.
            using (FileStream stream = new FileStream(file.FullName, FileMode.Create))
            {
                XmlSerializer xs = new XmlSerializer(this.GetType());
                xs.Serialize(stream, this, xns);
                stream.Flush();
                stream.Close();
            }
        }

        /// <summary>
        /// Loads settings from specified settings file
        /// <para>
        /// This is done this way so that the constructor can be the default, load starting value for instance through a constructor doesn't make sense since it won'tnot be called by the derived constructor.
        /// </para>
        /// </summary>
        /// <param name="strSettingsFile">
        /// name of settings file including parent directory
        /// </param>
        /// <returns>
        /// Returns the deserialized settings, if the file doesn't exist just returns an instance of the passed type
        /// </returns>
        protected static T LoadSettings<T>(string strSettingsFile = null) where T : ConfigurationBase, new()
        {
            FileInfo file;
            string strPath;

            if ((strSettingsFile != null))
                strPath = GetSettingsPath(strSettingsFile);
            else
            {
                strPath = GetSettingsPath("settings.xml");
            }

            file = new FileInfo(strPath);

            // Creating the folder here lets SaveSettings write the file even when nothing has ever
            // been saved.
            if ((!file.Directory.Exists))
                file.Directory.Create();

            T setttings;
            if (file.Exists)
            {
                try
                {
                    // Any failure to open or deserialize, such as malformed XML or a type
                    // mismatch, is caught below and replaced by defaults, so a corrupt file is
                    // silently ignored until the next save overwrites it.
                    using (FileStream stream = new FileStream(file.FullName, FileMode.Open))
                    {
                        XmlSerializer xs = new XmlSerializer(typeof(T));
                        setttings = (T)xs.Deserialize(stream);
                        stream.Close();
                    }
                }
                catch (Exception ex)
                {
                    setttings = new T();
                }
            }
            else
                setttings = new T();

            // The file path is stored on the instance here, after construction or deserialization,
            // so SaveSettings later writes back to the same file it was loaded from.
            setttings.m_strSettingsFile = file.FullName;

            return setttings;

        }
        private static string GetSettingsPath(string strSettingsFile)
        {
            return System.IO.Path.Combine(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), ConfigFolder), strSettingsFile);
        }
    }
}
