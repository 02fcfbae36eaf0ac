/*
 * Turns each gateway's raw reply into a Status, RechargeId and Reason. Every public method creates
 * a gateway-specific IdoRecharge object and calls doRecharge with the request. It then inspects
 * the returned ResponseText and writes the parsed fields back onto that same response object
 * before returning it. Most methods classify plain text with case-sensitive substring checks in a
 * fixed order, then split on separators at fixed positions; GoProcessingLogic and joinrecharge
 * read the reply as XML instead. The class holds no fields, so one instance can serve any number
 * of calls.
 */
using System;
using System.Linq;
using System.IO;
using System.Xml;

namespace GateWayLogic.Logic
{
    public class RechargeLogic
    {
        /// <summary>
        /// "Processed" is checked before "Success", so a reply containing both gets Status 0. The
        /// id is read from the third comma-separated part, taking the text between its first and
        /// second colon. The reply therefore needs at least three comma parts, and that part needs
        /// a colon. Example: "Success,x,TxId:77" gives Status 2 and RechargeId "77".
        /// </summary>
        public GateWayLogic.DTO.RechargeResponseDTO BrasatixLogic(GateWayLogic.DTO.RechargeAndGatewayDTO objrng)
        {
            IdoRecharge objIdoRecharge = new Brasatix();

            GateWayLogic.DTO.RechargeResponseDTO Obj = objIdoRecharge.doRecharge(objrng);

            if (Obj.ResponseText.Contains("Processed"))
            {
                Obj.Status = 0;
                string[] pendingSplit = Obj.ResponseText.Split(',');
                string[] pendingResponseId = pendingSplit[2].Split(':');
                Obj.RechargeId = pendingResponseId[1];

            }
            else if (Obj.ResponseText.Contains("Success"))
            {
                Obj.Status = 2;
                string[] successSplit = Obj.ResponseText.Split(',');
                string[] successResponseId = successSplit[2].Split(':');
                Obj.RechargeId = successResponseId[1];

            }
            else
            {
                Obj.Status = 1;

                // The id path applies only when the text contains "TxId" or "Transcation Id",
                // spelled exactly so. Reason is then the text before the first colon of the first
                // comma part. Example: "Failed:low,x,TxId:9" gives Reason "Failed" and RechargeId
                // "9".
                if (Obj.ResponseText.Contains("TxId") || Obj.ResponseText.Contains("Transcation Id"))
                {
                    string[] failedSplit = Obj.ResponseText.Split(',');
                    string[] failedResponseId = failedSplit[2].Split(':');
                    Obj.RechargeId = failedResponseId[1];

                    string[] failedReasonSplit = failedSplit[0].Split(':');
                    Obj.Reason = failedReasonSplit[0];

                }
                else
                {
                    // Without either marker, the whole reply becomes the Reason and RechargeId
                    // keeps whatever doRecharge set.
                    Obj.Reason = Obj.ResponseText;
                }


            }

            return Obj;

        }

        /// <summary>
        /// Follows the same parsing shape as BrasatixLogic. Here the "Success" branch also assigns
        /// Status 0.
        /// </summary>
        public GateWayLogic.DTO.RechargeResponseDTO BrasatixDesktop(GateWayLogic.DTO.RechargeAndGatewayDTO objrng)
        {
            IdoRecharge objIdoRecharge = new BrasatixDesktop();

            GateWayLogic.DTO.RechargeResponseDTO Obj = objIdoRecharge.doRecharge(objrng);

            if (Obj.ResponseText.Contains("Processed"))
            {
                Obj.Status = 0;
                string[] pendingSplit = Obj.ResponseText.Split(',');
                string[] pendingResponseId = pendingSplit[2].Split(':');
                Obj.RechargeId = pendingResponseId[1];

            }
            else if (Obj.ResponseText.Contains("Success"))
            {
                Obj.Status = 0;
                string[] successSplit = Obj.ResponseText.Split(',');
                string[] successResponseId = successSplit[2].Split(':');
                Obj.RechargeId = successResponseId[1];

            }
            else
            {
                Obj.Status = 1;

                if (Obj.ResponseText.Contains("TxId") || Obj.ResponseText.Contains("Transcation Id"))
                {
                    string[] failedSplit = Obj.ResponseText.Split(',');
                    string[] failedResponseId = failedSplit[2].Split(':');
                    Obj.RechargeId = failedResponseId[1];

                    string[] failedReasonSplit = failedSplit[0].Split(':');
                    Obj.Reason = failedReasonSplit[0];

                }
                else
                {
                    Obj.Reason = Obj.ResponseText;
                }


            }

            return Obj;

        }

