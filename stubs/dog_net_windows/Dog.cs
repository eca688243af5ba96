// Stand-in for the dongle library dog_net_windows: the dongle is a device that is not here, so every
// login answers that no key is present. Written from GALVANO's one caller (Dog.DogCheck).
namespace dog_net_windows
{
    public enum DogStatus { StatusOk = 0, NotLoggedIn = 1, KeyNotFound = 7, InvalidVendorCode = 22 }

    public sealed class Dog : System.IDisposable
    {
        public Dog(int feature) { Feature = feature; }
        public int Feature { get; }
        public bool IsLoggedIn { get; private set; }

        /// <summary>Opens a session with the key for this vendor: always KeyNotFound here.</summary>
        public DogStatus Login(string vendorCode) => string.IsNullOrEmpty(vendorCode) ? DogStatus.InvalidVendorCode : DogStatus.KeyNotFound;

        public DogStatus Logout() => IsLoggedIn ? DogStatus.StatusOk : DogStatus.NotLoggedIn;

        public void Dispose() { }
    }
}
