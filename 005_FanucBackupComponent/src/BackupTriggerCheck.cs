/*
 * Declares an empty class with only a parameterless constructor.
 */
namespace FanucBackupComponent
{
    public class BackupTriggerCheck
    {
        public BackupTriggerCheck()
        {
        }
    }
}