        /// <summary>
        /// Parses like BrasatixLogic, but also gives Status 0 to texts containing lower-case
        /// "pending". The check is case-sensitive, so "Pending" falls through to the Success or
        /// failure branches.
        /// </summary>
        public GateWayLogic.DTO.RechargeResponseDTO BrasatixWebApi(GateWayLogic.DTO.RechargeAndGatewayDTO objrng)
        {
            IdoRecharge objIdoRecharge = new BrasatixWebApi();

            GateWayLogic.DTO.RechargeResponseDTO Obj = objIdoRecharge.doRecharge(objrng);

            if (Obj.ResponseText.Contains("Processed"))
            {
                Obj.Status = 0;
                string[] pendingSplit = Obj.ResponseText.Split(',');
                string[] pendingResponseId = pendingSplit[2].Split(':');
                Obj.RechargeId = pendingResponseId[1];

            }
            else if (Obj.ResponseText.Contains("pending"))
            {
                Obj.Status = 0;
                string[] pendingSplit = Obj.ResponseText.Split(',');
                string[] pendingResponseId = pendingSplit[2].Split(':');
                Obj.RechargeId = pendingResponseId[1];

            }
            else if (Obj.ResponseText.Contains("Success"))
            {
                Obj.Status = 2;
                string[] successSplit = Obj.ResponseText.Split(',');
                string[] successResponseId = successSplit[2].Split(':');
                Obj.RechargeId = successResponseId[1];

            }
            else
            {
                Obj.Status = 1;

                if (Obj.ResponseText.Contains("TxId") || Obj.ResponseText.Contains("Transcation Id"))
                {
                    string[] failedSplit = Obj.ResponseText.Split(',');
                    string[] failedResponseId = failedSplit[2].Split(':');
                    Obj.RechargeId = failedResponseId[1];

                    string[] failedReasonSplit = failedSplit[0].Split(':');
                    Obj.Reason = failedReasonSplit[0];

                }
                else
                {
                    Obj.Reason = Obj.ResponseText;
                }


            }

            return Obj;

        }

        /// <summary>
        /// Parses exactly like BrasatixWebApi; only the IdoRecharge implementation it creates
        /// differs.
        /// </summary>
        public GateWayLogic.DTO.RechargeResponseDTO BrasatixLucky1(GateWayLogic.DTO.RechargeAndGatewayDTO objrng)
        {
            IdoRecharge objIdoRecharge = new BrasatixLucky1();

            GateWayLogic.DTO.RechargeResponseDTO Obj = objIdoRecharge.doRecharge(objrng);

            if (Obj.ResponseText.Contains("Processed"))
            {
                Obj.Status = 0;
                string[] pendingSplit = Obj.ResponseText.Split(',');
                string[] pendingResponseId = pendingSplit[2].Split(':');
                Obj.RechargeId = pendingResponseId[1];

            }
            else if (Obj.ResponseText.Contains("pending"))
            {
                Obj.Status = 0;
                string[] pendingSplit = Obj.ResponseText.Split(',');
                string[] pendingResponseId = pendingSplit[2].Split(':');
                Obj.RechargeId = pendingResponseId[1];

            }
            else if (Obj.ResponseText.Contains("Success"))
            {
                Obj.Status = 2;
                string[] successSplit = Obj.ResponseText.Split(',');
                string[] successResponseId = successSplit[2].Split(':');
                Obj.RechargeId = successResponseId[1];

            }
            else
            {
                Obj.Status = 1;

                if (Obj.ResponseText.Contains("TxId") || Obj.ResponseText.Contains("Transcation Id"))
                {
                    string[] failedSplit = Obj.ResponseText.Split(',');
                    string[] failedResponseId = failedSplit[2].Split(':');
                    Obj.RechargeId = failedResponseId[1];

                    string[] failedReasonSplit = failedSplit[0].Split(':');
                    Obj.Reason = failedReasonSplit[0];

                }
                else
                {
                    Obj.Reason = Obj.ResponseText;
                }


            }

            return Obj;

        }


