using System;
using System.Globalization;
using System.Linq;
using System.Net;

namespace GateWayLogic.Logic
{
    /// <summary>
    /// What every provider shares: a GET to http://URL/ followed by the provider's path and query.
    /// In the query, {0} UserName, {1} Password, {2} MobileNo, {3} Amount, {4} ServiceName,
    /// {5} Transid and {6} RechargeType stand for the DTO's values, URL-escaped.
    /// </summary>
    public abstract class HttpRecharge : IdoRecharge
    {
        private string _Query;

        protected HttpRecharge(string query)
        {
            _Query = query;
        }

        public GateWayLogic.DTO.RechargeResponseDTO doRecharge(GateWayLogic.DTO.RechargeAndGatewayDTO objrng)
        {
            object[] values = { objrng.UserName, objrng.Password, objrng.MobileNo, objrng.Amount, objrng.ServiceName, objrng.Transid, objrng.RechargeType };

            GateWayLogic.DTO.RechargeResponseDTO Obj = new GateWayLogic.DTO.RechargeResponseDTO();
            Obj.RequestUrl = "http://" + objrng.URL + "/" + string.Format(_Query, values.Select(v => (object)Uri.EscapeDataString(Convert.ToString(v, CultureInfo.InvariantCulture))).ToArray());

            using (WebClient client = new WebClient())
            {
                Obj.ResponseText = client.DownloadString(Obj.RequestUrl);
            }

            return Obj;
        }
    }
}
