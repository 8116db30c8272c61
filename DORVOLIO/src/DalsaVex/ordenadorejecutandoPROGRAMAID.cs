/*
 * Numbers four program identifiers starting at one, so zero matches no member.
 */
namespace DalsaVex
{
    public enum ordenadorejecutandoPROGRAMAID
    {
        DalsaVext = 1,
        DalsaVextMan = 2,
        DalsaVextPDA = 3,
        DalsaVextBS = 4,
    }
}
