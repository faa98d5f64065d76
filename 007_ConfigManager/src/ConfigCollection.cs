using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ServiceModel;
using ModuleComm.Commons.DataContracts;
using ModuleComm.Commons.ServiceContracts;

namespace ConfigManager
{
    /// <summary>
    /// Represents current configuration loaded by the  configuration manager
    /// </summary>
    public sealed class ConfigCollection : NameValueCollection
    {
        //holds the config server connection
        private EngineService m_engine;

        private static readonly ConfigCollection m_instance;
        /// <summary>
        /// The static constructor builds the one shared instance before Instance is first read.
        /// </summary>
        static ConfigCollection()
        {
            m_instance = new ConfigCollection();

        }

        private ConfigCollection()
            : base() { }

        /// <summary>
        /// retrieves configuration from the configuration server
        /// </summary>
        /// <param name="moduleType">the client type, it has to be one the supported types</param>
        public void FillConfiguration(string moduleType)
        {
            // "clientConf" must name a client endpoint in the application configuration file.
            ChannelFactory<EngineService> engineChannelFactory = new ChannelFactory<EngineService>("clientConf");
            SerializableDictionary result = null;
            try
            {
                m_engine = engineChannelFactory.CreateChannel();
                result = m_engine.GetModuleConfiguration(new SerializableDictionary(new Dictionary<string, string>(){{"Type",moduleType}}));
                
            }
            catch (Exception)
            {
                // Any failure while creating the channel or calling the server is rethrown as this
                // one message, and the original exception is not kept as the inner exception.
                throw new Exception("Error while trying to get configuration from eyeShare Server, Please make sure eyeShare Server address is set and that the server is running");
            }


            // Each returned pair goes through the indexer, which replaces any earlier value for
            // that key, so calling this again overwrites same-named settings and keeps settings
            // the server no longer sends.
            foreach (KeyValuePair<string, string> configRow in result)
            {
                this[configRow.Key] = configRow.Value;
            }
            
        }

        /// <summary>
        /// the single shared config collection
        /// </summary>
        public static ConfigCollection Instance
        {
            get { return m_instance; }
        }
    }
}
