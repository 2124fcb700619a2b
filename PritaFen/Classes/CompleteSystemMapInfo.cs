/*
 * Data holder pairing four integer values with two CompleteSystemMapACEInfo references. Those
 * references stay null until assigned, so a reader must check them before use.
 */
namespace PritaFen.Classes
{
    public class CompleteSystemMapInfo
    {
        public int SWDNode
        {
            get;
            set;
        }
        public int DZCNumber
        {
            get;
            set;
        }
        public CompleteSystemMapACEInfo DZCZoneAInfo
        {
            get;
            set;
        }
        public CompleteSystemMapACEInfo DZCZoneBInfo
        {
            get;
            set;
        }
        public int CFG
        {
            get;
            set;
        }
        public int B1100
        {
            get;
            set;
        }
    }
}
