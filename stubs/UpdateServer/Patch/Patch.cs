// Stand-in for the maker's patcher, which the program starts once it has downloaded an update.
class Patch
{
    static void Main()
    {
        System.Console.WriteLine("Patch.exe (stand-in): nothing is patched here.");
    }
}
