/*
 * Lists four encoding modes, numbered 0 to 3 in declaration order.
 */
namespace DMATRIXLib
{

    public enum _EncodingMode
    {
        E_ASCII,
        E_C40,
        E_TEXT,
        E_BASE256
    }
}
