namespace GateWayLogic.Logic
{
    /// <summary>
    /// Sends one recharge to a provider and returns its raw reply in ResponseText.
    /// </summary>
    public interface IdoRecharge
    {
        GateWayLogic.DTO.RechargeResponseDTO doRecharge(GateWayLogic.DTO.RechargeAndGatewayDTO objrng);
    }
}
