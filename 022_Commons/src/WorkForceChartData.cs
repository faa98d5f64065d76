/// <summary>
/// this class hold the data for client 
/// </summary>
public class WorkForceChartData
{
    public string UserName;
    public int Severity;
    public int Counter;
}
