using System;
using System.Threading.Tasks;

namespace Garretor.DispenserApp
{
    public interface IAppBuilder
    {
        void Config(string[] args);
        Task ConfigAsync(string[] args);

        event EventHandler<string> StepMessage;
    }
}
