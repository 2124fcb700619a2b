using System.Collections.Generic;

namespace PritaFen.Classes
{
    /// <summary>
    /// One special logic function, loaded from one XML file of logic\Gen3_SpecialLogic or
    /// logic\DZC_SpecialLogic by LoadSpecialLogicFunctions.
    /// </summary>
    public class SpecialLogicFunctionDetails
    {
        public string Name { get; set; }

        public string Description { get; set; }

        public bool IsRequired { get; set; }

        public int NumOfBlocks { get; set; }

        public List<SpecialLogicRegisters> Registers { get; set; }
    }
}
