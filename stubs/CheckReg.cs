/// <summary>
/// Stand-in for the product's registration check (a licence check that can't be had here).
/// It always answers "not registered"; no key, file or setting changes that.
/// </summary>
public static class CheckReg
{
    public static bool IsRegistered()
    {
        return false;
    }
}
