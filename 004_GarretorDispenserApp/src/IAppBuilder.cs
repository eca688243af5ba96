/*
 * Startup contract: run Config, sync or async, and watch StepMessage for progress text.
 */
using System;
using System.Threading.Tasks;

namespace Garretor.DispenserApp
{
    public interface IAppBuilder
    {
        void Config(string[] args);
        void Config(string[] args, string path);
        Task ConfigAsync(string[] args);

        event EventHandler<string> StepMessage;
    }
}
