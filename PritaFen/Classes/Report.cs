/*
 * Holds one identifier and a set of true/false flags, each readable and settable, with no logic of
 * its own.
 */
namespace PritaFen.Classes
{
    public class Report
    {
        public int DzcId { get; set; }
        public bool WhoIs { get; set; }
        public bool isBLDC { get;set;}
        public bool LinkStatus { get; set; }
        public bool ZoneA_ParamInfo { get; set; }
        public bool ZoneA_ConfigInfo { get; set; }
        public bool ZoneA_BLDCInfo { get; set; }
        public bool ZoneB_ParamInfo { get; set; }
        public bool ZoneB_ConfigInfo { get; set; }
        public bool ZoneB_BLDCInfo { get; set; }
    }
}
