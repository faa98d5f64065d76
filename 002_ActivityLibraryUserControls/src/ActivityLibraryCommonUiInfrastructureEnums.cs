namespace ActivityLibraryCommonUiInfrastructure.Enums
{
    /// <summary>How a Send step reaches its destination.</summary>
    public enum CommunicationChannelTypes
    {
        Email,
        Voice,
        IVRCallSession
    }

    /// <summary>Who a Send step goes to.</summary>
    public enum DestinationTypes
    {
        User,
        Policy,
        Operator
    }

    /// <summary>Whether a message is typed in or taken from a template.</summary>
    public enum MessageTypes
    {
        OpenMessage,
        TemplateMessage
    }

    /// <summary>The memory that a MemoryClean step clears; the names are those its dialog lists.</summary>
    public enum MemoryScope
    {
        Undefined,
        Workflow,
        Global
    }

    /// <summary>How collecting DTMF digits ends.</summary>
    public enum DTMFTerminationType
    {
        NumOfDigits,
        TerminatingDigit
    }
}
