// Stand-in for the LogicNP.CryptoLicensing licence library: no licence is ever valid here.
namespace LogicNP.CryptoLicensing {
    public enum LicenseStatus { Valid, NotValid }
    public class CryptoLicense {
        public string ValidationKey { get; set; }
        public string LicenseCode { get; set; }
        public bool Load() { return false; }
        public LicenseStatus Status { get { return LicenseStatus.NotValid; } }
    }
}
