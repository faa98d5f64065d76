/*
 * Stores the client's time offset. GotClient becomes true on the first Offset assignment and stays
 * true, which tells an unset offset apart from zero.
 */
using System.Web;

namespace eyeShareUiInfrastructure.State
{
    public class Timezone
    {
        private bool gotClient;

        public bool GotClient
        {
            get { return gotClient; }
        }
        private int offset;

        public int Offset
        {
            get { return offset; }
            set 
            {
                gotClient = true;
                offset = value; 
            }
        }
    }
}
