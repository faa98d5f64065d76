/*
 * Lets a binding in configuration declare the encryptor by name. The configuration system reads
 * BindingElementType to learn what this element produces and calls CreateBindingElement to build
 * it. The element declares no properties of its own, so only the inherited attributes are
 * available.
 */
using System;

using System.ServiceModel.Configuration;
using System.ServiceModel.Channels;
using System.Configuration;

namespace ModuleComm.Commons.MessageEncryptor
{
    /// <summary>
    /// 
    /// </summary>
    public class MessageEncryptorElement : BindingElementExtensionElement
    {
        /// <summary>
        /// 
        /// </summary>
        protected ConfigurationPropertyCollection _properties;

        /// <summary>
        /// 
        /// </summary>
        public override Type BindingElementType
        {
            get
            {
                // The configuration system checks the type this returns against the element that
                // CreateBindingElement builds, so both must name the same class.
                return typeof(MessageEncryptorBindingElement);
            }
        }

        /// <summary>
        /// 
        /// </summary>
        /// <returns></returns>
        protected override BindingElement CreateBindingElement()
        {
            // The parameterless constructor wraps a new TextMessageEncodingBindingElement and
            // raises its MaxStringContentLength to Int32.MaxValue.
            MessageEncryptorBindingElement bindingElement = new MessageEncryptorBindingElement();
            this.ApplyConfiguration(bindingElement);
            return bindingElement;
        }

        /// <summary>
        /// 
        /// </summary>
        /// <param name="bindingElement"></param>
        public override void ApplyConfiguration(BindingElement bindingElement)
        {
            // The cast throws InvalidCastException if a binding element of any other type is
            // passed.
            MessageEncryptorBindingElement bindingElementType = (MessageEncryptorBindingElement)bindingElement;
            PropertyInformationCollection propertyInfo = this.ElementInformation.Properties;
        }

        /// <summary>
        /// 
        /// </summary>
        protected override ConfigurationPropertyCollection Properties
        {
            get
            {
                // The first call fetches the base collection and caches it in _properties, and
                // every later call returns that same cached collection.
                if (_properties == null)
                {
                    // Get all proper base class properties
                    ConfigurationPropertyCollection properties = base.Properties;
                    _properties = properties;
                }
                return _properties;
            }
        }
    }
}
