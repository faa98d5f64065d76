/// <summary>
/// this class hold the data for client 
/// </summary>
public class IncidentAssignment
{
    public int UserNumber;
    public string Name;
    public int Status;
    public int GroupNumber;
    public int WorkflowNumber;
}
