namespace PritaFen.Classes
{
    /// <summary>
    /// Genesis2Track's G3Parameters, plus the resize that a DZC's five logic blocks need.
    /// </summary>
    public class G3Parameters : Genesis2Track.G3Parameters
    {
        /// <summary>
        /// Replaces every logic-block array with a zeroed one of the given size: 4 for Gen3, 5 for
        /// a DZC.
        /// </summary>
        public void ResizeG3SpecialLogicArrays(int size)
        {
            m_SetMask = new byte[size];
            m_SetPattern = new byte[size];
            m_ClearMask = new byte[size];
            m_ClearPattern = new byte[size];
            m_StateMask = new byte[size];
            m_StatePattern = new byte[size];
            m_OutDelay = new byte[size];
            m_OutState = new byte[size];
            m_Flags = new byte[size];
            m_Timer = new int[size];
            m_TimerLow = new byte[size];
            m_TimerHigh = new byte[size];
        }
    }
}
