/// <summary>
/// this class hold the data for client 
/// </summary>
public class ClassificationChartData
{
    public string ClassificationName;
    public int Severity;
    public int Counter;
}
