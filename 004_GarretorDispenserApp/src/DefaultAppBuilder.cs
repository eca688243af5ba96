/*
 * Prepares the application at startup in two stages. Config first checks that appsettings.json and
 * NLog.config exist in the given folder and builds the configuration from the JSON file. It then
 * adds the native runtimes folder that matches the process bitness to the process environment.
 * Each stage reports progress through OnStepMessage, which logs the text and raises StepMessage.
 * Any failure is logged as critical and rethrown, and Configuration may then stay unset.
 */
using Microsoft.Extensions.Configuration;
using Microsoft.Extensions.Logging;
using System;
using System.IO;
using System.Threading.Tasks;

namespace Garretor.DispenserApp
{
    public class DefaultAppBuilder : IAppBuilder, INoticeStepMessage
    {
        public event EventHandler<string> StepMessage;

        private readonly ILogger _logger;

        /// <summary>
        /// Set only by ConfigBase and read through the GetConfiguration extension.
        /// </summary>
        internal IConfiguration Configuration { get; set; }

        public DefaultAppBuilder()
        {
            _logger = Logging.LoggerFactory.Instance.CreateLogger<DefaultAppBuilder>();
        }

        public void Config(string[] args)
        {
            Config(args, Directory.GetCurrentDirectory());
        }

        public void Config(string[] args, string path)
        {
            try
            {
                ConfigBase(args, path);
                ConfigEnvironment(args);
            }
            catch (Exception e)
            {
                _logger.LogCritical(e, "Config");
                throw e;
            }
        }

        public async Task ConfigAsync(string[] args)
        {
            // Runs the synchronous Config on a thread-pool thread, which reads the current
            // directory there.
            await Task.Run(() => Config(args)).ConfigureAwait(false);
        }

        private void ConfigBase(string[] args, string path)
        {
            OnStepMessage("开始基础配置");

            // NLog.config is only checked for here, not loaded. A missing file of either name
            // stops setup before Configuration is assigned.
            if (!File.Exists(Path.Combine(path, "appsettings.json")))
            {
                throw new Exception("缺少appsettings.json文件,初始化失败");
            }

            if (!File.Exists(Path.Combine(path, "NLog.config")))
            {
                throw new Exception("缺少NLog.config文件,初始化失败");
            }

            Configuration = new ConfigurationBuilder()
                .SetBasePath(path)
                .AddJsonFile("appsettings.json", true, true)
                .Build();

            OnStepMessage("完成基础配置");
        }

        private void ConfigEnvironment(string[] args)
        {
            // For example, a 64-bit process gets BaseDirectory\runtimes\win-x64\native.
            string path = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "runtimes", Environment.Is64BitProcess ? "win-x64" : "win-x86", "native");
            EnvironmentHelper.SetEnvironmentVariableInProcess(path);

            OnStepMessage(@"添加环境变量" + path);
        }

        public void OnStepMessage(string message)
        {
            _logger.LogInformation(message);
            // The event is raised with a null sender.
            StepMessage?.Invoke(default, message);
        }
    }

}