        /// <summary>
        /// elementName remembers the most recently opened element, and each text node is stored
        /// according to that name. Status, RechargeId and Reason change only when a "nodes" element
        /// closes. If no such element appears, the response keeps the values doRecharge returned.
        /// </summary>
        public GateWayLogic.DTO.RechargeResponseDTO GoProcessingLogic(GateWayLogic.DTO.RechargeAndGatewayDTO objrng)
        {
            IdoRecharge objIdoRecharge = new GoProcessing();

            GateWayLogic.DTO.RechargeResponseDTO Obj = objIdoRecharge.doRecharge(objrng);
            string elementName = "";
            string status = "";
            string transId = "";
            string ResponseCode = "";
            string operatorTransId = "";

            // The newline removal is written back to ResponseText itself, so the caller also
            // receives the stripped text.
            Obj.ResponseText = Obj.ResponseText.Replace("\n", "");
            using (XmlReader reader = XmlReader.Create(new StringReader(Obj.ResponseText)))
            {
                while (reader.Read())
                {
                    switch (reader.NodeType)
                    {
                        case XmlNodeType.Element: // The node is an element.
                            elementName = reader.Name;

                            break;
                        case XmlNodeType.Text:


                            // Element names match case-sensitively, so for example "Status" would
                            // not be read here.
                            if (elementName == "status")
                            {
                                status = reader.Value;
                            }
                            else if (elementName == "opr_transid")
                            {
                                operatorTransId = reader.Value;
                            }

                            else if (elementName == "trans_id")
                            {
                                transId = reader.Value;
                            }
                            else if (elementName == "response_code")
                            {
                                ResponseCode = reader.Value;

                            }
                            else if (elementName == "Message")
                            {
                                // Message text is appended to the response code. Example:
                                // response_code "E12" followed by Message "Low" gives "E12Low". If
                                // Message comes first, a later response_code overwrites it.
                                ResponseCode += reader.Value;
                            }

                            break;
                        case XmlNodeType.EndElement:
                            // The collected values are never reset, so with several "nodes"
                            // elements the last one to close decides the result. That element may
                            // also reuse values read earlier.
                            if (reader.Name == "nodes")
                            {
                                if (status == "Failed")
                                {
                                    Obj.Status = 1;
                                    // Code and transaction id are joined with no separator: "E12"
                                    // and "55" give "E1255".
                                    Obj.Reason = ResponseCode + transId;

                                }

                                else if (status == "Success")
                                {
                                    Obj.Status = 2;
                                    // Success stores the operator transaction id, while Pending
                                    // below stores trans_id instead.
                                    Obj.RechargeId = operatorTransId;
                                }

                                else if (status == "Pending")
                                {
                                    Obj.Status = 0;
                                    Obj.RechargeId = transId;
                                }

                                else
                                {
                                    Obj.Status = 1;
                                    Obj.Reason = ResponseCode + transId;
                                }


                            }
                            break;
                    }
                }
            }

            return Obj;

        }



        /// <summary>
        /// Only a reply containing "Successful" gets Status 2, and then no RechargeId is set. Any
        /// other reply gets Status 1 with the whole reply as Reason.
        /// </summary>
        public GateWayLogic.DTO.RechargeResponseDTO BonrixtestLogic(GateWayLogic.DTO.RechargeAndGatewayDTO objrng)
        {
            IdoRecharge objIdoRecharge = new Bonrixtest();

            GateWayLogic.DTO.RechargeResponseDTO Obj = objIdoRecharge.doRecharge(objrng);

            if (Obj.ResponseText.Contains("Successful"))
            {
                Obj.Status = 2;
            }
            else
            {
                Obj.Status = 1;
                Obj.Reason = Obj.ResponseText;
            }

            return Obj;

        }

