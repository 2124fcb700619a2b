namespace PritaFen.Classes
{
    /// <summary>
    /// The values match Transducer_Logic_e, the number a DZC stores as its Transducer_Mode, and
    /// the order of the buttons on SensorConfigurationScreen.
    /// </summary>
    public enum SensorConfigurationState : int
    {
        Sensor1 = 0,
        Sensor2 = 1,
        Sensor1Or2 = 2,
        Sensor12 = 3
    }

    public class ProductInformation
    {
        /// <summary>
        /// Numbered as MainWindow.offlineControllerSelected, where 1 and 2 are the Gen3 standard
        /// and enhanced controllers, 3 the DZC and 4 the BLDC (LE6) controller.
        /// </summary>
        public enum Type : int
        {
            DZC = 3,
            DZC_WSE = 4
        }
    }
}
