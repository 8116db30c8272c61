/*
 * None is 0, A1 to A9 take 1 to 9, and B1 to B9 take 10 to 18.
 */
namespace DORVOLIO
{
    public enum PrintChannel
    {
        None,
        A1,A2,A3,A4,A5, A6,A7,A8,A9,
        B1,B2,B3,B4,B5, B6,B7,B8,B9,

    }

}
