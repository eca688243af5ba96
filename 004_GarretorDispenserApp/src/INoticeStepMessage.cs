/*
 * Lets code report a progress message during application setup.
 */
namespace Garretor.DispenserApp
{
    public interface INoticeStepMessage
    {
        void OnStepMessage(string message);
    }
}
