using System;
using System.Security.Cryptography;
using System.ServiceModel.Channels;

namespace ModuleComm.Commons.MessageEncryptor
{
    /// <summary>
    /// This MessageEncryptorBindingElement expects a <c>MessageEncodingBindingElement</c> 
    /// as its constructor argument called <c>innerBindingElement</c>.
    /// The actual wire formatting (i.e. xml, binary encodings) of the
    /// messages is now handled by this inner encoder.
    /// 
    /// This customer MessageEncodingBindingElement simply encrypts and decrypts
    /// the messages to be sent and recieved respectively.
    /// </summary>
    public sealed class MessageEncryptorBindingElement : MessageEncodingBindingElement
    {
        //Inner encoding binding element
        private MessageEncodingBindingElement _innerBindingElement;

        public MessageEncryptorBindingElement()
            : this(new TextMessageEncodingBindingElement())
        {

        }

        /// <summary>
        /// Initializes our custom binding with the specified inner encoding.
        /// 
        /// Make sure that the reader quotas max string size on the inner binding
        /// element is huge enough to accomodate all incoming messages.
        /// </summary>
        /// <param name="innerBindingElement"></param>
        public MessageEncryptorBindingElement(MessageEncodingBindingElement innerBindingElement)
        {
            this._innerBindingElement = innerBindingElement;
            TextMessageEncodingBindingElement textBindingElement = _innerBindingElement as TextMessageEncodingBindingElement;
            if (textBindingElement != null)
                textBindingElement.ReaderQuotas.MaxStringContentLength = Int32.MaxValue;
        }

        /// <summary>
        /// Creates a custom EncryptorFactory that will be used to decrypt and encrypt
        /// messages contained in the above specified encoder.
        /// </summary>
        /// <returns>MessageEncryptorFactory</returns>
        public override MessageEncoderFactory CreateMessageEncoderFactory()
        {
            return new MessageEncryptorFactory(_innerBindingElement.CreateMessageEncoderFactory());
        }

        /// <summary>
        /// Indicates the message version specified on the inner binding elment.
        /// </summary>
        public override MessageVersion MessageVersion
        {
            get
            {
                return _innerBindingElement.MessageVersion;
            }
            set
            {
                _innerBindingElement.MessageVersion = value;
            }
        }

        /// <summary>
        /// Duplicates this binding element.
        /// </summary>
        /// <returns></returns>
        public override BindingElement Clone()
        {
            return new MessageEncryptorBindingElement(_innerBindingElement);
        }

        #region IServiceOutputChannel<IOutputChannel>and IServiceInputChannel<IInputChannel> helpers

        /// <summary>
        /// This method helps us work in the upper most layer of the WCF channel architecure
        /// Channel Factories.  Our channel factory will use our encryption
        /// and decryption routines both sending and receiving messages.
        /// </summary>
        /// <typeparam name="TChannel">IOutputChannel Type</typeparam>
        /// <param name="context">BindingContext</param>
        /// <returns>IChannelFactory</returns>
        public override IChannelFactory<TChannel> BuildChannelFactory<TChannel>(BindingContext context)
        {

            //add ourselves as a binding element
            context.BindingParameters.Add(this);

            return base.BuildChannelFactory<TChannel>(context);
        }

        /// <summary>
        ///  This method helps us work in the upper most layer of the WCF channel architecure
        /// Channel Listeners.  Our channel listener will use our encryption
        /// and decryption routines both sending and receiving messages.
        /// </summary>
        /// <typeparam name="TChannel">IInputChannel type</typeparam>
        /// <param name="context">BindingContext</param>
        /// <returns>IChannelListener</returns>
        public override IChannelListener<TChannel> BuildChannelListener<TChannel>
            (BindingContext context)
        {
            //add ourselves as a binding element
            context.BindingParameters.Add(this);
            return base.BuildChannelListener<TChannel>(context);
        }

        #endregion
    }
}
