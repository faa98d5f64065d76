/// <summary>
/// this class hold the data for client 
/// </summary>
public class SeverityResponseChart
{
    public int SeverityNumber;
    public int ResponseCounter;
    public int NoResponseCounter;
    public int WaitingCounter;
}
