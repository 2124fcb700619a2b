/*
 * Holds an empty view model class whose parameterless constructor does nothing.
 */
namespace PritaFen.ViewModels
{
    class BackupRestoreViewModel
    {
        public BackupRestoreViewModel()
        {
            
        }
    }
}
