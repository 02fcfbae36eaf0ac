/*
 * Each class here only fixes the path-and-query format string passed to HttpRecharge, which fills
 * its numbered slots with the URL-escaped DTO values, puts the DTO's URL in front and sends the
 * GET. The formats that contain {6} (GoProcessing, smsachariya, joinRecharge) also send
 * RechargeType. The others leave that value unused, since string.Format ignores extra arguments.
 */
namespace GateWayLogic.Logic
{
    // Each provider differs only in its request; HttpRecharge lists the placeholders.

    public class Brasatix : HttpRecharge
    {
        public Brasatix() : base("api/recharge.aspx?uid={0}&pwd={1}&mobile={2}&amount={3}&operator={4}&txid={5}") { }
    }

    public class BrasatixDesktop : HttpRecharge
    {
        public BrasatixDesktop() : base("desktop/recharge.aspx?username={0}&password={1}&mobileno={2}&amt={3}&opr={4}&reqid={5}") { }
    }

    public class BrasatixWebApi : HttpRecharge
    {
        public BrasatixWebApi() : base("webapi/api/recharge?user={0}&pass={1}&number={2}&amount={3}&service={4}&clientid={5}") { }
    }

    public class BrasatixLucky1 : HttpRecharge
    {
        public BrasatixLucky1() : base("lucky1/recharge.aspx?login={0}&pin={1}&msisdn={2}&rs={3}&op={4}&refno={5}") { }
    }

    public class GoProcessing : HttpRecharge
    {
        /// <summary>
        /// The rtype value comes from RechargeType, so a GoProcessing request changes with the
        /// recharge type as well as with the number and amount.
        /// </summary>
        public GoProcessing() : base("goprocessing/api.php?goid={0}&apikey={1}&mobile={2}&amount={3}&opcode={4}&agentid={5}&rtype={6}") { }
    }

    public class Bonrixtest : HttpRecharge
    {
        public Bonrixtest() : base("bonrix/RechargeAPI.aspx?UserID={0}&Password={1}&MobileNo={2}&Amount={3}&Operator={4}&TransID={5}") { }
    }

    public class PreRecharge : HttpRecharge
    {
        public PreRecharge() : base("prerecharge/recharge.php?userid={0}&pass={1}&rechargeno={2}&amount={3}&company={4}&orderid={5}") { }
    }

    public class ecxpress : HttpRecharge
    {
        public ecxpress() : base("ecxpress/Service.asmx/Recharge?LoginId={0}&Pin={1}&Number={2}&RechargeAmount={3}&ServiceCode={4}&ClientRef={5}") { }
    }

    public class CyberPlate : HttpRecharge
    {
        public CyberPlate() : base("cyberplat/pay.cgi?login={0}&passwd={1}&NUMBER={2}&AMOUNT={3}&OPERATOR={4}&SESSION={5}") { }
    }

    public class smsachariya : HttpRecharge
    {
        public smsachariya() : base("smsachariya/api/recharge.aspx?username={0}&pwd={1}&mobile={2}&amount={3}&optcode={4}&uniqueid={5}&rechargetype={6}") { }
    }

    public class GeneralLogic : HttpRecharge
    {
        public GeneralLogic() : base("general/recharge?user={0}&password={1}&mobile={2}&amount={3}&service={4}&txnid={5}") { }
    }

    public class joinRecharge : HttpRecharge
    {
        public joinRecharge() : base("joinrecharge/api/RechargeRequest?UserId={0}&Token={1}&Mobile={2}&Amount={3}&OperatorCode={4}&OrderRef={5}&Type={6}") { }
    }
}
