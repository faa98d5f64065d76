namespace ActivityLibrary
{
    /// <summary>The kind of object an incident is raised on; the values match UCIncidentType.</summary>
    public enum IncidentType
    {
        Device = 0,
        Process = 1
    }
}