        public GateWayLogic.DTO.RechargeResponseDTO PreRecharge(GateWayLogic.DTO.RechargeAndGatewayDTO objrng)
        {
            IdoRecharge objIdoRecharge = new PreRecharge();

            GateWayLogic.DTO.RechargeResponseDTO Obj = objIdoRecharge.doRecharge(objrng);

            if (Obj.ResponseText.Contains("Successfully"))
            {
                // The gateway's reply is replaced by the fixed word "Successful", so callers no
                // longer see the original text.
                Obj.ResponseText = "Successful";
                Obj.Status = 2;
            }
            else
            {
                Obj.Status = 1;
                Obj.Reason = Obj.ResponseText;
            }

            return Obj;

        }

        public GateWayLogic.DTO.RechargeResponseDTO ecxpress(GateWayLogic.DTO.RechargeAndGatewayDTO objrng)
        {
            IdoRecharge objIdoRecharge = new ecxpress();

            GateWayLogic.DTO.RechargeResponseDTO Obj = objIdoRecharge.doRecharge(objrng);

            // Success is any reply containing the substring "1200" anywhere in it.
            if (Obj.ResponseText.Contains("1200"))
            {
                Obj.ResponseText = "Successful";
                Obj.Status = 2;
            }
            else
            {
                Obj.Status = 1;
                Obj.Reason = Obj.ResponseText;
            }

            return Obj;

        }

        public GateWayLogic.DTO.RechargeResponseDTO CyberPlate(GateWayLogic.DTO.RechargeAndGatewayDTO objrng)
        {
            IdoRecharge objIdoRecharge = new CyberPlate();

            GateWayLogic.DTO.RechargeResponseDTO Obj = objIdoRecharge.doRecharge(objrng);

            // The check needs "Successfull" with the double l, so a reply containing only
            // "Successful" is treated as a failure. The id comes from the second '*' part, after
            // its first '='. Example: "Successfull*ID=987*x" gives RechargeId "987".
            if (Obj.ResponseText.Contains("Successfull"))
            {
                Obj.Status = 2;
                string[] successSplit = Obj.ResponseText.Split('*');
                string[] successResponseId = successSplit[1].Split('=');
                Obj.RechargeId = successResponseId[1];
            }
            else
            {
                Obj.Status = 1;
                Obj.Reason = Obj.ResponseText;
            }

            return Obj;

        }

        public GateWayLogic.DTO.RechargeResponseDTO smsachariya(GateWayLogic.DTO.RechargeAndGatewayDTO objrng)
        {
            IdoRecharge objIdoRecharge = new smsachariya();

            GateWayLogic.DTO.RechargeResponseDTO Obj = objIdoRecharge.doRecharge(objrng);
            // For RechargeType "6" the response is returned exactly as doRecharge produced it,
            // with no Status, RechargeId or Reason set here.
            if (objrng.RechargeType != "6")
            {

                // "SUCCESS" is checked before "PENDING", both upper case and case-sensitive. In
                // either branch the id is the text before the first comma.
                if (Obj.ResponseText.Contains("SUCCESS"))
                {
                    string[] successSplit = Obj.ResponseText.Split(',');
                    Obj.RechargeId = successSplit[0];
                    Obj.Status = 2;

                }
                else if (Obj.ResponseText.Contains("PENDING"))
                {
                    string[] pendingSplit = Obj.ResponseText.Split(',');
                    Obj.RechargeId = pendingSplit[0];
                    Obj.Status = 0;

                }
                else
                {
                    Obj.Status = 1;

                    string[] failed = Obj.ResponseText.Split(',');
                    // With three or more comma parts, every part from the third on is appended,
                    // without commas, to any Reason already present, and the result is trimmed.
                    // Example: "9,FAILED, Low, balance" gives "Low balance".
                    if (failed.Length > 2)
                    {
                        for (int i = 2; i < failed.Length; i++)
                        {
                            Obj.Reason += failed[i];
                        }
                        Obj.Reason = Obj.Reason.Trim();

                    }
                    else
                    {
                        Obj.Reason = Obj.ResponseText;
                    }

                }
            }
            return Obj;

        }

