/*
 * Runs one recharge as soon as the form loads. Form1_Load fills a request with fixed sample
 * values, chooses a RechargeLogic method from the request's Logic name, and shows the returned
 * ResponseText in a message box.
 */
using System;
using System.Windows.Forms;
using GateWayLogic.DTO;
using GateWayLogic.Logic;

namespace GateWayLogic
{
    public partial class Form1 : Form
    {
        public Form1()
        {
            InitializeComponent();
        }

        private void Form1_Load(object sender, EventArgs e)
        {
            GateWayLogic.Logic.RechargeLogic rechargeLogic = new GateWayLogic.Logic.RechargeLogic();

            GateWayLogic.DTO.RechargeAndGatewayDTO rechargeObj = new GateWayLogic.DTO.RechargeAndGatewayDTO();
            // The default object is replaced only when a gateway name matches; otherwise this
            // unfilled object reaches the message box.
            GateWayLogic.DTO.RechargeResponseDTO rechargeResponseObj = new GateWayLogic.DTO.RechargeResponseDTO();

            rechargeObj.Transid = 12;
            rechargeObj.DistributorName = "testdistributor";
            rechargeObj.RechargeType = "1";
            rechargeObj.Amount = 10;
            rechargeObj.MobileNo = "9000000000";
            rechargeObj.ServiceName = "Docomo";
            rechargeObj.UserName = "testuser";
            rechargeObj.Password = "PASSWORD_PLACEHOLDER";
            // With Logic set to "Brasatix", only the first branch below runs as written.
            rechargeObj.Logic = "Brasatix";
            rechargeObj.URL = "recharge.example";




            // Each name is compared exactly and case-sensitively, so "ecxpress" must be lower
            // case. "Bonrixtest" routes to BonrixtestLogic rather than a method of the same name.
            if (rechargeObj.Logic == "Brasatix")
            {
                rechargeResponseObj = rechargeLogic.BrasatixLogic(rechargeObj);
            }
            else if (rechargeObj.Logic == "GoProcessing")
            {
                rechargeResponseObj = rechargeLogic.GoProcessingLogic(rechargeObj);
            }
            else if (rechargeObj.Logic == "CyberPlate")
            {
                rechargeResponseObj = rechargeLogic.CyberPlate(rechargeObj);

            }
            else if (rechargeObj.Logic == "PreRecharge")
            {
                rechargeResponseObj = rechargeLogic.PreRecharge(rechargeObj);
            }
            else if (rechargeObj.Logic == "ecxpress")
            {
                rechargeResponseObj = rechargeLogic.ecxpress(rechargeObj);
            }
            else if (rechargeObj.Logic == "Bonrixtest")
            {
                rechargeResponseObj = rechargeLogic.BonrixtestLogic(rechargeObj);
            }

            // Only ResponseText is displayed, and PreRecharge and ecxpress may already have
            // rewritten it. Status, RechargeId and Reason are not shown.
            MessageBox.Show(rechargeResponseObj.ResponseText);
        }

    }
}
