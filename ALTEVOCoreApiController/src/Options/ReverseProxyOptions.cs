/*
 * Settings read by UseReverseProxy. Both the initializers and the constructor default to enabled,
 * BasePath "/", forced https scheme and Passed URI mode.
 */
namespace ALTEVO.Core.ApiController.Options
{
    public class ReverseProxyOptions
    {
        public ReverseProxyOptions()
        {
            this.Enabled = true;
            this.BasePath = "/";
            this.ForceHttpsScheme = true;
            this.UriMode = ReverseProxyUriMode.Passed;
        }

        public bool Enabled { get; set; } = true;

        public string BasePath { get; set; } = "/";

        public ReverseProxyUriMode UriMode { get; set; } = ReverseProxyUriMode.Passed;

        public bool ForceHttpsScheme { get; set; } = true;
    }
}
