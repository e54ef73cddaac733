// Stand-in for the maker's weather-data service (JalroniaWebApi, contract IWebApi). GetListing answers the
// weather collection files named in data/listing.txt. A download is always refused as not authorised: no serial key
// passes InitiateDownload, so no request ever exists for GetDownloadSize or GetDownloadPortion.
using System.IO;
using System.Linq;

namespace WebServices
{
    internal sealed class Weather
    {
        public const string Namespace = "http://tempuri.org/";

        private readonly string dataPath;

        public Weather(string dataPath) { this.dataPath = dataPath; }

        public byte[] Call(string operation, Arguments a)
        {
            switch (operation)
            {
                // One file name a line, lines separated by CR as the client splits them.
                case "GetListing": return Packing.Pack(string.Join("\r", Shop.Read(dataPath, "listing.txt").Select(f => string.Join(";", f))));
                case "InitiateDownload":
                    a.PackedGuid("pProductDerivateId");
                    a.Packed("pSerialKey");
                    a.Packed("pHardwareId");
                    a.Packed("pFileName");
                    return Packing.Pack("nauth");
                case "GetDownloadSize": return Packing.Pack("empty");
                case "GetDownloadPortion": throw new ServiceFault("Unknown download request " + a.Packed("pRequestId"));
                default: throw new ServiceFault("Unknown operation " + operation);
            }
        }
    }
}
