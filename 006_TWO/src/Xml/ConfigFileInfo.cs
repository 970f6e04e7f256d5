using System;

namespace TWO.Xml
{
    /// <summary>
    /// Class structure for config file information.
    /// </summary>
    public class ConfigFileInfo : ICloneable
    {
        public string ConfigFile { get; set; }
        public string Client { get; set; }
        public string Version { get; set; }

        public object Clone()
        {
            return MemberwiseClone();
        }
    }
}
