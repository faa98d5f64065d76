/*
 * Holds one view setting, the scheduler height, as a plain int.
 */
using System.Web;

namespace eyeShareUiInfrastructure.State
{
    public class ViewingParams
    {
        int schedulerHeight;

        public int SchedulerHeight
        {
            get { return schedulerHeight; }
            set { schedulerHeight = value; }
        }
    }
}
