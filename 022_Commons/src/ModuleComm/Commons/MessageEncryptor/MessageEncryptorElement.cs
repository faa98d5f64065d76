using System;
using System.Configuration;
using System.ServiceModel.Configuration;
using System.ServiceModel.Channels;

namespace ModuleComm.Commons.MessageEncryptor
{
    /// <summary>
    /// Custom binding extension which allows for the addition of our
    /// MessageEncryptor to be added to a client/service WCF configuration.
    /// </summary>
    public class MessageEncryptorElement : BindingElementExtensionElement
    {
        /// <summary>
        /// Protected instance of our custom binding properties.
        /// </summary>
        protected ConfigurationPropertyCollection _properties;

        #region BindingElementExtensionElement Overrides

        /// <summary>
        /// Type of binding element to create.
        /// </summary>
        public override Type BindingElementType
        {
            get { return typeof(MessageEncryptorBindingElement); }
        }

        /// <summary>
        /// Creates our custom binding element.
        /// </summary>
        /// <returns>Configured MessageEncryptorBindingElement instance.</returns>
        protected override BindingElement CreateBindingElement()
        {
            MessageEncryptorBindingElement messageEncryptorBindingElement;

            // Create our binding element and apply any specified configuration
            // values.
            messageEncryptorBindingElement = new MessageEncryptorBindingElement();
            ApplyConfiguration(messageEncryptorBindingElement);

            // Return back the configured binding element to caller.
            return messageEncryptorBindingElement;
        }

        /// <summary>
        /// Applies the configuration values to the specified binding element.
        /// </summary>
        /// <param name="bindingElement">Existing MessageEncryptorBindingElement instance.</param>
        public override void ApplyConfiguration(BindingElement bindingElement)
        {
            MessageEncryptorBindingElement customBindingElement;

            customBindingElement = ((MessageEncryptorBindingElement)bindingElement);
            PropertyInformationCollection propertyCollection = this.ElementInformation.Properties;
        }

        /// <summary>
        /// Extending binding properties with the Custom Binding properties.
        /// </summary>
        protected override ConfigurationPropertyCollection Properties
        {
            get
            {
                if (_properties == null)
                {
                    ConfigurationPropertyCollection currentProperties = base.Properties;
                    _properties = currentProperties;

                }
                return _properties;
            }
        }

        #endregion
    }
}
