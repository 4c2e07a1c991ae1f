/*
 * Gives each CMAXS system a fixed integer code; the codes are set explicitly and are not
 * consecutive.
 */
namespace ExchangeDataAccessLib
{
    public enum CmaxsSystemNo
    {
        CMAXS_PMS = 1,
        CMAXS_SPICS = 2,
        CMAXS_ABLOG = 4,
        CMAXS_CHARTERED_ABLOG = 41,
    }
}
