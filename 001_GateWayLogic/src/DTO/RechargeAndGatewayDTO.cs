/*
 * Carries one recharge request: the staff member, distributor and service it belongs to, the
 * target mobile number, the amount, a transaction id and a recharge type, plus the gateway
 * settings used to send it (Logic name, user name, password and URL). Each value is a plain
 * property over a private backing field with no validation. Strings default to null, and Amount
 * and Transid default to zero.
 */
namespace GateWayLogic.DTO
{
    public class RechargeAndGatewayDTO
    {
        #region Staff

        private string _StaffName;

        public string StaffName
        {
            get { return _StaffName; }
            set { _StaffName = value; }
        }

        #endregion

        #region Distributor

        private string _DistributorName;

        public string DistributorName
        {
            get { return _DistributorName; }
            set { _DistributorName = value; }
        }

        #endregion

        #region Service

        private string _ServiceName;

        public string ServiceName
        {
            get { return _ServiceName; }
            set { _ServiceName = value; }
        }

        #endregion

        #region MasterLogic

        private string _Logic;

        /// <summary>
        /// Form1_Load compares Logic exactly and case-sensitively to pick which RechargeLogic
        /// method handles the request.
        /// </summary>
        public string Logic
        {
            get { return _Logic; }
            set { _Logic = value; }
        }
        private string _UserName;

        public string UserName
        {
            get { return _UserName; }
            set { _UserName = value; }
        }
        private string _Password;

        public string Password
        {
            get { return _Password; }
            set { _Password = value; }
        }
        private string _URL;

        public string URL
        {
            get { return _URL; }
            set { _URL = value; }
        }

        #endregion

        private string _MobileNo;

        public string MobileNo
        {
            get { return _MobileNo; }
            set { _MobileNo = value; }
        }
        private decimal _Amount;

        public decimal Amount
        {
            get { return _Amount; }
            set { _Amount = value; }
        }
        private int _Transid;

        public int Transid
        {
            get { return _Transid; }
            set { _Transid = value; }
        }
        private string _RechargeType;

        /// <summary>
        /// RechargeLogic.smsachariya skips all reply parsing when this is "6".
        /// </summary>
        public string RechargeType
        {
            get { return _RechargeType; }
            set { _RechargeType = value; }
        }
    }
}
