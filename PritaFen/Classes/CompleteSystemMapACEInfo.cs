/*
 * Plain data holder, used by CompleteSystemMapInfo for its two zone entries. It has ten integer
 * auto-properties with no validation or logic, each 0 until set.
 */
namespace PritaFen.Classes
{
    public class CompleteSystemMapACEInfo
    {
        public int ACENumber
        {
            get;
            set;
        }
        public int ACEAddress
        {
            get;
            set;
        }
        public int ENB
        {
            get;
            set;
        }
        public int CTL
        {
            get;
            set;
        }
        public int ACT
        {
            get;
            set;
        }
        public int LOC
        {
            get;
            set;
        }
        public int FLO
        {
            get;
            set;
        }
        public int SWP
        {
            get;
            set;
        }
        public int PSS1
        {
            get;
            set;
        }
        public int PSS2
        {
            get;
            set;
        }
    }
}
