/*
 * Record pairing a data identifier string with its message type and a result code.
 */
namespace GEM_XGem300Pro
{
    class LDataID
    {
        public LDataID()
        {
            nRetVal = -20023;
        }
        ~LDataID()
        {
        }

        public string sDataID;
        public string sMsgType;
        public long nRetVal;

    }
}
