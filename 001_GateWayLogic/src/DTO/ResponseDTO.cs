/*
 * Holds a recharge result with the same four properties as RechargeResponseDTO, minus RequestUrl.
 * Each is a plain property over a backing field with no checks.
 */
namespace GateWayLogic.DTO
{
    public class ResponseDTO
    {
        private int _Status;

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
    }
}
