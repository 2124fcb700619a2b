/*
 * Reports whether the live controller's configuration differs from the offline copy; both are read
 * from static MainWindow fields. Six mode and polarity fields are compared, then IOP entries 0
 * through 7. Any mismatch sets the flag, and checking carries on instead of stopping early, so the
 * caller learns only that something changed, not which field.
 */
namespace PritaFen.Classes
{

    public class CompareControllerInstances
    {
        public bool CompareWriteConfigInfo()
        {
            bool changed = false;
            if (MainWindow.MyZoneController.Configuration.AuxInMode != MainWindow.OfflineController.Configuration.AuxInMode)
            {
                changed = true;
            }
            if (MainWindow.MyZoneController.Configuration.ZoneStopPolarity != MainWindow.OfflineController.Configuration.ZoneStopPolarity)
            {
                changed = true;
            }
            if (MainWindow.MyZoneController.Configuration.AuxOutMode != MainWindow.OfflineController.Configuration.AuxOutMode)
            {
                changed = true;
            }
            if (MainWindow.MyZoneController.Configuration.TransOutPolarity != MainWindow.OfflineController.Configuration.TransOutPolarity)
            {
                changed = true;
            }
            if (MainWindow.MyZoneController.Configuration.BlockedStoppedPolarity != MainWindow.OfflineController.Configuration.BlockedStoppedPolarity)
            {
                changed = true;
            }
            if (MainWindow.MyZoneController.Configuration.LogicOutPolarity != MainWindow.OfflineController.Configuration.LogicOutPolarity)
            {
                changed = true;
            }
            // The bound i <= 7 reads eight IOP entries from each side. If either array has fewer
            // than eight entries, this throws, and nothing here catches it.
            for (int i = 0; i <= 7; i++)
            {
                if (MainWindow.MyZoneController.Configuration.IOP[i] != MainWindow.OfflineController.Configuration.IOP[i])
                {
                    changed = true;
                }
            }
            return changed;
        }
    }
}
