/*
 * Holds the outcome of one recharge: the gateway's ResponseText, and the Status, RechargeId and
 * Reason that RechargeLogic derives from that text. RequestUrl is not read or written by
 * RechargeLogic.
 */
namespace GateWayLogic.DTO
{
    public class RechargeResponseDTO
    {
        private int _Status;

        /// <summary>
        /// RechargeLogic sets 2 for success texts and 1 for failed or unrecognised texts. It sets 0
        /// for processed, pending or timeout texts, and for every text in GeneralLogic.
        /// </summary>
        public int Status
        {
            get { return _Status; }
            set { _Status = value; }
        }
        private string _RechargeId;

        public string RechargeId
        {
            get { return _RechargeId; }
            set { _RechargeId = value; }
        }
        private string _Reason;

        public string Reason
        {
            get { return _Reason; }
            set { _Reason = value; }
        }
        private string _ResponseText;

        public string ResponseText
        {
            get { return _ResponseText; }
            set { _ResponseText = value; }
        }
        private string _RequestUrl;

        public string RequestUrl
        {
            get { return _RequestUrl; }
            set { _RequestUrl = value; }
        }
    }
}