        /// <summary>
        /// Every branch sets Status 0. RechargeId becomes an empty string except when the reply has
        /// no TxId marker. Only in that last case is Reason set, to the whole reply.
        /// </summary>
        public GateWayLogic.DTO.RechargeResponseDTO GeneralLogic(GateWayLogic.DTO.RechargeAndGatewayDTO objrng)
        {
            IdoRecharge objIdoRecharge = new GeneralLogic();

            GateWayLogic.DTO.RechargeResponseDTO Obj = objIdoRecharge.doRecharge(objrng);

            if (Obj.ResponseText.Contains("Processed"))
            {
                Obj.Status = 0;
                Obj.RechargeId = "";
            }
            else if (Obj.ResponseText.Contains("Success"))
            {
                Obj.Status = 0;
                Obj.RechargeId = "";
            }
            else
            {
                Obj.Status = 0;

                if (Obj.ResponseText.Contains("TxId") || Obj.ResponseText.Contains("Transcation Id"))
                {
                    Obj.RechargeId = "";

                }
                else
                {
                    Obj.Reason = Obj.ResponseText;
                }


            }

            return Obj;

        }


        /// <summary>
        /// Reads the reply as XML using capitalised names (Status, OrderId, Description, Error) and
        /// decides when a "Data" element closes. Unlike GoProcessingLogic, newlines are not
        /// stripped first.
        /// </summary>
        public GateWayLogic.DTO.RechargeResponseDTO joinrecharge(GateWayLogic.DTO.RechargeAndGatewayDTO objrng)
        {
            IdoRecharge objIdoRecharge = new joinRecharge();

            GateWayLogic.DTO.RechargeResponseDTO Obj = objIdoRecharge.doRecharge(objrng);
            string elementName = "";
            string status = "";

            string operatorTxnId = "";
            string orderId = "";
            string description = "";
            string error = "";


            using (XmlReader reader = XmlReader.Create(new StringReader(Obj.ResponseText)))
            {
                while (reader.Read())
                {
                    switch (reader.NodeType)
                    {
                        case XmlNodeType.Element: // The node is an element.
                            elementName = reader.Name;

                            break;
                        case XmlNodeType.Text:


                            if (elementName == "Status")
                            {
                                status = reader.Value;
                            }
                            else if (elementName == "OperatorTxnId")
                            {
                                operatorTxnId = reader.Value;
                            }

                            else if (elementName == "OrderId")
                            {
                                orderId = reader.Value;
                            }
                            else if (elementName == "Description")
                            {
                                description = reader.Value;

                            }
                            else if (elementName == "Error")
                            {
                                error = reader.Value;
                            }

                            break;
                        case XmlNodeType.EndElement:
                            if (reader.Name == "Data")
                            {
                                // error starts as "" and is never assigned null, so this branch
                                // always runs. The reason becomes Error text followed by
                                // Description text.
                                if (error != null)
                                {
                                    Obj.Reason = error;
                                }
                                Obj.Reason = Obj.Reason + description;
                                // RechargeId is taken from OrderId whatever the status, and is
                                // empty if that element was absent.
                                Obj.RechargeId = orderId;
                                // "FAILED" and any unlisted status give 1, and "SUCCESS" gives 2.
                                // "TIMEOUT" and "PENDING" both give 0, so a timed-out order is
                                // reported with the same status as a pending one.
                                if (status == "FAILED")
                                {
                                    Obj.Status = 1;

                                }

                                else if (status == "SUCCESS")
                                {
                                    Obj.Status = 2;

                                }

                                else if (status == "TIMEOUT")
                                {
                                    Obj.Status = 0;

                                }
                                else if (status == "PENDING")
                                {
                                    Obj.Status = 0;

                                }

                                else
                                {
                                    Obj.Status = 1;

                                }


                            }
                            break;
                    }
                }
            }

            return Obj;

        }
    }
}
