namespace WorkflowVerifier
{
    /// <summary>
    /// The kind of item looked for in a Communicate activity's serialized data.
    /// </summary>
    public enum CommunicateVerificationType
    {
        User,
        Group,
        Shift,
        Timeframe,
        Template
    }
}
