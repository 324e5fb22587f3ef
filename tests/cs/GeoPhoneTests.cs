/*
 * Checks that the GeoPhone SOAP proxy, aimed at a local web host, returns a PhoneInfo carrying the
 * licence-key error for each lookup, both as plain calls and through the Begin/End pair. GeoPhone
 * builds the proxy, and AssertRefused holds the checks every case shares: the error's Location
 * names the operation, and neither Providers nor Contacts is filled.
 */
using SmartPhoneMapPointCS.net.serviceobjects.ws2;
using Xunit;

namespace Tests
{
    // Part 003's DOTSGeoPhone against the phone-data service's stand-in, which refuses every licence key.
    public class GeoPhoneTests
    {
        static DOTSGeoPhone GeoPhone()
        {
            DOTSGeoPhone geoPhone = new DOTSGeoPhone();
            // Setting Url makes each call go to the local host.
            geoPhone.Url = "http://localhost/gp/GeoPhone.asmx";
            return geoPhone;
        }

        static void AssertRefused(PhoneInfo info, string operation)
        {
            Assert.Equal(operation, info.Error.Location);
            Assert.Contains("license key", info.Error.Desc);
            Assert.Null(info.Providers);
            Assert.Null(info.Contacts);
        }

        [Fact]
        public void EachOperationComesBackWithTheLicenceRefusal()
        {
            DOTSGeoPhone geoPhone = GeoPhone();
            AssertRefused(geoPhone.GetPhoneInfo("8055551234", "KEY"), "GetPhoneInfo");
            AssertRefused(geoPhone.GetExchangeInfo("8055551234", "KEY"), "GetExchangeInfo");
            AssertRefused(geoPhone.GetContactInfo("8055551234", "KEY"), "GetContactInfo");
        }

        [Fact]
        public void BeginEndGetContactInfoComesBackWithTheLicenceRefusal()
        {
            DOTSGeoPhone geoPhone = GeoPhone();
            // The call is begun with no callback and no state, and EndGetContactInfo waits for it
            // to finish before returning its PhoneInfo.
            AssertRefused(geoPhone.EndGetContactInfo(geoPhone.BeginGetContactInfo("8055551234", "KEY", null, null)), "GetContactInfo");
        }
    }
}
